' Stand-in for the National Weather Service API (api.weather.gov) used for running and testing
' WeatherWatcher here. Every answer is computed from the request and the CSV data file, which is
' re-read on each request so the weather can be edited while the server runs. Listens on 127.0.0.1 only.
Public Class StandInServer
    Private ReadOnly listener As New HttpListener()
    Private ReadOnly dataFile As String

    Public Sub New(port As Integer, dataFile As String)
        Me.dataFile = dataFile
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Public Sub Start()
        listener.Start()
        Dim worker As New Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Serve()
        Do
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception ' the listener was stopped
                Exit Do
            End Try
            Dim reply As (Status As Integer, Type As String, Body As Byte())
            Try
                reply = Answer(ctx.Request)
            Catch ex As Exception ' e.g. the data file is being saved right now
                reply = Problem(500, "Internal Server Error", ex.Message)
            End Try
            Try
                ctx.Response.KeepAlive = False ' a stopped server leaves no open connection behind
                ctx.Response.StatusCode = reply.Status
                ctx.Response.ContentType = reply.Type
                ctx.Response.ContentLength64 = reply.Body.Length
                ctx.Response.OutputStream.Write(reply.Body, 0, reply.Body.Length)
                ctx.Response.Close()
            Catch ex As Exception ' the client went away
            End Try
        Loop
    End Sub

    Private Function Answer(req As HttpListenerRequest) As (Integer, String, Byte())
        Dim base = req.Url.GetLeftPart(UriPartial.Authority)
        Dim parts = req.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim route = String.Join("/", parts)
        If req.HttpMethod <> "GET" Then Return Problem(404, "Not Found", req.HttpMethod & " " & route & " is not served here")
        Dim stations = ReadStations()

        If route = "icons" Then
            ' "icons" must be the last member: the client splits the text on "icons:".
            Dim icons As New Dictionary(Of String, Object)
            For Each s In stations
                If s("Icon") <> "" AndAlso Not icons.ContainsKey(s("Icon")) Then
                    icons(s("Icon")) = New Dictionary(Of String, Object) From {{"description", s("Description")}}
                End If
            Next
            Return Json(New Dictionary(Of String, Object) From {{"@context", New Object() {}}, {"icons", icons}}, "application/json")
        End If

        If parts.Length = 4 AndAlso parts(0) = "icons" AndAlso parts(1) = "land" AndAlso (parts(2) = "day" OrElse parts(2) = "night") Then
            ' The weather service answers with its own condition picture; this stub draws a plain
            ' square with the condition code written on it, 50 pixels for small, 134 for large and
            ' 86 for any other size.
            Return (200, "image/png", IconPng(Uri.UnescapeDataString(parts(3)), parts(2) = "night", req.QueryString("size")))
        End If

        If route = "stations" Then
            Dim limit As Integer
            If Not Integer.TryParse(req.QueryString("limit"), limit) Then limit = 500
            Dim features = stations.Where(Function(s) String.Equals(s("State"), req.QueryString("state"), StringComparison.OrdinalIgnoreCase)) _
                                   .Take(limit).Select(Function(s) StationFeature(s, base)).ToArray()
            Return Json(New Dictionary(Of String, Object) From {{"type", "FeatureCollection"}, {"features", features}}, "application/geo+json")
        End If

        If parts.Length = 4 AndAlso parts(0) = "stations" AndAlso parts(2) = "observations" AndAlso parts(3) = "latest" Then
            Dim station = stations.FirstOrDefault(Function(s) String.Equals(s("StationID"), parts(1), StringComparison.OrdinalIgnoreCase))
            If station Is Nothing Then Return Problem(404, "Not Found", "Station " & parts(1) & " not found")
            Return Json(Observation(station, base), "application/geo+json")
        End If

        Return Problem(404, "Not Found", "/" & route & " is not served here")
    End Function

    ' One dictionary per data line, keyed by the header's column names; fields are trimmed, "" = not reported.
    Private Function ReadStations() As List(Of Dictionary(Of String, String))
        Dim lines = File.ReadAllLines(dataFile).Where(Function(l) l.Trim() <> "").ToArray()
        Dim header = lines(0).Split(","c).Select(Function(h) h.Trim()).ToArray()
        Dim result As New List(Of Dictionary(Of String, String))
        For Each line In lines.Skip(1)
            Dim fields = line.Split(","c)
            Dim row As New Dictionary(Of String, String)
            For i = 0 To header.Length - 1
                row(header(i)) = If(i < fields.Length, fields(i).Trim(), "")
            Next
            result.Add(row)
        Next
        Return result
    End Function

    Private Function StationFeature(s As Dictionary(Of String, String), base As String) As Dictionary(Of String, Object)
        Dim id = base & "/stations/" & s("StationID")
        Dim props As New Dictionary(Of String, Object) From {
            {"@id", id}, {"stationIdentifier", s("StationID")}, {"name", s("Name")}, {"county", base & "/zones/county/" & s("County")}}
        ' Station features of the weather service carry a Point geometry with the station's
        ' location; in this stub geometry is always null.
        Return New Dictionary(Of String, Object) From {{"id", id}, {"type", "Feature"}, {"geometry", Nothing}, {"properties", props}}
    End Function

    Private Function Observation(s As Dictionary(Of String, String), base As String) As Dictionary(Of String, Object)
        ' The weather service reports the time the station made its observation; this stub stamps
        ' each observation with the moment of the request, in UTC.
        Dim now = DateTime.UtcNow
        Dim stationUrl = base & "/stations/" & s("StationID")
        Dim id = stationUrl & "/observations/" & now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture) & "+00:00"
        ' Observations of the weather service hold further properties, such as elevation,
        ' presentWeather and cloudLayers, which this stub leaves out.
        Dim props As New Dictionary(Of String, Object) From {
            {"@id", id}, {"station", stationUrl},
            {"timestamp", now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture) & "+00:00"},
            {"rawMessage", Metar(s, now)},
            {"textDescription", s("Description")},
            {"icon", base & "/icons/land/day/" & s("Icon") & "?size=medium"},
            {"temperature", Measure(s, "Temperature", "degC")},
            {"dewpoint", Measure(s, "DewPoint", "degC")},
            {"windDirection", Measure(s, "WindDirection", "degree_(angle)")},
            {"windSpeed", Measure(s, "WindSpeed", "km_h-1")},
            {"windGust", Measure(s, "WindGust", "km_h-1")},
            {"barometricPressure", Measure(s, "Pressure", "Pa")},
            {"visibility", Measure(s, "Visibility", "m")},
            {"relativeHumidity", Measure(s, "Humidity", "percent")},
            {"windChill", Measure(s, "WindChill", "degC")},
            {"heatIndex", Measure(s, "HeatIndex", "degC")}}
        Return New Dictionary(Of String, Object) From {{"id", id}, {"type", "Feature"}, {"geometry", Nothing}, {"properties", props}}
    End Function

    Private Function Num(s As Dictionary(Of String, String), column As String) As Double?
        If s(column) = "" Then Return Nothing
        Return Double.Parse(s(column), CultureInfo.InvariantCulture)
    End Function

    Private Function Measure(s As Dictionary(Of String, String), column As String, unit As String) As Dictionary(Of String, Object)
        Dim v = Num(s, column)
        Return New Dictionary(Of String, Object) From {{"unitCode", "wmoUnit:" & unit}, {"value", If(v.HasValue, CObj(v.Value), Nothing)}}
    End Function

    ' e.g. "KDAL 160251Z 18015G25KT 10SM 22/12 A2992"; parts that are not reported are left out.
    Private Function Metar(s As Dictionary(Of String, String), now As DateTime) As String
        Dim items As New List(Of String) From {s("StationID"), now.ToString("ddHHmm", CultureInfo.InvariantCulture) & "Z"}
        Dim dir = Num(s, "WindDirection"), speed = Num(s, "WindSpeed"), gust = Num(s, "WindGust")
        If dir.HasValue AndAlso speed.HasValue Then
            items.Add((Math.Round(dir.Value / 10) * 10 Mod 360).ToString("000") & Math.Round(speed.Value / 1.852).ToString("00") &
                      If(gust.HasValue, "G" & Math.Round(gust.Value / 1.852).ToString("00"), "") & "KT")
        End If
        Dim vis = Num(s, "Visibility")
        If vis.HasValue Then items.Add(Math.Min(10, Math.Round(vis.Value / 1609.344)) & "SM")
        Dim temp = Num(s, "Temperature"), dew = Num(s, "DewPoint")
        If temp.HasValue Then items.Add(MetarTemp(temp.Value) & "/" & If(dew.HasValue, MetarTemp(dew.Value), ""))
        Dim pressure = Num(s, "Pressure")
        If pressure.HasValue Then items.Add("A" & Math.Round(pressure.Value / 33.86389).ToString("0000"))
        Return String.Join(" ", items)
    End Function

    Private Function MetarTemp(c As Double) As String
        Return If(Math.Round(c) < 0, "M", "") & Math.Abs(Math.Round(c)).ToString("00")
    End Function

    ' A plain square with the condition code written on it.
    Private Function IconPng(code As String, night As Boolean, size As String) As Byte()
        Dim side = If(size = "small", 50, If(size = "large", 134, 86))
        Using bmp As New Bitmap(side, side), g = Graphics.FromImage(bmp), font As New Font(FontFamily.GenericSansSerif, side / 5.0F, GraphicsUnit.Pixel),
              ms As New MemoryStream(), centered As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            g.Clear(If(night, Color.MidnightBlue, Color.LightSkyBlue))
            g.DrawString(code, font, If(night, Brushes.White, Brushes.Black), New RectangleF(0, 0, side, side), centered)
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    Private Function Json(value As Object, type As String) As (Integer, String, Byte())
        Return (200, type, Encoding.UTF8.GetBytes(New JavaScriptSerializer().Serialize(value)))
    End Function

    Private Function Problem(status As Integer, title As String, detail As String) As (Integer, String, Byte())
        Dim body As New Dictionary(Of String, Object) From {
            {"correlationId", Guid.NewGuid().ToString()}, {"title", title},
            {"type", "https://api.weather.gov/problems/" & title.Replace(" ", "")}, {"status", status}, {"detail", detail}}
        Return (status, "application/json", Encoding.UTF8.GetBytes(New JavaScriptSerializer().Serialize(body)))
    End Function
End Class
