Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens ANTcont's Form1 as the program does, with ANTcont.ini beside the program written from
''' the given text (or removed), reads its controls and fields, and connects it to the CI-V bus
''' stand-in.
''' </summary>
Public Module Window

    ''' <summary>The CI-V bus stand-in and the DataReceived stand-in, started as the host does.</summary>
    Public ReadOnly Bus As CivBus.Device = StartBus()

    Private Function StartBus() As CivBus.Device
        Dim device As New CivBus.Device({})
        device.Start()
        CivBus.DataReceivedPump.Start()
        Return device
    End Function

    Public ReadOnly Property IniPath As String
        Get
            Return Path.Combine(Application.StartupPath, "ANTcont.ini")
        End Get
    End Property

    Public Function Open(ini As String) As ANTcont.Form1
        If ini Is Nothing Then
            File.Delete(IniPath)
        Else
            File.WriteAllText(IniPath, ini)
        End If
        Dim form As New ANTcont.Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Runs the steps on the window connected to the bus stand-in, then closes it.</summary>
    Public Sub Connected(steps As Action(Of ANTcont.Form1))
        Dim form = Open("[ComPort]" & vbCrLf & "PortName=/dev/ttyUSB0" & vbCrLf)
        Try
            Click(form, "ConnectButton")
            steps(form)
        Finally
            form.Dispose()
        End Try
    End Sub

    ''' <summary>A control or field of the form, by its name in the code.</summary>
    Public Function Member(form As Form, name As String) As Object
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim field = GetType(ANTcont.Form1).GetField(name, flags)
        If field IsNot Nothing Then
            Return field.GetValue(form)
        End If
        Return GetType(ANTcont.Form1).GetProperty(name, flags).GetValue(form)
    End Function

    Public Sub Click(form As Form, name As String)
        Member(form, name).PerformClick()
    End Sub

    ''' <summary>The frames that the bus stand-in receives while the action runs.</summary>
    Public Function Sent(action As Action) As String()
        Dim before = Bus.Received().Length
        action()
        For i = 1 To 50
            Thread.Sleep(2)
            Application.DoEvents()
        Next
        Return Bus.Received().Skip(before).ToArray()
    End Function

End Module
