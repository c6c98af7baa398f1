Imports System.Collections.Generic
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Stand-in for Windows' raising of SerialPort.DataReceived, which Mono never raises on Linux:
''' while a SerialPort of an open form is open and has bytes waiting, this worker thread raises
''' that port's DataReceived, as Windows does, through Mono's internal OnDataReceived.
''' </summary>
Public Module DataReceivedPump

    Public Sub Start()
        Dim worker As New Thread(AddressOf Run)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Sub Run()
        Dim raise = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.NonPublic Or BindingFlags.Instance,
                                                  Nothing, {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim chars = GetType(SerialDataReceivedEventArgs).GetConstructor(BindingFlags.NonPublic Or BindingFlags.Instance,
                                                  Nothing, {GetType(SerialData)}, Nothing).Invoke({SerialData.Chars})
        Do
            For Each port In OpenFormsPorts()
                Try
                    If port.IsOpen AndAlso port.BytesToRead > 0 Then
                        raise.Invoke(port, {chars})
                    End If
                Catch ex As Exception
                    ' The port was closed meanwhile.
                End Try
            Next
            Thread.Sleep(1)
        Loop
    End Sub

    Private Function OpenFormsPorts() As List(Of SerialPort)
        Dim ports As New List(Of SerialPort)
        Try
            For Each form As Form In Application.OpenForms
                For Each field In form.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
                    Dim port = TryCast(field.GetValue(form), SerialPort)
                    If port IsNot Nothing Then
                        ports.Add(port)
                    End If
                Next
            Next
        Catch ex As InvalidOperationException
            ' A form opened or closed meanwhile; the next pass looks again.
        End Try
        Return ports
    End Function

End Module
