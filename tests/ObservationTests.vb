''' <summary>
''' The observation as GetObservation downloads it from the weather service's stand-in.
''' </summary>
<Collection("Program")>
Public Class ObservationTests

    ''' <summary>
    ''' The Program collection creates its ProgramFixture once, with the local server listening and
    ''' the program prepared, before these tests run; nothing of it is kept here.
    ''' </summary>
    Public Sub New(fixture As ProgramFixture)
    End Sub

    <Fact>
    Public Sub FullObservationKeepsTheServiceUnits()
        Dim obs As clsObservation = Nothing
        Assert.True(GetObservation("KDAL", obs))
        Assert.Equal("Fair", obs.Description)
        Assert.Equal(URL_IconList & "/land/day/skc?size=medium", obs.Icon)
        ' The server stamps the current UTC time and clsObservation turns it into local time, so
        ' it lies within a minute of Now.
        Assert.InRange(obs.TimeStamp, Now.AddMinutes(-1), Now.AddMinutes(1))
        ' Values arrive as the data file holds them: 27.8 km/h, 101290 Pa and 16090 m reach the
        ' properties unconverted, and WindChill is Single.MinValue because its value is sent as
        ' null.
        Assert.Equal(22.2F, obs.Temperature)
        Assert.Equal(11.7F, obs.DewPoint)
        Assert.Equal(51.0F, obs.Humidity)
        Assert.Equal(180.0F, obs.WindDirection)
        Assert.Equal(27.8F, obs.WindSpeed)
        Assert.Equal(46.3F, obs.WindGust)
        Assert.Equal(101290.0F, obs.Pressure)
        Assert.Equal(16090.0F, obs.Visibility)
        Assert.Equal(Single.MinValue, obs.WindChill)
        Assert.Contains("KDAL", obs.RawData)
    End Sub

    <Fact>
    Public Sub NullValuesAreNotReported()
        Dim obs As clsObservation = Nothing
        Assert.True(GetObservation("KMSP", obs))
        Assert.Equal(-6.1F, obs.Temperature)
        ' Blank columns in the data file are sent as a null value, which Measurement turns into
        ' Single.MinValue.
        Assert.Equal(Single.MinValue, obs.DewPoint)
        Assert.Equal(Single.MinValue, obs.WindSpeed)
        Assert.Equal(Single.MinValue, obs.WindGust)
        Assert.Equal(Single.MinValue, obs.HeatIndex)
    End Sub

    <Fact>
    Public Sub UnknownStationOrOtherTextFails()
        Dim obs As clsObservation = Nothing
        Dim msg As String = ""
        Assert.False(GetObservation("KXYZ", obs, msg))
        ' The server answers an unknown station with status 404, and obs stays Nothing.
        Assert.Contains("404", msg)
        Assert.Null(obs)
        Assert.ThrowsAny(Of Exception)(Function() New clsObservation("<html>Service Unavailable</html>"))
        ' A Feature without properties is turned down by the constructor's own check.
        Assert.ThrowsAny(Of Exception)(Function() New clsObservation("{""type"": ""Feature""}"))
    End Sub

    <Fact>
    Public Sub CachedIconKeepsItsPlainName()
        ' The part of the URL after the icon list becomes the file name, with slashes as
        ' underscores and the size query dropped.
        Assert.Equal(IconsPath & "land_night_rain.png", GetIconFileName(URL_IconList & "/land/night/rain?size=small"))
    End Sub

    <Fact>
    Public Sub IconDownloadThatIsNoPictureFailsAndLeavesNoFileOrConnection()
        Dim file As String = ""
        Dim icon As Image = Nothing
        Dim msg As String = ""
        Dim service As Net.ServicePoint = Net.ServicePointManager.FindServicePoint(New Uri(API_URL))
        Dim limit As Integer = service.ConnectionLimit
        service.ConnectionLimit = 1
        Try
            ' The stations URL answers with JSON, not a picture, so GetIcon must fail.
            Assert.False(GetIcon(Replace(URL_Stations, "{state}", "TX"), IconsPath, True, file, icon, msg))
            Assert.NotEqual("", msg)
            Assert.False(IO.File.Exists(file))
            ' A response left open would hold the one connection, and the next download would wait.
            Assert.True(Task.Run(Function() GetObservation("KDAL", Nothing)).Wait(10000))
        Finally
            ' Restoring the limit keeps the other tests, which share this service point, from
            ' queueing on one connection.
            service.ConnectionLimit = limit
        End Try
    End Sub

End Class
