Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports NwsStandIn

''' <summary>
''' Points the program at the weather service's stand-in on 127.0.0.1 before any test touches
''' modWeatherWatcher, and prepares what the program's start prepares.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public ReadOnly Port As Integer
    Private server As StandInServer

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Environment.SetEnvironmentVariable("WEATHERWATCHER_API", "http://127.0.0.1:" & Port)
        StartServer()
        PrepareProgram()
    End Sub

    ' Kept apart from New: Mono may run the module's initializer as soon as a method that reads
    ' it is compiled, which must come after WEATHERWATCHER_API is set.
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub PrepareProgram()
        InitializeProgramInfo(2)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KeyName, False)
        IconsPath = MyDataPath & "Icons\"
        IO.Directory.CreateDirectory(IconsPath)
        InitializeUnits()
        LoadCountyCodes(CountyCodes)
    End Sub

    Public Sub StartServer()
        server = New StandInServer(Port, IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(StandInServer).Assembly.CodeBase).LocalPath), "stations.csv"))
        server.Start()
    End Sub

    Public Sub StopServer()
        server.Stop()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
    End Sub

    ''' <summary>
    ''' Runs the body on a thread of its own with a message loop, as the program runs its forms.
    ''' </summary>
    Public Shared Sub OnUiThread(body As Action)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     body()
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Processes window messages (and so timer ticks) until the condition holds or 20 s pass.
    ''' </summary>
    Public Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(20)
        Do Until condition() OrElse Now > until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    ''' <summary>
    ''' Hands each open form to the answer every 100 ms, so a test can answer a modal dialog.
    ''' </summary>
    Public Shared Function AnswerForms(answer As Action(Of Form)) As Windows.Forms.Timer
        Dim tmr As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                                     answer(frm)
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
