' Emulates the bus end of a serial line. Start opens a pseudo-terminal and a background thread,
' and Run reads the master side, writes each chunk straight back and cuts the stream into frames
' at each FD byte for Answer. Answer keeps each frame from its last FE FE pair as hex text in
' Frames, which Received copies under the same lock from other threads, and replies through Send
' by writing to the master side. Received stays empty until Start has run and ANTcont has sent a
' frame.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Threading

''' <summary>
''' Stand-in for the devices on ANTcont's CI-V bus: the antenna controller (E1, command AA), the
''' radio (7A) and the stepping-motor unit (E3, command AB). It opens a pseudo-terminal, links its
''' other side as /dev/ttyUSB0, echoes every byte as the shared bus does, and answers each frame
''' addressed to one of its stations, printing a line for each frame.
''' Arguments, each optional: link=PATH resonance=KHZ radio=KHZ, and the addresses controller=E1
''' radioadr=7A sm=E3 me=E2 (me is ANTcont's own address, where answers go).
''' </summary>
Public Class Device

    Private Declare Function posix_openpt Lib "libc" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal fd As Integer) As IntPtr
    Private Declare Function open Lib "libc" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function read Lib "libc" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function write Lib "libc" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function tcgetattr Lib "libc" (ByVal fd As Integer, ByVal termios As Byte()) As Integer
    Private Declare Sub cfmakeraw Lib "libc" (ByVal termios As Byte())
    Private Declare Function tcsetattr Lib "libc" (ByVal fd As Integer, ByVal action As Integer, ByVal termios As Byte()) As Integer
    Private Declare Function symlink Lib "libc" (ByVal target As String, ByVal link As String) As Integer
    Private Declare Function unlink Lib "libc" (ByVal path As String) As Integer

    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100
    Private Const Sm_UpLimit As Integer = 576

    Private ReadOnly Link As String = "/dev/ttyUSB0"
    Private ReadOnly ResonanceKHz As Integer = 14100
    Private ReadOnly RadioKHz As Integer = 14075
    Private ReadOnly Controller As Byte = &HE1
    Private ReadOnly Radio As Byte = &H7A
    Private ReadOnly Sm As Byte = &HE3
    Private ReadOnly Program As Byte = &HE2
    Private ReadOnly Frames As New List(Of String)
    Private master, slave As Integer
    Private ExtOpen As Boolean
    ''' <summary>The Sm unit's position, 0 to 576.</summary>
    Public Position As Integer = 0

    Public Sub New(ByVal args As String())
        For Each arg In args
            Dim pair = arg.Split("="c)
            Select Case pair(0).ToLowerInvariant()
                Case "link" : Link = pair(1)
                Case "resonance" : ResonanceKHz = CInt(pair(1))
                Case "radio" : RadioKHz = CInt(pair(1))
                Case "controller" : Controller = Convert.ToByte(pair(1), 16)
                Case "radioadr" : Radio = Convert.ToByte(pair(1), 16)
                Case "sm" : Sm = Convert.ToByte(pair(1), 16)
                Case "me" : Program = Convert.ToByte(pair(1), 16)
                Case Else : Throw New ArgumentException("unknown argument: " & arg)
            End Select
        Next
    End Sub

    ''' <summary>Opens the pseudo-terminal, links it and answers on a background thread.</summary>
    Public Sub Start()
        master = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
            Throw New InvalidOperationException("no pseudo-terminal")
        End If
        Dim name = Runtime.InteropServices.Marshal.PtrToStringAnsi(ptsname(master))
        ' Held open so that the bus does not read EIO while ANTcont has the port closed.
        slave = open(name, O_RDWR Or O_NOCTTY)
        Dim termios(127) As Byte
        tcgetattr(slave, termios)
        ' A pseudo-terminal has no line speed, so whatever baud rate ANTcont sets on its port is
        ' accepted and has no effect here, unlike a real serial adapter, where a mismatched rate
        ' garbles the bytes.
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        unlink(Link)
        If symlink(name, Link) <> 0 Then
            Throw New InvalidOperationException("cannot link " & Link & " to " & name)
        End If
        Console.WriteLine("CI-V bus on " & name & ", linked as " & Link)
        Dim worker As New Thread(AddressOf Run)
        worker.IsBackground = True
        worker.Start()
    End Sub

    ''' <summary>The frames received so far, as hex text from FE FE to FD.</summary>
    Public Function Received() As String()
        SyncLock Frames
            Return Frames.ToArray()
        End SyncLock
    End Function

    Private Sub Run()
        Dim buf(255) As Byte
        Dim frame As New List(Of Byte)
        Do
            Dim n = read(master, buf, New IntPtr(buf.Length)).ToInt32()
            If n <= 0 Then
                Exit Do
            End If
            write(master, buf, New IntPtr(n))
            For i = 0 To n - 1
                frame.Add(buf(i))
                If buf(i) = &HFD Then
                    Answer(frame.ToArray())
                    frame.Clear()
                End If
            Next
        Loop
    End Sub

    ''' <summary>The reading at a frequency: a dip to 670 at the resonance, 1000 far from it.</summary>
    Private Function Reading(ByVal kHz As Integer) As Integer
        Dim d As Double = kHz - ResonanceKHz
        Return CInt(1000 - 330 * 150 ^ 2 / (150 ^ 2 + d * d))
    End Function

    Private Shared Function Bcd(ByVal b As Byte) As Integer
        Return (b >> 4) * 10 + (b And &HF)
    End Function

    Private Shared Function ToBcd(ByVal n As Integer) As Byte
        Return CByte((n \ 10) << 4 Or n Mod 10)
    End Function

    Private Sub Send(ByVal ParamArray bytes As Byte())
        write(master, bytes, New IntPtr(bytes.Length))
    End Sub

    Private Sub Answer(ByVal frame As Byte())
        Dim start = Array.LastIndexOf(frame, CByte(&HFE))
        If start < 1 OrElse frame(start - 1) <> &HFE Then
            Return
        End If
        Dim text = String.Concat(frame.Skip(start - 1).Select(Function(b) b.ToString("X2")))
        SyncLock Frames
            Frames.Add(text)
        End SyncLock
        Dim d = frame.Skip(start + 1).Take(frame.Length - start - 2).ToArray()
        Dim said As String = "not for a station here"
        If d.Length >= 4 AndAlso d(0) = Controller AndAlso d(2) = &HAA Then
            Select Case d(3)
                Case &H3
                    If d.Length >= 8 Then
                        Dim kHz = Bcd(d(6)) * 1000 + Bcd(d(5)) * 10 + Bcd(d(4)) \ 10
                        Dim r = Reading(kHz)
                        ' The controller takes a moment to measure.
                        Thread.Sleep(5)
                        Send(&HFE, &HFE, Program, Controller, &HAA, &H3, ToBcd(r Mod 100), ToBcd(r \ 100), d(7), &HFD)
                        said = "controller: reading at " & kHz & " kHz, seq " & d(7).ToString("X2") & ": " & r
                    End If
                Case &H2, &H1
                    ExtOpen = d(3) = &H2
                    said = "controller: " & d(3).ToString("X2") & " EXT " & If(ExtOpen, "open", "closed")
                Case &HF1
                    said = "controller: F1 search"
                Case &HF2
                    said = "controller: F2 power off"
            End Select
        ElseIf d.Length >= 3 AndAlso d(0) = Radio AndAlso d(2) = &H3 Then
            Dim hz = CLng(RadioKHz) * 1000
            Send(&HFE, &HFE, Program, Radio, &H3, ToBcd(CInt(hz Mod 100)), ToBcd(CInt(hz \ 100 Mod 100)),
                 ToBcd(CInt(hz \ 10000 Mod 100)), ToBcd(CInt(hz \ 1000000 Mod 100)), ToBcd(CInt(hz \ 100000000 Mod 100)), &HFD)
            said = "radio: frequency " & RadioKHz & " kHz"
        ElseIf d.Length >= 4 AndAlso d(0) = Sm AndAlso d(2) = &HAB AndAlso d(3) >= 1 AndAlso d(3) <= 6 Then
            Select Case d(3)
                Case &H3 : Position = 0
                Case &H4 : Position += 1
                Case &H5 : Position -= 1
                Case &H6
                    If d.Length >= 7 Then Position = Bcd(d(6)) * 10000 + Bcd(d(5)) * 100 + Bcd(d(4))
            End Select
            Position = Math.Max(0, Math.Min(Sm_UpLimit, Position))
            Send(&HFE, &HFE, Program, Sm, &HAB, d(3), ToBcd(Position Mod 100), ToBcd(Position \ 100 Mod 100), ToBcd(Position \ 10000), &HFD)
            said = "sm: " & d(3).ToString("X2") & If(d(3) = 1, " power off", "") & ", position " & Position
        End If
        Console.WriteLine(text & "  " & said)
    End Sub

End Class
