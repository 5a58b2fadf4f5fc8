#Region "Imports directives"

Imports System.ComponentModel
Imports AboutDonate
Imports SplashScreen

#End Region

#Region "frmWeatherWatcher class"

''' <summary>
''' Borderless widget kept out of the taskbar. Ctrl+left drag moves it, and the timer is paused
''' while the user drags or has a menu open.
''' </summary>
Public Class frmWeatherWatcher

    Private m_Dragging As Boolean
    Private m_DragStart As Point
    Private StartLocation As Point

#Region "Public Methods"

    ''' <summary>
    ''' Saved here so startup can restore the same position.
    ''' </summary>
    Private Sub frmWeatherWatcher_FormClosing(sender As Object,
                                              e As FormClosingEventArgs) Handles Me.FormClosing

        'Save popup location
        DisplayPosition = Me.Location

    End Sub

    Private Sub frmWeatherWatcher_Load(sender As Object,
                                       e As EventArgs) _
                                       Handles MyBase.Load
        'This procedure is called when the form is loaded.

        Try

            Dim msg As String = ""                      'Error message
            Dim dlgSettings As dlgSetup                 'Settings dialog

            'Disable timer during initialization
            tmrMain.Enabled = False

            'Initialize ascii constants
            Call InitASCII()

            'Initialize program information
            Call InitializeProgramInfo(2)               'Retrieve info from Assembly

            'Create an instance of the about dialog
            Dim AboutDialog As New AboutDonate(MyName,
                                               MyTrademark,
                                               My.Resources.WeatherWatcherLogo,
                                               MyVersion,
                                               MyReleaseDate,
                                               MyCopyright,
                                               MyCompany,
                                               MyAuthor,
                                               MyWeb,
                                               True,
                                               True)

            'Create an instance of the splash screen form
            Dim SplashScreen As SplashScreen.SplashScreen
            SplashScreen = New SplashScreen.SplashScreen(MyName,
                                                         "Version " & MyVersion,
                                                         MyDescription,
                                                         MyCopyright,
                                                         3.0,
                                                         False,
                                                         False)

            'Create WeatherWatcher data directory if it does not exist already
            '     Should only need to create it once at initial install
            '     Don't put this in the installer because the directory 
            '     is created in the user profile
            If Not IO.Directory.Exists(MyDataPath) Then
                IO.Directory.CreateDirectory(MyDataPath)
            End If

            'Create Icons directory if it does not exist already
            '     Should only need to create it once at initial install
            '     Don't put this in the installer because the directory 
            '     is created in the user profile
            IconsPath = MyDataPath & "Icons\"
            ' MyDataPath must end with a backslash, since the folder name is appended directly.
            If Not IO.Directory.Exists(IconsPath) Then
                IO.Directory.CreateDirectory(IconsPath)
            End If

            'Initialize Tables
            Call InitializeUnits()

            'Load County Codes
            If Not LoadCountyCodes(CountyCodes,
                                   msg) Then
                ' Thrown so the shared handler below reports the message and closes the program.
                Throw New ApplicationException(msg)
            End If

            'Get list of NWS icons
            If Not GetIconList(IconList,
                               msg) Then
                Throw New ApplicationException(msg)
            End If

            ' The designer places the error panel beside the observation panel. Stacking them here
            ' means toggling Visible swaps one for the other in place, and the 170 width leaves
            ' room for the picture plus one panel.
            pnlError.Location = pnlObservation.Location

            'Adjust window size
            Me.Size = New Size(170, 60)

            'Close the splash screen
            SplashScreen.Close()

            'Setup program if it hasn't been setup yet
            dlgSettings = New dlgSetup
            ' Runs only while setup is incomplete, so an already configured install never sees the
            ' dialog. Cancel changes nothing, so the dialog reappears.
            Do Until SetupComplete()
                'Display settings dialog
                dlgSettings.ShowDialog()
                Select Case dlgSettings.DialogResult
                    Case Is = Windows.Forms.DialogResult.OK
                        Station = dlgSettings.NewStation
                        AlwaysOnTop = dlgSettings.NewAlwaysOnTop
                        AuxiliaryProgram = dlgSettings.NewAuxiliaryProgram
                        DistanceUnit = dlgSettings.NewDistanceUnit
                        PressureUnit = dlgSettings.NewPressureUnit
                        SpeedUnit = dlgSettings.NewSpeedUnit
                        TemperatureUnit = dlgSettings.NewTemperatureUnit
                        UpdateInterval = dlgSettings.NewUpdateInterval
                    Case Is = Windows.Forms.DialogResult.Cancel
                    Case Is = Windows.Forms.DialogResult.Abort
                        'Exit program
                        Me.Close()
                        Exit Sub
                End Select
            Loop

            'Restore popup position
            Me.Location = DisplayPosition
            Me.TopMost = AlwaysOnTop

            'Setup Complete, turn on timer to check for weather updates
            tmrMain.Enabled = True

        Catch ex As Exception
            'Display error message
            MsgBox("ERROR:  " & ex.Message,
                   vbCritical,
                   "STARTUP ERROR!")

            'Terminate program
            Me.Close()
        End Try
    End Sub

    Private Sub WeatherWatcher_MouseDown(sender As Object,
                                   e As MouseEventArgs) _
                                   Handles Me.MouseDown,
                                           pnlObservation.MouseDown,
                                           lblTemp.MouseDown,
                                           lblWind.MouseDown,
                                           imgWeather.MouseDown,
                                           lblError.MouseDown

        ' Requires Ctrl alone; Ctrl+Shift or Ctrl+Alt does not start a drag.
        If e.Button = MouseButtons.Left AndAlso
           Control.ModifierKeys = Keys.Control Then
            tmrMain.Enabled = False
            StartLocation = Me.Location
            Me.Capture = True
            m_DragStart = e.Location
            m_Dragging = True
        End If

    End Sub

    Private Sub WeatherWatcher_MouseMove(sender As Object,
                                         e As MouseEventArgs) _
                                         Handles Me.MouseMove,
                                                 pnlObservation.MouseMove,
                                                 lblTemp.MouseMove,
                                                 lblWind.MouseMove,
                                                 imgWeather.MouseMove,
                                                 lblError.MouseMove
        If m_Dragging Then
            ' The form moves by the pointer's offset from the grab point, so the pointer keeps the
            ' same spot on the form. A grab at (10,5) with a move to (14,3) shifts the form by
            ' (4,-2).
            Me.Location += New Size(e.Location.X - m_DragStart.X, e.Location.Y - m_DragStart.Y)
            ' Lets pending messages, including repaints, run while the window is moving.
            Application.DoEvents()
        End If
    End Sub

    Private Sub WeatherWatcher_MouseUp(sender As Object,
                                   e As MouseEventArgs) _
                                   Handles Me.MouseUp,
                                        lblWind.MouseUp,
                                        lblTemp.MouseUp,
                                        imgWeather.MouseUp,
                                        pnlObservation.MouseUp,
                                        lblError.MouseUp

        ' Left-click opens the details dialog and Ctrl+Left ends a drag. Right-click starts the
        ' auxiliary program and Ctrl+Right opens the context menu.
        Select Case e.Button
            Case Is = Windows.Forms.MouseButtons.Left
                If Control.ModifierKeys = Keys.Control Then
                    ' A Ctrl+Left release is the end of a drag, so the new position is kept.
                    DisplayPosition = Me.Location
                Else
                    dlgDetails.ShowDialog()
                End If
            Case Is = Windows.Forms.MouseButtons.Right
                If Control.ModifierKeys = Keys.Control Then
                    mnuContext.Show(Me.PointToScreen(e.Location))
                Else
                    If Not String.IsNullOrEmpty(AuxiliaryProgram) Then
                        'Start auxiliary program
                        If IO.File.Exists(AuxiliaryProgram) Then
                            ' A path that no longer exists is ignored without any message.
                            Process.Start(AuxiliaryProgram)
                        End If
                    End If
                End If
        End Select

        ' Runs for every button release, so any click ends a drag and re-enables the timer, unless
        ' the context menu is open: its Closing handler turns the timer back on.
        m_Dragging = False
        Me.Capture = False
        tmrMain.Enabled = Not mnuContext.Visible

    End Sub

    ''' <summary>
    ''' The timer stays off while this runs, so a slow download is never re-entered by the next
    ''' tick. It is turned back on at the end, including after a failure.
    ''' </summary>
    Private Sub tmrMain_Tick(sender As Object,
                             e As EventArgs) _
                             Handles tmrMain.Tick

        tmrMain.Enabled = False

        Try

            Dim msg As String = ""          'Error message

            'Check for internet connection
            If Not My.Computer.Network.IsAvailable Then
                'Clear error message
                ErrorToolTip.SetToolTip(lblError, "")
                Throw New ApplicationException("No Internet")
            End If

            ' The timer only polls; fetching is gated here. With the last update at 10:00 and
            ' UpdateInterval 15, the first tick after 10:15 fetches.
            If Now > LastUpdateTime.AddMinutes(UpdateInterval) Then

                'Get latest observation
                If Not GetObservation(Station.StationID,
                                      Observation,
                                      msg) Then
                    pnlError.Visible = True
                    pnlObservation.Visible = False
                    Throw New ApplicationException(msg)
                End If

                'Reset error message if we successfuly got an update
                pnlError.Visible = False
                pnlObservation.Visible = True

                'Display observation
                Call DisplayObservation(Observation)

                'Reset last update time
                LastUpdateTime = Now

            End If

        Catch ex As Exception
            ' LastUpdateTime is not advanced on failure, so every later tick retries until a fetch
            ' succeeds. Until then the message replaces the observation.
            pnlObservation.Visible = False
            pnlError.Visible = True
            lblError.Text = ex.Message
        End Try

        'Refresh display
        Me.Refresh()

        tmrMain.Enabled = True

    End Sub

    Private Sub mnuContext_Closing(sender As Object,
                                   e As ToolStripDropDownClosingEventArgs) _
                                   Handles mnuContext.Closing
        tmrMain.Enabled = True
    End Sub

    ''' <summary>
    ''' The timer pauses while the menu is open and resumes when it closes.
    ''' </summary>
    Private Sub mnuContext_Opening(sender As Object,
                                   e As CancelEventArgs) _
                                   Handles mnuContext.Opening
        tmrMain.Enabled = False
    End Sub

    Private Sub mnuSystemTray_Closing(sender As Object,
                                      e As ToolStripDropDownClosingEventArgs) _
                                      Handles mnuSystemTray.Closing
        tmrMain.Enabled = True
    End Sub

    Private Sub mnuSystemTray_Opening(sender As Object,
                                      e As CancelEventArgs) _
                                      Handles mnuSystemTray.Opening
        tmrMain.Enabled = False
    End Sub

    Private Sub mnuSettings_Click(sender As Object,
                                  e As EventArgs) _
                                  Handles mnuSettings.Click,
                                          mnuSettings_Tray.Click
        'This procedure is called when a user clicks on the menu option Settings

        Dim TimerStatus As Boolean                  'Timer Status (enabled/disabled)
        Dim dlgSettings As dlgSetup                 'Settings dialog

        'Disable timer during setup
        TimerStatus = tmrMain.Enabled
        ' The prior state is saved and restored rather than forced on, so a timer stopped by
        ' startup stays stopped.
        tmrMain.Enabled = False

        dlgSettings = New dlgSetup

        ' Unlike startup, this loop always shows the dialog at least once. Afterwards it keeps
        ' showing it while the settings are still incomplete.
        Do

            'Display settings dialog
            dlgSettings.ShowDialog()

            Select Case dlgSettings.DialogResult
                Case Is = Windows.Forms.DialogResult.OK
                    Station = dlgSettings.NewStation
                    AlwaysOnTop = dlgSettings.NewAlwaysOnTop
                    AuxiliaryProgram = dlgSettings.NewAuxiliaryProgram
                    TemperatureUnit = dlgSettings.NewTemperatureUnit
                    SpeedUnit = dlgSettings.NewSpeedUnit
                    DistanceUnit = dlgSettings.NewDistanceUnit
                    PressureUnit = dlgSettings.NewPressureUnit
                    UpdateInterval = dlgSettings.NewUpdateInterval
                Case Is = Windows.Forms.DialogResult.Cancel
                Case Is = Windows.Forms.DialogResult.Abort
                    'Exit program
                    Me.Close()
            End Select

        Loop Until SetupComplete()
        Me.TopMost = AlwaysOnTop

        'Restart timer
        tmrMain.Enabled = TimerStatus

    End Sub

    Private Sub mnuHelp_Click(sender As Object,
                              e As EventArgs) _
                              Handles mnuHelp.Click,
                                      mnuHelp_Tray.Click
        Call DisplayDocument(MyDataPath &
                             "WeatherWatcher.pdf",
                             "WeatherWatcher" & " " &
                             "User Guide")
    End Sub

    Private Sub mnuAbout_Click(sender As Object,
                               e As EventArgs) _
                               Handles mnuAbout.Click,
                                       mnuAbout_Tray.Click

        Dim AboutDialog As New AboutDonate(MyName,
                                           MyTrademark,
                                           My.Resources.WeatherWatcherLogo,
                                           MyVersion,
                                           MyReleaseDate,
                                           MyCopyright,
                                           MyCompany,
                                           MyAuthor,
                                           MyWeb,
                                           False,
                                           False)

    End Sub

    Private Sub mnuExit_Click(sender As Object,
                              e As EventArgs) _
                              Handles mnuExit.Click,
                                      mnuExit_Tray.Click

        'Exit program
        Me.Close()

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Temperature is converted only for "F" and speed only for "mph", so the stored values are in
    ''' the other units.
    ''' </summary>
    Private Sub DisplayObservation(obs As clsObservation)
        'Description:  This subroutine displays a weather observation

        Dim Icon As String                      'NWS Icons
        Dim IconFilename As String              'Icon filename
        Dim txt As String                       'String
        Dim Val As Single                       'Value

        'Get icon
        Icon = obs.Icon

        'Get icon filename
        IconFilename = GetIconFileName(Icon)

        'Load picture from the icon file if it exists
        If String.IsNullOrEmpty(Icon) Then
            ' An observation with no icon name shows the Unknown picture. An icon not yet cached
            ' is downloaded into IconsPath.
            imgWeather.Image = My.Resources.Unknown
        ElseIf IO.File.Exists(IconFilename) Then
            ' Image.FromFile keeps the file open while the image is in use.
            imgWeather.Image = Image.FromFile(IconFilename)
        Else
            'Get icon from NWS web site
            If GetIcon(Observation.Icon,
                       IconsPath,
                       True,
                       IconFilename,
                       IconImage,
                       "") Then
                imgWeather.Image = IconImage
            Else
                imgWeather.Image = My.Resources.Unknown
            End If
        End If

        ' Resets the background to the system Control colour on each update.
        BackColor = SystemColors.Control


        'Temperature
        If Observation.Temperature = Single.MinValue Then
            ' Single.MinValue marks a missing temperature.
            lblTemp.Text = "??"
        Else
            Val = Observation.Temperature
            If TemperatureUnit = DEG_F Then
                Val = C_to_F(Val)
            End If
            ' For example, 70.46 becomes "70.5 °F"; Chr(176) is the degree sign.
            Val = Math.Round(Val, 1)                'Round off to nearest tenth
            lblTemp.Text = Format$(Val, "0.0") &
                           " " &
                           Chr(176) &
                           TemperatureUnit
        End If


        'Wind
        txt = ""
        Val = Observation.WindSpeed
        ' A negative speed marks a missing reading and leaves the wind label blank.
        If Val >= 0 Then
            If SpeedUnit = "mph" Then
                Val = km_to_mi(Val)
            End If
            txt = WindDirectionToText(Observation.WindDirection, True)          'Get wind direction in text format (N, NNE, NE, ENE, E, ESE, ...)
            ' Int drops the fraction, and Str adds a leading space for non-negative numbers. A
            ' speed of 12.8 therefore gives "NW  12 mph", with two spaces.
            txt = txt &
                  " " &
                  Str(Int(Val)) &
                  " " &
                  SpeedUnit
        End If
        lblWind.Text = txt

    End Sub

#End Region

End Class

#End Region
