' Stand-in for the National Weather Service API (api.weather.gov) used for running and testing
' WeatherWatcher here. Usage: NwsStandIn.exe PORT [DATAFILE]   (DATAFILE defaults to stations.csv beside the exe)
Module Program
    Sub Main(args As String())
        Dim port = Integer.Parse(args(0), CultureInfo.InvariantCulture)
        Dim dataFile = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "stations.csv"))
        Dim server As New StandInServer(port, dataFile)
        server.Start()
        Console.WriteLine("listening on http://127.0.0.1:" & port)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
