''' <summary>
''' Shows the details of the current weather observation in a small dialog window. On load it
''' restores the window position saved in the shared DetailsPosition value and copies the main
''' form's weather image. It then fills the labels from the shared Station and Observation data,
''' converting each reading to the shared temperature, pressure, distance and speed units. A reading
''' equal to Single.MinValue, or a negative wind speed, is treated as missing and shown as blank or
''' "Not Reported". Dragging the form or its title label with the left button moves the window, and
''' the position is saved when a drag ends and again when the form closes.
''' </summary>
Public Class dlgDetails
    ''' <summary>
    ''' Set by a left-button press and cleared by a left-button release; MouseMove moves the window
    ''' only while this is True.
    ''' </summary>
    Private m_Dragging As Boolean
    ''' <summary>
    ''' Press point relative to the control that was clicked, kept so each move can be measured
    ''' against it.
    ''' </summary>
    Private m_DragStart As Point

    ''' <summary>
    ''' Smaller font used for "Not Reported" labels; Arial12 is used for the reported values.
    ''' </summary>
    Dim Arial10 As New Font("Arial", 9.75, FontStyle.Bold)
    Dim Arial12 As New Font("Arial", 12.0, FontStyle.Bold)

    Private Sub dlgDetails_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saving here lets the next Load place the dialog where it was closed.
        DetailsPosition = Me.Location
    End Sub

    Private Sub dlgDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Location = DetailsPosition
            DisplayWXdata()
        Catch ex As Exception
            MsgBox("Error loading details window!" & vbCrLf & vbCrLf & "ERROR:  " & ex.Message, MsgBoxStyle.Exclamation, "FORM LOAD ERROR!")
            Me.Close()
        End Try
    End Sub

    Private Sub dlgDetails_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown, lblTitle.MouseDown
        If e.Button = MouseButtons.Left Then
            m_DragStart = e.Location
            m_Dragging = True
        End If
    End Sub

    Private Sub dlgDetails_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove, lblTitle.MouseMove
        If m_Dragging Then
            ' Shifts the window by the cursor's offset from the press point. For example, a press
            ' at (10,5) and a move to (14,3) moves the window by (+4,-2), which puts the press
            ' point back under the cursor.
            Me.Location = Me.Location + New Size(e.Location.X - m_DragStart.X, e.Location.Y - m_DragStart.Y)
            Application.DoEvents()
        End If
    End Sub
    Private Sub dlgDetails_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp, lblTitle.MouseUp
        Select Case e.Button
            Case MouseButtons.Left
                m_Dragging = False
                ' Ending a drag stores the position right away, not only on close.
                DetailsPosition = Me.Location
            Case MouseButtons.Right
        End Select
    End Sub

    Private Sub btnResume_Click(sender As Object, e As EventArgs) Handles btnResume.Click
        Me.Close()
    End Sub

    Private Sub DisplayWXdata()
        imgWeather.Image = My.Forms.frmWeatherWatcher.imgWeather.Image
        lblLocation.Text = Station.StationName & " (" & Station.StationID & ")"
        ' The "f" format gives the full date with a short time.
        lblObservationTime.Text = Format(Observation.TimeStamp, "f")
        lblDescription.Text = Observation.Description
        DisplayTemperatures()
        DisplayHumidity()
        DisplayWind()
        DisplayPressure()
        DisplayVisibility()
        rtbRawData.Text = Observation.RawData
    End Sub

    Private Sub DisplayHumidity()
        If Observation.Humidity = Single.MinValue Then
            ' A missing humidity leaves the label empty and is not marked "Not Reported".
            lblHumidity.Text = ""
        Else
            lblHumidity.Text = Math.Round(Observation.Humidity).ToString & "%"
        End If
    End Sub

    Private Sub DisplayPressure()
        Dim Pressure As Single = Observation.Pressure
        If Pressure = Single.MinValue Then
            lblPressure.Text = ""
        Else
            ' Values in pascals are converted by name. Any unit not listed here shows the value
            ' unconverted, followed by that unit's name, and the result is rounded to two
            ' decimals.
            Select Case PressureUnit
                Case "inHg" : Pressure = pa_to_inHg(Pressure)
                Case "mmHg" : Pressure = pa_to_mmHg(Pressure)
                Case "mBar" : Pressure = pa_to_mBar(Pressure)
                Case "atm" : Pressure = pa_to_atm(Pressure)
                Case "psi" : Pressure = pa_to_psi(Pressure)
            End Select
            lblPressure.Text = Math.Round(Pressure, 2).ToString & " " & PressureUnit
        End If
    End Sub
    Private Sub DisplayTemperatures()
        Dim Temperature As Single = Observation.Temperature
        If Temperature = Single.MinValue Then
            lblTemperature.Font = Arial10
            lblTemperature.BackColor = Color.LemonChiffon
            lblTemperature.Text = "Not Reported"
        Else
            lblTemperature.Font = Arial12
            lblTemperature.BackColor = SystemColors.Control
            ' The stored value is in Celsius and is converted only for DEG_F. For example, 21.46
            ' is shown as "21.5", then the degree sign (Chr 176) and the unit.
            If TemperatureUnit = DEG_F Then Temperature = C_to_F(Temperature)
            lblTemperature.Text = Format(Math.Round(Temperature, 1), "0.0") & Chr(176) & TemperatureUnit
        End If
        ' Wind chill, heat index and dew point follow the same pattern: a highlighted "Not
        ' Reported" label when missing, otherwise the normal font and background.
        Dim WindChill As Single = Observation.WindChill
        If WindChill = Single.MinValue Then
            lblWindChill.Font = Arial10
            lblWindChill.BackColor = Color.LemonChiffon
            lblWindChill.Text = "Not Reported"
        Else
            lblWindChill.Font = Arial12
            lblWindChill.BackColor = SystemColors.Control
            If TemperatureUnit = DEG_F Then WindChill = C_to_F(WindChill)
            lblWindChill.Text = Format(Math.Round(WindChill, 1), "0.0") & Chr(176) & TemperatureUnit
        End If
        Dim HeatIndex As Single = Observation.HeatIndex
        If HeatIndex = Single.MinValue Then
            lblHeatIndex.Font = Arial10
            lblHeatIndex.BackColor = Color.LemonChiffon
            lblHeatIndex.Text = "Not Reported"
        Else
            lblHeatIndex.Font = Arial12
            lblHeatIndex.BackColor = SystemColors.Control
            If TemperatureUnit = DEG_F Then HeatIndex = C_to_F(HeatIndex)
            lblHeatIndex.Text = Format(Math.Round(HeatIndex, 1), "0.0") & Chr(176) & TemperatureUnit
        End If
        Dim DewPoint As Single = Observation.DewPoint
        If DewPoint = Single.MinValue Then
            lblDewPoint.Font = Arial10
            lblDewPoint.BackColor = Color.LemonChiffon
            lblDewPoint.Text = "Not Reported"
        Else
            lblDewPoint.Font = Arial12
            lblDewPoint.BackColor = SystemColors.Control
            If TemperatureUnit = DEG_F Then DewPoint = C_to_F(DewPoint)
            lblDewPoint.Text = Format(Math.Round(DewPoint, 1), "0.0") & Chr(176) & TemperatureUnit
        End If
    End Sub
    Private Sub DisplayVisibility()
        Dim VisibilityUnit As String = DistanceUnit
        Dim SmallUnit As String = ""
        Dim SmallUnitThreshold, SmallUnitsPerUnit As Single
        Dim Visibility As Single = Observation.Visibility
        ' Any DistanceUnit other than "km" or "mi" leaves the threshold and factor at 0, so the
        ' stored value is shown unchanged with that unit's name.
        Select Case DistanceUnit
            Case "km"
                SmallUnit = "m"
                SmallUnitThreshold = 1
                SmallUnitsPerUnit = 1000
                ' The stored value is in metres. For example, 800 m gives 0.8 km, which is below
                ' the 1 km threshold, so it is shown as 800 m.
                Visibility = Visibility / 1000
            Case "mi"
                SmallUnit = "ft"
                SmallUnitThreshold = 0.1
                SmallUnitsPerUnit = 5280
                Visibility = m_to_mi(Visibility)
        End Select
        ' Below the threshold the value is scaled into the smaller unit. In miles, 0.05 mi
        ' becomes 0.05 × 5280 = 264 ft.
        If Visibility < SmallUnitThreshold Then
            VisibilityUnit = SmallUnit
            Visibility = SmallUnitsPerUnit * Visibility
        End If
        ' Values under 1 keep two decimals. Larger values are truncated by Int, so 9.9 km is shown
        ' as "9 km".
        If Visibility < 1 Then
            lblVisibility.Text = Math.Round(Visibility, 2).ToString & " " & VisibilityUnit
        Else
            lblVisibility.Text = Int(Visibility).ToString & " " & VisibilityUnit
        End If
    End Sub

    Private Sub DisplayWind()
        Dim Velocity As Single = Observation.WindSpeed
        Dim Gusts As Single = Observation.WindGust
        ' Speeds are converted only for "mph". Any other unit shows the stored value as it is.
        If SpeedUnit = "mph" Then
            Velocity = km_to_mi(Velocity)
            Gusts = km_to_mi(Gusts)
        End If
        ' A missing speed is detected by its sign after conversion. A Single.MinValue reading
        ' stays negative after km_to_mi.
        If Velocity < 0 Then
            lblWind.BackColor = Color.LemonChiffon
            lblWind.Text = "Not Reported"
        Else
            lblWind.BackColor = SystemColors.Control
            lblWind.Text = "Winds from the " & WindDirectionToText(Observation.WindDirection, False) & " (" & Math.Round(Observation.WindDirection).ToString & Chr(176) & ") at " & Math.Round(Velocity).ToString & " " & SpeedUnit
            ' The check uses the unconverted gust value, which has the same sign as the converted
            ' one.
            If Observation.WindGust > 0 Then
                lblWind.Text = lblWind.Text & ", gusting to " & Math.Round(Gusts) & " " & SpeedUnit
            End If
        End If
    End Sub

End Class
