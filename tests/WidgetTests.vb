Imports System.Reflection

''' <summary>
''' The widget and its details window, run on a thread of their own as the program runs them.
''' </summary>
<Collection("Program")>
Public Class WidgetTests

    Private Const KDAL As String = "TX|KDAL|Dallas Love Field|TXC113|Dallas County"
    Private ReadOnly fixture As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        Me.fixture = fixture
    End Sub

    ''' <summary>
    ''' Tests in the collection share the program's global settings, so each test first writes the
    ''' station and all four units that the forms will read.
    ''' </summary>
    Private Sub SaveSettings(station As String, temperature As String, speed As String, distance As String, pressure As String)
        modSettings.Station = New clsStation(station)
        TemperatureUnit = temperature
        SpeedUnit = speed
        DistanceUnit = distance
        PressureUnit = pressure
    End Sub

    <Fact>
    Public Sub WidgetShowsTheObservationThenTheCachedIconOrTheReason()
        SaveSettings(KDAL, "F", "mph", "km", "Pa")
        AlwaysOnTop = True
        DisplayPosition = New Point(30, 40)
        Dim cached As String = IconsPath & "land_day_skc.png"
        If IO.File.Exists(cached) Then IO.File.Delete(cached)
        ' The test resets LastUpdateTime to Date.MinValue before each wait so that the widget
        ' refreshes.
        LastUpdateTime = Date.MinValue
        ProgramFixture.OnUiThread(
            Sub()
                ' This is the program's default widget instance from My.Forms, not a new form.
                Dim frm As frmWeatherWatcher = Global.WeatherWatcher.My.MyProject.Forms.frmWeatherWatcher
                frm.Show()
                Assert.True(ProgramFixture.WaitFor(Function() frm.lblTemp.Text = "72.0 " & Chr(176) & "F"))
                Assert.Equal("S  17 mph", frm.lblWind.Text)
                Assert.True(frm.TopMost)
                Assert.Equal(New Point(30, 40), frm.Location)
                Assert.True(IO.File.Exists(cached))

                ' After the update interval the icon comes from the cache.
                frm.imgWeather.Image = Nothing
                ' The image is cleared on the line above, so a non-null image after this refresh
                ' can only come from the second update.
                LastUpdateTime = Date.MinValue
                Assert.True(ProgramFixture.WaitFor(Function() frm.imgWeather.Image IsNot Nothing))
                Assert.True(frm.pnlObservation.Visible)

                ' With the server down, the refresh must fail and show the error panel with a
                ' reason. Finally restarts the server even if an assertion fails.
                fixture.StopServer()
                Try
                    LastUpdateTime = Date.MinValue
                    Assert.True(ProgramFixture.WaitFor(Function() frm.pnlError.Visible))
                    Assert.NotEqual("", frm.lblError.Text)
                Finally
                    fixture.StartServer()
                End Try

                ' Close from the tray menu keeps the widget's position.
                frm.Location = New Point(50, 60)
                frm.mnuExit_Tray.PerformClick()
                Assert.True(frm.IsDisposed)
            End Sub)
        Assert.Equal(New Point(50, 60), DisplayPosition)
    End Sub

    <Fact>
    Public Sub DetailsWindowShowsTheObservationInTheChosenUnits()
        SaveSettings(KDAL, "F", "mph", "mi", "inHg")
        DetailsPosition = New Point(10, 20)
        ' The global Observation is filled before the dialog is created, so the dialog shows
        ' exactly this data.
        Assert.True(GetObservation("KDAL", Observation))
        ProgramFixture.OnUiThread(
            Sub()
                Using dlg As New dlgDetails
                    dlg.Show()
                    Assert.Equal(New Point(10, 20), dlg.Location)
                    Assert.Equal("Dallas Love Field (KDAL)", dlg.lblLocation.Text)
                    Assert.Equal("Fair", dlg.lblDescription.Text)
                    Assert.Equal("72.0" & Chr(176) & "F", dlg.lblTemperature.Text)
                    Assert.Equal("53.1" & Chr(176) & "F", dlg.lblDewPoint.Text)
                    Assert.Equal("Not Reported", dlg.lblWindChill.Text)
                    Assert.Equal("51%", dlg.lblHumidity.Text)
                    ' A direction of 180 degrees appears as "south", and the gust is shown in the
                    ' same speed unit as the wind.
                    Assert.Equal("Winds from the south (180" & Chr(176) & ") at 17 mph, gusting to 29 mph", dlg.lblWind.Text)
                    Assert.Equal("29.91 inHg", dlg.lblPressure.Text)
                    Assert.Equal("10 mi", dlg.lblVisibility.Text)
                    Assert.Equal(Observation.RawData, dlg.rtbRawData.Text)
                    dlg.Location = New Point(15, 25)
                    dlg.Close()
                End Using
                ' Assigning Nothing clears the default widget instance on this thread, so a later
                ' test that uses it gets a fresh one.
                Global.WeatherWatcher.My.MyProject.Forms.frmWeatherWatcher = Nothing
            End Sub)
        Assert.Equal(New Point(15, 25), DetailsPosition)
    End Sub

    <Fact>
    Public Sub DetailsWindowSaysNotReported()
        ' With Celsius and metric units, the absent dew point and wind in this station's
        ' observation must read "Not Reported".
        SaveSettings("MN|KMSP|Minneapolis-St Paul International Airport|MNC053|Hennepin County", "C", "km/h", "km", "Pa")
        Assert.True(GetObservation("KMSP", Observation))
        ProgramFixture.OnUiThread(
            Sub()
                Using dlg As New dlgDetails
                    dlg.Show()
                    Assert.Equal("-6.1" & Chr(176) & "C", dlg.lblTemperature.Text)
                    Assert.Equal("Not Reported", dlg.lblDewPoint.Text)
                    Assert.Equal("Not Reported", dlg.lblWind.Text)
                    dlg.Close()
                End Using
                Global.WeatherWatcher.My.MyProject.Forms.frmWeatherWatcher = Nothing
            End Sub)
    End Sub

    <Fact>
    Public Sub RightClickStartsTheAuxiliaryProgram()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "WeatherWatcher.Tests.aux")
        Dim script As String = IO.Path.Combine(folder, "aux.sh")
        Dim marker As String = IO.Path.Combine(folder, "ran")
        IO.Directory.CreateDirectory(folder)
        ' An old marker is deleted so that it cannot pass the test; only a new run of the script
        ' recreates it.
        If IO.File.Exists(marker) Then IO.File.Delete(marker)
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch '" & marker & "'" & vbLf)
        ' The script is made executable so it can be started directly. This step assumes a system
        ' that has /bin/sh and chmod.
        Process.Start("chmod", "+x " & script).WaitForExit()
        AuxiliaryProgram = script
        ProgramFixture.OnUiThread(
            Sub()
                Using frm As New frmWeatherWatcher
                    ' OnMouseUp is protected, so reflection calls it on the picture box to
                    ' simulate a right-button release without real input.
                    GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance) _
                        .Invoke(frm.imgWeather, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
                End Using
            End Sub)
        ' The started process runs on its own, so the test waits for the marker outside the UI
        ' thread.
        Assert.True(ProgramFixture.WaitFor(Function() IO.File.Exists(marker)))
    End Sub

    <Fact>
    Public Sub FirstRunDialogComesBackAfterCancelAndExitEndsTheProgram()
        ' An empty station setting makes setup incomplete, so showing the widget brings up the
        ' setup dialog.
        RegistryString("Station") = ""
        Dim shown As Integer = 0
        Dim listSizes As String = ""
        ProgramFixture.OnUiThread(
            Sub()
                Dim frm As New frmWeatherWatcher
                ' The handler may see other forms or a hidden dialog; it acts only on a visible
                ' setup dialog. The returned timer is stopped once the widget is gone.
                Dim answer As Timer = ProgramFixture.AnswerForms(
                    Sub(f)
                        Dim dlg As dlgSetup = TryCast(f, dlgSetup)
                        If dlg Is Nothing OrElse Not dlg.Visible Then Return
                        shown += 1
                        If shown = 1 Then
                            dlg.btnCancel.PerformClick()
                            Return
                        End If
                        ' The list sizes are taken at the second showing and are expected to read
                        ' "51,2".
                        listSizes = dlg.cboState.Items.Count & "," & dlg.cboTemperature.Items.Count
                        ' Should the dialog come back again, a complete setting lets the loop end.
                        If shown > 2 Then modSettings.Station = New clsStation(KDAL)
                        dlg.btnExit.PerformClick()
                    End Sub)
                frm.Show()
                ProgramFixture.WaitFor(Function() frm.IsDisposed)
                answer.Stop()
                Assert.True(frm.IsDisposed)
            End Sub)
        Assert.Equal(2, shown)
        Assert.Equal("51,2", listSizes)
    End Sub

    <Fact>
    Public Sub ChangeSettingsSavesTheChoiceAndTheWidgetFollowsAlwaysOnTop()
        SaveSettings(KDAL, "C", "km/h", "km", "Pa")
        AlwaysOnTop = False
        ProgramFixture.OnUiThread(
            Sub()
                Using frm As New frmWeatherWatcher
                    frm.Show()
                    Assert.False(frm.TopMost)
                    Dim answer As Timer = ProgramFixture.AnswerForms(
                        Sub(f)
                            Dim dlg As dlgSetup = TryCast(f, dlgSetup)
                            If dlg Is Nothing OrElse Not dlg.Visible Then Return
                            dlg.cboState.SelectedItem = "Texas"
                            dlg.cboStation.SelectedIndex = 1
                            dlg.chkAlwaysOnTop.Checked = True
                            dlg.btnOK.PerformClick()
                        End Sub)
                    ' The timer answers the dialog while the menu click is still running, so when
                    ' PerformClick returns, the new choice and TopMost are already applied.
                    frm.mnuSettings.PerformClick()
                    answer.Stop()
                    Assert.True(frm.TopMost)
                End Using
            End Sub)
        Assert.Equal("TX|KAUS|Austin-Bergstrom International Airport|TXC453|Travis County", modSettings.Station.ToString)
        Assert.True(AlwaysOnTop)
    End Sub

    <Fact>
    Public Sub AboutAndHelpAnswerFromTheMenus()
        Dim titles As New List(Of String)
        ProgramFixture.OnUiThread(
            Sub()
                Using frm As New frmWeatherWatcher
                    Dim answer As Timer = ProgramFixture.AnswerForms(
                        Sub(f)
                            ' The widget itself and hidden forms are skipped. Each other visible
                            ' form has its title recorded and is then closed, so each menu click
                            ' can return.
                            If f Is frm OrElse Not f.Visible Then Return
                            titles.Add(f.Text)
                            f.Close()
                        End Sub)
                    frm.mnuAbout_Tray.PerformClick()
                    frm.mnuHelp.PerformClick()
                    answer.Stop()
                End Using
            End Sub)
        ' The help menu shows an error window here, and its title is recorded in the same way as
        ' the About box.
        Assert.Equal({"About WeatherWatcher", "Error Viewing the WeatherWatcher User Guide"}, titles)
    End Sub

End Class
