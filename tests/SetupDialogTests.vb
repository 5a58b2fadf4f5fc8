''' <summary>
''' The settings dialog, run on a thread of its own as the program runs it.
''' </summary>
<Collection("Program")>
Public Class SetupDialogTests

    ''' <summary>
    ''' Kept so that a test can stop and restart the local server while the dialog is open.
    ''' </summary>
    Private ReadOnly fixture As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        Me.fixture = fixture
    End Sub

    <Fact>
    Public Sub ChoosingAStateAndStationGivesTheStationWithItsCounty()
        ' With no saved station, Load chooses no state, so the station list starts empty.
        RegistryString("Station") = ""
        ProgramFixture.OnUiThread(
            Sub()
                Using dlg As New dlgSetup
                    dlg.Show()
                    ' Choosing a state raises SelectedIndexChanged at once, which downloads that
                    ' state's stations before the next line runs.
                    dlg.cboState.SelectedItem = "Texas"
                    Assert.Equal(2, dlg.cboStation.Items.Count)
                    Assert.Equal("Dallas Love Field [KDAL]", dlg.cboStation.GetItemText(dlg.cboStation.Items(0)))
                    dlg.cboStation.SelectedIndex = 0
                    ' The server's county link ends in /zones/county/TXC113; GetStations strips
                    ' URL_CountyData from it to leave TXC113, and choosing the station looks up
                    ' its county name.
                    Assert.Equal("Dallas County", dlg.lblCounty.Text)
                    dlg.btnOK.PerformClick()
                    Assert.Equal(DialogResult.OK, dlg.DialogResult)
                    ' The expected text holds the state, station ID, name, county code and county
                    ' name, joined with bars.
                    Assert.Equal("TX|KDAL|Dallas Love Field|TXC113|Dallas County", dlg.NewStation.ToString)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub OkWithNoStationGivesAnEmptyStation()
        RegistryString("Station") = ""
        ProgramFixture.OnUiThread(
            Sub()
                Using dlg As New dlgSetup
                    dlg.Show()
                    dlg.btnOK.PerformClick()
                    Assert.Equal(DialogResult.OK, dlg.DialogResult)
                    ' The station built from an empty text must report IsEmpty.
                    Assert.True(dlg.NewStation.IsEmpty)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub FailedStationDownloadLeavesTheListEmptyWithAMessage()
        RegistryString("Station") = ""
        ProgramFixture.OnUiThread(
            Sub()
                Using dlg As New dlgSetup
                    dlg.Show()
                    fixture.StopServer()
                    Try
                        dlg.cboState.SelectedItem = "Texas"
                    Finally
                        ' Restarted in Finally so that the later tests in the collection find the
                        ' server even if this step throws.
                        fixture.StartServer()
                    End Try
                    ' The list is cleared before the failed download, and the message carries the
                    ' reason from the exception that GetStations caught.
                    Assert.Equal(0, dlg.cboStation.Items.Count)
                    Assert.StartsWith("The station list cannot be downloaded:", dlg.lblMessage.Text)
                    dlg.cboState.SelectedItem = "Washington"
                    Assert.Equal(2, dlg.cboStation.Items.Count)
                    ' Each state change clears the message first, so a successful download removes
                    ' the old one.
                    Assert.Equal("", dlg.lblMessage.Text)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub DialogOpensWithTheSavedSettingsAndSavesItsPosition()
        Station = New clsStation("WA|KBFI|Seattle Boeing Field|WAC033|King County")
        TemperatureUnit = "F"
        SpeedUnit = "mph"
        DistanceUnit = "mi"
        PressureUnit = "inHg"
        AlwaysOnTop = True
        AuxiliaryProgram = "/bin/true"
        UpdateInterval = 15
        SettingsPosition = New Point(40, 50)
        ProgramFixture.OnUiThread(
            Sub()
                Using dlg As New dlgSetup
                    dlg.Show()
                    Assert.Equal(New Point(40, 50), dlg.Location)
                    Assert.Equal("Washington", dlg.cboState.SelectedItem)
                    ' Load finds the saved station by StationID among the downloaded ones, and
                    ' choosing it fills in the county name again.
                    Assert.Equal("WA|KBFI|Seattle Boeing Field|WAC033|King County", dlg.NewStation.ToString)
                    Assert.Equal("F", dlg.NewTemperatureUnit)
                    Assert.Equal("mph", dlg.NewSpeedUnit)
                    Assert.Equal("mi", dlg.NewDistanceUnit)
                    Assert.Equal("inHg", dlg.NewPressureUnit)
                    Assert.True(dlg.NewAlwaysOnTop)
                    Assert.Equal("/bin/true", dlg.NewAuxiliaryProgram)
                    Assert.Equal(15, dlg.NewUpdateInterval)
                    dlg.Location = New Point(70, 80)
                    dlg.Close()
                End Using
            End Sub)
        ' FormClosing copied the moved location into SettingsPosition, which is read here after
        ' the dialog's thread has ended.
        Assert.Equal(New Point(70, 80), SettingsPosition)
    End Sub

    <Fact>
    Public Sub StatesTerritoriesAndMilitaryCodesAreAllValid()
        For Each code As String In {"TX", "PR", "AE"}
            Assert.True(USPS.IsValidAbbreviation(code))
            Assert.True(USPS.IsValidFullName(USPS.FullName(code)(0)))
        Next
        ' PR passes only while territories are included.
        Assert.False(USPS.IsValidAbbreviation("PR", IncludeTerritories:=False))
        Assert.False(USPS.IsValidAbbreviation("XX"))
    End Sub

End Class
