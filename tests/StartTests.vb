''' <summary>
''' What the program's start loads: the county table, the icon list and the settings check.
''' </summary>
<Collection("Program")>
Public Class StartTests

    ''' <summary>
    ''' The fixture is shared by every test in the "Program" collection, and these tests use it to
    ''' stop and restart its server.
    ''' </summary>
    Private ReadOnly fixture As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        Me.fixture = fixture
    End Sub

    <Fact>
    Public Sub CountyTableLoadsAndFindsACountyBothWays()
        Dim dt As DataTable = Nothing
        ' LoadCountyCodes fills dt through its ByRef argument and returns whether the load worked,
        ' so the row count is read only after it has returned true.
        Assert.True(LoadCountyCodes(dt))
        Assert.Equal(3235, dt.Rows.Count)
        Assert.Equal("Dallas County", GetCountyName("TXC113"))
        Assert.Equal("TXC453", GetCountyCode("Travis County"))
        ' An unknown code gives an empty string, not an exception.
        Assert.Equal("", GetCountyName("XXC999"))
    End Sub

    <Fact>
    Public Sub IconListDownloadsOrSaysWhyNot()
        Dim icons As SortedList(Of String, String) = Nothing
        Dim msg As String = ""
        Assert.True(GetIconList(icons, msg))
        Assert.Equal("Fair", icons("skc"))
        Assert.Equal("Light Snow", icons("snow"))

        ' With the server stopped, the same call must fail and fill msg. Restarting in Finally
        ' keeps the server up for later tests even if an assertion throws.
        fixture.StopServer()
        Try
            Assert.False(GetIconList(icons, msg))
            Assert.NotEqual("", msg)
        Finally
            fixture.StartServer()
        End Try
    End Sub

    <Fact>
    Public Sub SetupIsCompleteOnlyWithAStationAndKnownUnits()
        Station = New clsStation("TX|KDAL|Dallas Love Field|TXC113|Dallas County")
        TemperatureUnit = "F"
        SpeedUnit = "mph"
        DistanceUnit = "mi"
        PressureUnit = "inHg"
        Assert.True(SetupComplete())
        ' "bar" is not an accepted pressure unit, so setup counts as incomplete. It is put back
        ' right away so the next cases test only the station.
        PressureUnit = "bar"
        Assert.False(SetupComplete())
        PressureUnit = "inHg"
        ' The record keeps its code fields but has an empty last field, and that alone is enough
        ' to fail the check.
        Station = New clsStation("TX|KDAL|Dallas Love Field|TXC113|")
        Assert.False(SetupComplete())
        RegistryString("Station") = ""
        Assert.False(SetupComplete())
    End Sub

End Class
