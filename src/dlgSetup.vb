Imports System.IO
Imports System.Net
Imports System.Web.Script.Serialization

''' <summary>
''' Settings dialog: a state and one of its stations, the units, always on top, the auxiliary
''' program and the update interval. The caller reads the New* values after OK.
''' </summary>
Public Class dlgSetup

    Friend ReadOnly Property NewStation As clsStation
        Get
            ' No station chosen gives an empty station, never Nothing.
            If cboStation.SelectedItem Is Nothing Then Return New clsStation("")
            Return cboStation.SelectedItem
        End Get
    End Property

    Friend ReadOnly Property NewAlwaysOnTop As Boolean
        Get
            Return chkAlwaysOnTop.Checked
        End Get
    End Property

    Friend ReadOnly Property NewAuxiliaryProgram As String
        Get
            Return txtAuxiliaryProgram.Text
        End Get
    End Property

    Friend ReadOnly Property NewTemperatureUnit As String
        Get
            Return SelectedUnit(cboTemperature)
        End Get
    End Property

    Friend ReadOnly Property NewSpeedUnit As String
        Get
            Return SelectedUnit(cboSpeed)
        End Get
    End Property

    Friend ReadOnly Property NewDistanceUnit As String
        Get
            Return SelectedUnit(cboDistance)
        End Get
    End Property

    Friend ReadOnly Property NewPressureUnit As String
        Get
            Return SelectedUnit(cboPressure)
        End Get
    End Property

    Friend ReadOnly Property NewUpdateInterval As Integer
        Get
            Return CInt(nudUpdateInterval.Value)
        End Get
    End Property

    Private Sub dlgSetup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        SettingsPosition = Me.Location
    End Sub

    ''' <summary>
    ''' Opens with the current settings; the modSettings properties give the DEFAULT_ values where
    ''' nothing is saved yet. Load runs again each time the same dialog is shown again, so the
    ''' lists are emptied before they are filled.
    ''' </summary>
    Private Sub dlgSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = SettingsPosition
        FillUnits(cboTemperature, TemperatureUnits, TemperatureUnit, DEFAULT_TemperatureUnit)
        FillUnits(cboSpeed, SpeedUnits, SpeedUnit, DEFAULT_SpeedUnit)
        FillUnits(cboDistance, DistanceUnits, DistanceUnit, DEFAULT_DistanceUnit)
        FillUnits(cboPressure, PressureUnits, PressureUnit, DEFAULT_PressureUnit)
        chkAlwaysOnTop.Checked = AlwaysOnTop
        txtAuxiliaryProgram.Text = AuxiliaryProgram
        nudUpdateInterval.Value = UpdateInterval
        cboState.Items.Clear()
        cboState.Items.AddRange(USPS.StateFullNameList(False))
        ' Choosing the saved station's state downloads its stations; the saved one is then chosen.
        Dim stn As clsStation = Station
        If stn IsNot Nothing AndAlso Not String.IsNullOrEmpty(stn.State) Then
            cboState.SelectedItem = USPS.FullName(stn.State)(0)
            For Each item As clsStation In cboStation.Items
                If item.StationID = stn.StationID Then cboStation.SelectedItem = item
            Next
        End If
    End Sub

    Private Sub cboState_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboState.SelectedIndexChanged
        Dim stations As New List(Of clsStation)
        Dim msg As String = ""
        cboStation.Items.Clear()
        lblCounty.Text = ""
        lblMessage.Text = ""
        If GetStations(USPS(cboState.SelectedItem)(0), stations, msg) Then
            cboStation.Items.AddRange(stations.ToArray)
        Else
            lblMessage.Text = "The station list cannot be downloaded:  " & msg
        End If
    End Sub

    Private Sub cboStation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStation.SelectedIndexChanged
        Dim stn As clsStation = cboStation.SelectedItem
        If stn Is Nothing Then Return
        stn.CountyName = GetCountyName(stn.CountyCode)
        lblCounty.Text = stn.CountyName
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        If dlgOpenFile.ShowDialog(Me) = DialogResult.OK Then txtAuxiliaryProgram.Text = dlgOpenFile.FileName
    End Sub

    ''' <summary>
    ''' Downloads the stations of a state (URL_Stations); their county code is the county link less
    ''' URL_CountyData. Returns False with the reason in ErrMsg when the download fails.
    ''' </summary>
    Private Function GetStations(State As String, ByRef stations As List(Of clsStation), Optional ByRef ErrMsg As String = "") As Boolean

        Try

            ' Enable TLS 1.2 or the call fails to establish a secure connection.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim wc As New WebClient
            wc.Headers.Add("User-Agent: (WeatherWatcher.exe, admin@station-one.example)")

            Dim reader As New StreamReader(wc.OpenRead(Replace(URL_Stations, STATE_TOKEN, State)))
            Dim collection As Dictionary(Of String, Object) = New JavaScriptSerializer() With {.MaxJsonLength = Integer.MaxValue}.Deserialize(Of Dictionary(Of String, Object))(reader.ReadToEnd())
            reader.Close()

            For Each feature As Dictionary(Of String, Object) In collection("features")
                Dim props As Dictionary(Of String, Object) = feature("properties")
                stations.Add(New clsStation(State, props("stationIdentifier"), props("name"),
                                            Replace(If(props("county"), ""), URL_CountyData, ""), ""))
            Next

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    ' Fills a unit list (key=symbol shown by its name) and chooses the current unit, or the
    ' default one when the current unit is not in the list.
    Private Sub FillUnits(cbo As ComboBox, units As Dictionary(Of String, String), current As String, defaultUnit As String)
        cbo.DisplayMember = "Value"
        cbo.Items.Clear()
        For Each unit As KeyValuePair(Of String, String) In units
            cbo.Items.Add(unit)
        Next
        If Not units.ContainsKey(current) Then current = defaultUnit
        cbo.SelectedItem = New KeyValuePair(Of String, String)(current, units(current))
    End Sub

    Private Function SelectedUnit(cbo As ComboBox) As String
        If cbo.SelectedItem Is Nothing Then Return ""
        Return CType(cbo.SelectedItem, KeyValuePair(Of String, String)).Key
    End Function

End Class
