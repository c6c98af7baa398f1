''' <summary>
''' Stand-in host for running ANTcont under Mono with its serial link: it starts the CI-V bus
''' stand-in (Device, with this program's arguments) and the DataReceived stand-in, then runs
''' ANTcont's own entry point. ANTcont.exe lies beside this program, and so does ANTcont.ini.
''' </summary>
Public Module Host

    Public Sub Main(ByVal args As String())
        Dim bus As New Device(args)
        bus.Start()
        DataReceivedPump.Start()
        GetType(ANTcont.Form1).Assembly.EntryPoint.Invoke(Nothing, Nothing)
    End Sub

End Module
