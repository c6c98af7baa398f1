' Sweeps a frequency range through a serial-port controller, plots the reading returned for each
' step, and sends single commands and position moves to a second addressed device. Frames are FE
' FE, destination, source, command, optional data, then FD, and they are built and matched as
' uppercase hex text. A click handler writes a frame, then waits in short sleep-and-DoEvents
' loops. Meanwhile SerialPort1_DataReceived, on the port's event thread, splits CEdata at FD,
' clears TxCmdNo when the sent frame reads back, and only then parses replies. TxComp, TxCmdNo,
' Sd0_Sm1, exi and retex carry this handshake, and settings round-trip through an INI file at load
' and close.
Imports System.Threading
Imports System.IO.Ports

Public Class Form1

    ''' <summary>
    ''' Raw bytes from one Read call. DataReceived asks for at most 1000 bytes, so the 1025-slot
    ''' array always has room.
    ''' </summary>
    Private RxBuf(1024) As Byte
    ''' <summary>
    ''' Sweep bounds are in kHz. FreqStep and FreqNow are Double so fractional steps are not
    ''' truncated. FreqVFO holds the frequency decoded from a frame whose source is Rdo_Adr.
    ''' </summary>
    Private FreqLow, FreqHigh, FreqWidth, FreqVFO As Integer, FreqStep, FreqNow As Double
    ''' <summary>
    ''' Four BCD bytes for one sweep request: MHz, then hundreds and tens of kHz, then units of kHz
    ''' in the high nibble, then the sequence number exi.
    ''' </summary>
    Private VfoNow(4) As Byte
    ''' <summary>
    ''' The frame being sent. Each command reassigns it with an array literal of exact length, so
    ''' the declared size does not limit frames.
    ''' </summary>
    Private TxBuf(256) As Byte
    Private rxbyte As Byte
    ''' <summary>
    ''' Sweep results by index: FreqVal gets each step's frequency and RetnVal each reading. Being
    ''' Object, they are read back with late-bound arithmetic and concatenation.
    ''' </summary>
    Private FreqVal(10000), RetnVal(10000) As Object
    ''' <summary>
    ''' Next free index in FreqVal and RetnVal. FMaxIdx moves once per step; RMaxIdx moves once per
    ''' reading stored, whether it came from a reply or from the out-of-range fill.
    ''' </summary>
    Private FMaxIdx, RMaxIdx As Integer
    ''' <summary>
    ''' Hex text of received bytes not yet consumed. A partial frame stays here until its FD arrives
    ''' in a later event.
    ''' </summary>
    Private CEdata As String = ""
    ''' <summary>
    ''' Division count of the current or last sweep. ImgPlot and the mouse readout scale x by 500 /
    ''' XstepMax.
    ''' </summary>
    Private XstepMax As Integer = 100
    Private ViewOn As Integer = 0
    ''' <summary>
    ''' Plot area in pixels, matching the 500 × 400 bitmaps drawn below.
    ''' </summary>
    Private psizex As Integer = 500
    Private psizey As Integer = 400
    Private OneTime As Integer = 0
    ''' <summary>
    ''' Hex text of the last frame written. A received frame equal to it clears TxCmdNo.
    ''' </summary>
    Private TxComp As String = ""
    ''' <summary>
    ''' Nonzero while waiting for the written frame to read back. DataReceived parses reply data
    ''' only when this is 0, and checks for the echo only when it is 1 to 8.
    ''' </summary>
    Private TxCmdNo As Integer = 0
    ''' <summary>
    ''' Sequence number put in each sweep request, kept within 0 to 99 so it fits one BCD byte.
    ''' </summary>
    Private exi As Integer = 0
    ''' <summary>
    ''' Sequence number from the last sweep reply; a sweep step moves on once it equals exi.
    ''' </summary>
    Private retex As Integer = 0
    ''' <summary>
    ''' Band in kHz for steps actually requested. It also keeps the MHz part at 60 or below, inside
    ''' IntToBcd's 0 to 99.
    ''' </summary>
    Private LowerLimitFreq As Integer = 1700
    Private UpperLimitFreq As Integer = 60000
    ''' <summary>
    ''' BCD bytes of a move target, lowest first in the frame.
    ''' </summary>
    Private MoveVal(4) As Byte
    ''' <summary>
    ''' Chooses which reply format DataReceived parses: 0 for frames from Con_Adr, 1 for frames from
    ''' Sm_Adr. Each command handler sets it before writing.
    ''' </summary>
    Private Sd0_Sm1 As Integer = 0
    ''' <summary>
    ''' Highest position any move command will send.
    ''' </summary>
    Private Sm_UpLimit As Integer = 576
    ''' <summary>
    ''' Sm_MoveVal is the typed target and is saved to the INI file. Sm_MoveValE is scratch for the
    ''' ±10 moves, so those moves leave the saved target alone.
    ''' </summary>
    Private Sm_MoveVal As Integer = 0
    Private Sm_MoveValE As Integer = 0

    ''' <summary>
    ''' Win32 INI readers. The StringBuilder receives the value, truncated to nSize characters, and
    ''' a missing key yields the given default.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" _
(ByVal lpAppName As String, ByVal lpKeyName As String, _
ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, _
ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Auto Function GetPrivateProfileInt Lib "KERNEL32.DLL" _
(ByVal lpAppName As String, ByVal lpKeyName As String, _
ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Declared without Auto, so strings are marshalled as ANSI. Callers pass Integers here, which
    ''' are converted to String implicitly.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
        (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Window bounds and caption text read by IniGet.
    ''' </summary>
    Private myLeft As Integer
    Private myTop As Integer
    Private myWidth As Integer
    Private myHeight As Integer
    Private myTxt As String

    ''' <summary>
    ''' Settings loaded by IniGet and applied to the controls in Form1_Load and AdrPriSet. A value
    ''' absent from the file reads as 0 or as empty text.
    ''' </summary>
    Private comName As String
    Private comRate As Integer
    Private fWidthKHz As Integer
    Private DivNumber As Integer
    Private FreqCenter As Integer
    Private isAutoF As Integer
    Private isView As Integer
    ''' <summary>
    ''' Last position reported by the Sm_Adr device, saved to and restored from the INI file.
    ''' </summary>
    Private Sm_PosiVal As Integer
    ''' <summary>
    ''' Frame addresses and command bytes. AdrSet refreshes them from their text boxes before each
    ''' send and at the start of each receive, so sent and expected headers agree.
    ''' </summary>
    Private Con_Adr, Con_Cmd, Rdo_Adr, My_Adr, Sm_Cmd, Sm_Adr As Byte

    Private iniFileName As String

    ''' <summary>
    ''' Restores settings before filling the lists, because the saved port, rate, width and division
    ''' count choose the initial selections. Each Select Case maps a stored value to the index of
    ''' its list entry, so the order of the Add calls must match those indices. Any other stored
    ''' value, including the 0 of a first run, falls back to 9600 bps, ±1000 kHz and 100 divisions.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim myWork As String
        Dim bRate As BaudRateItem
        Dim cm As Integer
        Dim fNew As FreqWidthItem
        Dim vNew As ViewDivNumbItem

        'INIファイル取得
        iniFileName = "ANTcont.ini"
        myWork = Application.StartupPath
        ' Adds the separator only when missing, so the path has exactly one before the file name.
        If myWork.EndsWith("\") = False Then
            myWork = myWork + "\"
        End If
        iniFileName = myWork + iniFileName
        '
        '前回の終了状態を再現します
        IniGet()
        ' Copies the loaded values into the text boxes and check boxes, so it must follow IniGet.
        AdrPriSet()
        'COMポートのコンボボックス項目名を設定
        cm = 0
        Dim portNames As String() = System.IO.Ports.SerialPort.GetPortNames()
        cmbPortName.Items.Clear()
        For Each sp As String In portNames
            cmbPortName.Items.Add(sp)
            cm += 1
        Next
        ' Defaults to the first port; the loop below switches to the saved name if that port is
        ' still present.
        If cmbPortName.Items.Count > 0 Then
            cmbPortName.SelectedIndex = 0
        End If
        '元com名の復元
        For i As Integer = 0 To cm - 1
            ' Late-bound comparison of the list item with the saved name. An empty saved name
            ' matches nothing and keeps the first port.
            If cmbPortName.Items(i) = comName Then
                cmbPortName.SelectedIndex = i
                Exit For
            End If
        Next
        'ボーレートのコンボボックス項目名を設定上で保持値を復元
        cmbBaudRate.Items.Clear()
        bRate = New BaudRateItem
        bRate.NAME = "4800bps"
        bRate.BAUDRATE = 4800
        cmbBaudRate.Items.Add(bRate)
        bRate = New BaudRateItem
        bRate.NAME = "9600bps"
        bRate.BAUDRATE = 9600
        cmbBaudRate.Items.Add(bRate)
        bRate = New BaudRateItem
        bRate.NAME = "19200bps"
        bRate.BAUDRATE = 19200
        cmbBaudRate.Items.Add(bRate)
        bRate = New BaudRateItem
        bRate.NAME = "115.2Kbps"
        bRate.BAUDRATE = 115200
        cmbBaudRate.Items.Add(bRate)
        'コンボボックスの選択状態を設定
        Select Case comRate
            Case 4800
                cmbBaudRate.SelectedIndex = 0
            Case 9600
                cmbBaudRate.SelectedIndex = 1
            Case 19200
                cmbBaudRate.SelectedIndex = 2
            Case 115200
                cmbBaudRate.SelectedIndex = 3
            Case Else
                cmbBaudRate.SelectedIndex = 1
        End Select

        '周波数幅のコンボボックス項目名の設定、ここもiniで記憶を復元
        fNew = New FreqWidthItem
        fNew.NAME = "±125KHz"
        fNew.FREQWIDTH = 125
        CmbFreqWidth.Items.Add(fNew)
        fNew = New FreqWidthItem
        fNew.NAME = "±250KHz"
        fNew.FREQWIDTH = 250
        CmbFreqWidth.Items.Add(fNew)
        fNew = New FreqWidthItem
        fNew.NAME = "±500KHz"
        fNew.FREQWIDTH = 500
        CmbFreqWidth.Items.Add(fNew)
        fNew = New FreqWidthItem
        fNew.NAME = "±1000KHz"
        fNew.FREQWIDTH = 1000
        CmbFreqWidth.Items.Add(fNew)
        fNew = New FreqWidthItem
        fNew.NAME = "±2000KHz"
        fNew.FREQWIDTH = 2000
        CmbFreqWidth.Items.Add(fNew)
        fNew = New FreqWidthItem
        fNew.NAME = "±5000KHz"
        fNew.FREQWIDTH = 5000
        CmbFreqWidth.Items.Add(fNew)
        fNew = New FreqWidthItem
        fNew.NAME = "±10MKHz"
        fNew.FREQWIDTH = 10000
        CmbFreqWidth.Items.Add(fNew)
        'コンボボックスの選択状態を設定
        Select Case fWidthKHz
            Case 125
                CmbFreqWidth.SelectedIndex = 0
            Case 250
                CmbFreqWidth.SelectedIndex = 1
            Case 500
                CmbFreqWidth.SelectedIndex = 2
            Case 1000
                CmbFreqWidth.SelectedIndex = 3
            Case 2000
                CmbFreqWidth.SelectedIndex = 4
            Case 5000
                CmbFreqWidth.SelectedIndex = 5
            Case 10000
                CmbFreqWidth.SelectedIndex = 6
            Case Else
                CmbFreqWidth.SelectedIndex = 3
        End Select

        'Div数のコンボボックス項目名の設定、ここもiniで記憶を復元
        vNew = New ViewDivNumbItem
        vNew.NAME = "50"
        vNew.VIEWDIVNUMB = 50
        CmbDivNumb.Items.Add(vNew)
        vNew = New ViewDivNumbItem
        vNew.NAME = "100"
        vNew.VIEWDIVNUMB = 100
        CmbDivNumb.Items.Add(vNew)
        vNew = New ViewDivNumbItem
        vNew.NAME = "125"
        vNew.VIEWDIVNUMB = 125
        CmbDivNumb.Items.Add(vNew)
        vNew = New ViewDivNumbItem
        vNew.NAME = "250"
        vNew.VIEWDIVNUMB = 250
        CmbDivNumb.Items.Add(vNew)
        vNew = New ViewDivNumbItem
        vNew.NAME = "500"
        vNew.VIEWDIVNUMB = 500
        CmbDivNumb.Items.Add(vNew)
        'コンボボックスの選択状態を設定
        Select Case DivNumber
            Case 50
                CmbDivNumb.SelectedIndex = 0
            Case 100
                CmbDivNumb.SelectedIndex = 1
            Case 125
                CmbDivNumb.SelectedIndex = 2
            Case 250
                CmbDivNumb.SelectedIndex = 3
            Case 500
                CmbDivNumb.SelectedIndex = 4
            Case Else
                CmbDivNumb.SelectedIndex = 1
        End Select
        '
        RcvTextBox.Clear()
        ' Initial background grid. Sweep results are drawn later on a separate image layered over
        ' it.
        ImgGridSwr()


    End Sub

    ''' <summary>
    ''' Closing by any route closes the port and saves the settings.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CloseExit()
    End Sub

    ''' <summary>
    ''' CloseExit runs here and again from FormClosed after Me.Close. The second pass finds the port
    ''' already closed and writes the same settings again.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        CloseExit()
        Me.Close()
    End Sub

    Private Sub CloseExit()
        'アプリ終了動作
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        'iniファイルに終了時状態の記憶を保存
        IniPut()
    End Sub

    '通信接続ボタンクリックイベント
    Private Sub ConnectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectButton.Click
        ' Toggles the port. Port name and rate are read from the lists at each connect, so a
        ' changed choice takes effect on the next connect.
        If SerialPort1.IsOpen Then
            '切断処理
            SerialPort1.Close()
            ConnectButton.Text = "Connect"
            ConnectButton.BackColor = Color.Aqua
        Else
            '接続処理
            If cmbPortName.SelectedItem Is Nothing Then
                Exit Sub
            End If
            ' Receive parsing starts in the Con_Adr format.
            Sd0_Sm1 = 0
            '選択されたシリアルポートを取得する 
            SerialPort1.PortName = cmbPortName.SelectedItem.ToString()
            Dim bRate As BaudRateItem = CType(cmbBaudRate.SelectedItem, BaudRateItem)
            SerialPort1.BaudRate = bRate.BAUDRATE
            SerialPort1.DataBits = 8
            SerialPort1.Parity = Parity.None
            SerialPort1.StopBits = StopBits.One
            SerialPort1.Handshake = Handshake.None
            ' Encoding affects only string reads and writes. The code here writes and reads byte
            ' arrays, so frame bytes go out unchanged.
            SerialPort1.Encoding = System.Text.Encoding.Unicode
            Try
                ' On failure the button keeps its Connect state and the message box gives the
                ' cause.
                SerialPort1.Open()
                ConnectButton.Text = "Disconnect"
                ConnectButton.BackColor = Color.Yellow
            Catch ex As Exception
                MsgBox("ConnectButton_Click:" & ex.Message)
            End Try
            ' Lets pending events run once the port is set up, whether or not Open succeeded.
            RecvJob()
        End If
    End Sub

    '測定開始ボタンクリックイベント
    Private Sub SndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SndButton.Click
        ' Runs one sweep. OpenJob runs first and may load the radio's frequency into
        ' CenterFreqBox; a pause follows so that reply is shown before the box is parsed. Then one
        ' request is sent per step from FreqLow to one step past FreqHigh, then CloseJob, then the
        ' plot. Frames are parsed in the controller format because Sd0_Sm1 is 0.
        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        Sd0_Sm1 = 0
        OpenJob(sender, e)
        RecvJob10()
        ' Results restart at index 0. Entries from a longer earlier sweep remain past the new end.
        FMaxIdx = 0
        RMaxIdx = 0
        Dim ch As Char
        Dim CBuf As String
        Dim StnNo, StxNo, DivNo, ExiNo, i As Integer
        Dim ViewDiv As ViewDivNumbItem
        Dim w As FreqWidthItem
        CBuf = ""
        ' Keeps digits only, so a grouped display such as "14,000" parses back to 14000.
        For Each ch In CenterFreqBox.Text
            If ch >= "0" And ch <= "9" Then
                CBuf += ch
            End If
        Next
        ' A digit string too long for Integer makes TryParse set 0, which the range check below
        ' replaces.
        Integer.TryParse(CBuf, FreqCenter)
        ' A centre outside 1700 to 60000 kHz, including the 0 read on a first run or left by an
        ' empty box, falls back to 14000.
        If FreqCenter < LowerLimitFreq Or FreqCenter > UpperLimitFreq Then
            FreqCenter = 14000
        End If
        CenterFreqBox.Text = FreqCenter.ToString("#,0")
        w = CType(CmbFreqWidth.SelectedItem, FreqWidthItem)
        FreqWidth = w.FREQWIDTH
        ViewDiv = CType(CmbDivNumb.SelectedItem, ViewDivNumbItem)
        XstepMax = ViewDiv.VIEWDIVNUMB

        FreqLow = FreqCenter - FreqWidth
        FreqHigh = FreqCenter + FreqWidth
        ' The step is kept exact: ±1000 kHz over 100 divisions gives 20 kHz, ±125 kHz over 100
        ' divisions gives 2.5. Each request carries the step's frequency rounded to a whole kHz.
        FreqStep = (FreqWidth * 2) / XstepMax
        ' Label value: the grid has 10 columns over 2 × FreqWidth, so each column is FreqWidth / 5
        ' kHz; ±1000 kHz gives 200 kHz/Div.
        StnNo = FreqWidth / 5
        LabelLowF.Text = FreqLow.ToString("#,0") + "KHz"
        LabelHighF.Text = FreqHigh.ToString("#,0") + "KHz"
        LabelCenterF.Text = FreqCenter.ToString("#,0") + "KHz"
        LabelDiv.Text = "(" + StnNo.ToString() + "KHz/Div)"

        FreqNow = FreqLow
        exi = 0
        ' No reading of this sweep has come yet, so the first step waits for its own.
        retex = -1
        ' Running one step past FreqHigh yields XstepMax + 2 points, indices 0 to XstepMax + 1.
        ' ImgPlot needs this because it reads RetnVal(i + 1) for i up to XstepMax. Example: 100
        ' divisions over 13000 to 15000 kHz give 102 points, the last at 15020.
        While FreqNow <= FreqHigh + FreqStep * 1
            ' Wraps the sequence number at 100 so it stays a two-digit BCD value.
            If exi = 100 Then
                exi = 0
            End If
            ' Steps outside the allowed band are not sent. The Else branch stores 1000 instead, so
            ' RetnVal keeps pace with FreqVal.
            If FreqNow >= LowerLimitFreq And FreqNow <= UpperLimitFreq Then
                ' Splits the step frequency into BCD bytes. For 14025 kHz, 14 MHz gives 0x14; the
                ' remaining 25 gives 2, so 0x02; the last 5 becomes 50, so 0x50, putting the kHz
                ' units in the high nibble.
                StnNo = FreqNow
                StxNo = StnNo \ 1000
                VfoNow(0) = IntToBcd(StxNo)
                StnNo = StnNo - StxNo * 1000
                StxNo = StnNo \ 10
                VfoNow(1) = IntToBcd(StxNo)
                StnNo = StnNo - StxNo * 10
                StxNo = StnNo * 10
                VfoNow(2) = IntToBcd(StxNo)
                VfoNow(3) = IntToBcd(exi)
                ' Frame: FE FE, Con_Adr, My_Adr, Con_Cmd, 03, the frequency bytes lowest first,
                ' the sequence byte, then FD, for 11 bytes. Replies are matched on a header with
                ' source and destination swapped.
                TxBuf = {&HFE, &HFE, Con_Adr, My_Adr, Con_Cmd, &H3, VfoNow(2), VfoNow(1), VfoNow(0), VfoNow(3), &HFD}
                TxComp = ""
                ' TxComp holds the whole frame as 22 hex characters, compared later with what
                ' reads back.
                For StnNo = 0 To 10
                    TxComp = TxComp + ByteToHex(TxBuf(StnNo))
                Next
                ' Arms the echo wait; DataReceived sets this to 0 when these same 11 bytes come
                ' back.
                TxCmdNo = 3
                Try
                    StnNo = 0
                    ExiNo = 0
                    ' Makes up to three passes, each writing the frame and then waiting up to 31
                    ' short pumps for a reply whose sequence equals exi. ExiNo is not reset
                    ' between passes. After an echo, a pass writes once and leaves at once; after
                    ' three writes with no echo, later passes only wait.
                    While StnNo < 3
                        While ExiNo < 3
                            SerialPort1.Write(TxBuf, 0, 11)
                            For DivNo = 0 To 30
                                ' Exit While here leaves only the inner ExiNo loop and goes on to
                                ' wait for the reply.
                                If TxCmdNo = 0 Then
                                    Exit While
                                End If
                                RecvJob0()
                            Next
                            RecvJob()
                            ExiNo += 1
                        End While
                        For DivNo = 0 To 30
                            ' A reply carrying this step's sequence ends the retries for this
                            ' step. If none comes, nothing is stored in RetnVal for the step.
                            If exi = retex Then
                                Exit While
                            End If
                            RecvJob0()
                        Next
                        RecvJob()
                        StnNo += 1
                    End While
                Catch ex As Exception
                    MsgBox(CStr(TxCmdNo) + "SndButton_Click:" + ex.Message)
                End Try
            Else
                RetnVal(RMaxIdx) = 1000
                RMaxIdx += 1
            End If
            FreqVal(FMaxIdx) = FreqNow
            FMaxIdx += 1
            FreqNow += FreqStep
            exi += 1
            ' CheckBreak can be ticked during the sweep because the waits call DoEvents. The plot
            ' is still drawn from the points gathered so far.
            If CheckBreak.Checked = True Then
                Exit While
            End If
        End While
        ' Pauses for late replies before CloseJob changes TxCmdNo and TxComp.
        RecvJob10()
        CloseJob(sender, e)
        RecvJob()

        ImgPlot()
    End Sub

    'SerialPort受信イベント
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' Runs on the port's event thread each time bytes arrive, appending them to CEdata as hex.
        ' It then repeatedly takes the text up to the first FD as one frame. With TxCmdNo at 0 it
        ' parses a reply in the format chosen by Sd0_Sm1; with TxCmdNo 1 to 8 it checks the frame
        ' against TxComp; then it drops the frame. Control updates go through Invoke, which the
        ' busy click handlers let run by pumping with DoEvents.
        Dim HxFstr1, HxFstr2, HxFstr3 As String
        Dim linStart, linAutoF, linCmdEnd, linRetnEnd, linCmpEnd, realLen As Integer
        Dim RetStr, RetTxtFreq, HxFstr4, RetTxtPosi As String
        Dim PosiVal As Integer
        RetStr = ""
        RetTxtFreq = ""
        realLen = 0
        linStart = 0
        linCmdEnd = 0
        linAutoF = 0
        linRetnEnd = 0
        ' HxFstr1 is extended below to the reply header and HxFstr3 to the radio header. HxFstr2
        ' stays FEFE and finds the start of any frame.
        HxFstr1 = "FEFE"
        HxFstr2 = "FEFE"
        linCmpEnd = 0
        HxFstr3 = "FEFE"
        PosiVal = 0
        ' Step tag shown in the error box to tell which part of the parse failed.
        HxFstr4 = ""
        RetTxtPosi = ""

        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        '----------------
        Invoke(New MethodInvoker(AddressOf AdrSet))

        ' AdrSet, invoked on the UI thread just above, has refreshed the address bytes, so these
        ' headers match what the handlers sent.
        If Sd0_Sm1 = 0 Then
            ' Expected reply: FE FE, My_Adr, Con_Adr, Con_Cmd, 03, three data bytes, then FD. Its
            ' FD therefore sits 18 hex characters after the header start.
            HxFstr1 += ByteToHex(My_Adr) + ByteToHex(Con_Adr) + ByteToHex(Con_Cmd) + "03"
            HxFstr3 = HxFstr3 + ByteToHex(My_Adr) + ByteToHex(Rdo_Adr)
            Try
                ' Reads whatever is buffered, up to 1000 bytes. Leftovers from earlier events are
                ' still at the front of CEdata.
                realLen = SerialPort1.Read(RxBuf, 0, 1000)
                For i As Integer = 0 To realLen - 1
                    CEdata += ByteToHex(RxBuf(i))
                Next
                linStart = 0
                HxFstr4 = "f1  "
                Do
                    ' The first FD marks the end of the oldest complete frame. When there is none,
                    ' the rest waits for more bytes.
                    linStart = CEdata.IndexOf("FD", 0)
                    If linStart = -1 Then
                        Exit Do
                    End If
                    If TxCmdNo = 0 Then
                        linCmdEnd = CEdata.IndexOf(HxFstr1, 0)
                        ' The header must belong to this same frame, so its position plus 18 must
                        ' equal this FD.
                        If linCmdEnd > -1 And (linCmdEnd + 18) = linStart Then
                            ' Data bytes are read as text, so Val turns each BCD byte into its
                            ' decimal value. Bytes 23, 05, 47 give the reading 5 × 100 + 23 = 523
                            ' and the sequence number 47.
                            retex = Val(CEdata.Substring(linCmdEnd + 16, 2))
                            PosiVal = Val(CEdata.Substring(linCmdEnd + 14, 2)) * 100
                            PosiVal = PosiVal + Val(CEdata.Substring(linCmdEnd + 12, 2))
                            ' Appended in arrival order; the sweep loop passes no index.
                            RetnVal(RMaxIdx) = PosiVal
                            RMaxIdx += 1
                            If CheckView.Checked = True Then
                                ' Display text is the reading's high byte, low byte, then
                                ' sequence, for example "052347 ".
                                RetStr += CEdata.Substring(linCmdEnd + 14, 2)
                                RetStr += CEdata.Substring(linCmdEnd + 12, 2)
                                RetStr += CEdata.Substring(linCmdEnd + 16, 2) + " "
                            End If
                        End If
                        HxFstr4 = "f2  "
                        If CheckAutoF.Checked = True Then
                            linAutoF = CEdata.IndexOf(HxFstr3, 0)
                            ' Radio frame: header FE FE, My_Adr, Rdo_Adr, with its FD 20
                            ' characters on, so ten bytes come before FD.
                            If linAutoF > -1 And (linAutoF + 20) = linStart Then
                                ' kHz from the data bytes read as text. Bytes 6, 7 and 8 reading
                                ' "50", "02", "14" give 14 × 1000 + 2 × 10 + 5 = 14025, using only
                                ' the first digit of byte 6.
                                FreqVFO = Val(CEdata.Substring(linAutoF + 16, 2)) * 1000
                                FreqVFO = FreqVFO + Val(CEdata.Substring(linAutoF + 14, 2)) * 10
                                FreqVFO = FreqVFO + Val(CEdata.Substring(linAutoF + 12, 1))
                                RetTxtFreq = FreqVFO.ToString()
                                ' Writes the frequency into CenterFreqBox, where the next sweep
                                ' reads it.
                                Invoke(New Delegate_RcvDataToCenterFreqBox(AddressOf RcvDataToCenterFreqBox), New Object() {RetTxtFreq})
                                OneTime = 0
                            End If
                        End If
                    End If
                    HxFstr4 = "f3  "
                    ' While a command is pending, the text from the first FEFE through this FD,
                    ' inclusive, is compared with TxComp. Equality means the sent frame has read
                    ' back.
                    If TxCmdNo >= 1 And TxCmdNo < 9 Then
                        linCmpEnd = CEdata.IndexOf(HxFstr2, 0)
                        If linCmpEnd > -1 And linCmpEnd < linStart Then
                            If TxComp = CEdata.Substring(linCmpEnd, linStart - linCmpEnd + 2) Then
                                TxCmdNo = 0
                            End If
                        End If
                    End If
                    HxFstr4 = "f4  "
                    ' Drops everything through this FD, so the next pass sees the next frame.
                    CEdata = CEdata.Remove(0, linStart + 2)
                Loop
                HxFstr4 = "f5  "
                If CheckView.Checked = True Then
                    ' The collected display text is appended once per event.
                    Invoke(New Delegate_RcvDataToTextBox(AddressOf RcvDataToTextBox), New Object() {RetStr})
                End If
            Catch ex As Exception
                ' The message carries the step tag and TxCmdNo. Unconsumed text stays in CEdata.
                MsgBox(HxFstr4 + CStr(TxCmdNo) + "SerialPort1_DataReceived:" + ex.Message)
            End Try
        ElseIf Sd0_Sm1 = 1 Then
            ' Expected frame from the Sm_Adr device: FE FE, My_Adr, Sm_Adr, Sm_Cmd, one unchecked
            ' byte and three data bytes. Its FD sits 18 characters after the header start.
            HxFstr1 += ByteToHex(My_Adr) + ByteToHex(Sm_Adr) + ByteToHex(Sm_Cmd)
            HxFstr3 = HxFstr3 + ByteToHex(My_Adr) + ByteToHex(Rdo_Adr)
            Try
                realLen = SerialPort1.Read(RxBuf, 0, 1000)
                For i As Integer = 0 To realLen - 1
                    CEdata += ByteToHex(RxBuf(i))
                Next
                linStart = 0
                HxFstr4 = "s1  "
                Do
                    linStart = CEdata.IndexOf("FD", 0)
                    If linStart = -1 Then
                        Exit Do
                    End If
                    If TxCmdNo = 0 Then
                        linCmdEnd = CEdata.IndexOf(HxFstr1, 0)
                        If linCmdEnd > -1 And (linCmdEnd + 18) = linStart Then
                            ' Position from three BCD bytes, highest last: "23", "05", "00" give 0
                            ' × 10000 + 5 × 100 + 23 = 523.
                            PosiVal = Val(CEdata.Substring(linCmdEnd + 16, 2)) * 10000
                            PosiVal = PosiVal + Val(CEdata.Substring(linCmdEnd + 14, 2)) * 100
                            PosiVal = PosiVal + Val(CEdata.Substring(linCmdEnd + 12, 2))
                            ' Stored for IniPut and shown in SmPosiBox, whose text the ±10 buttons
                            ' start from.
                            Sm_PosiVal = PosiVal
                            RetTxtPosi = PosiVal.ToString()
                            Invoke(New Delegate_RcvDataToSmPosiBox(AddressOf RcvDataToSmPosiBox), New Object() {RetTxtPosi})
                            ' White marks that a position arrived; the button handlers set yellow
                            ' while waiting.
                            Invoke(New Delegate_SetBackColor(AddressOf SetBackColor))
                            If CheckView.Checked = True Then
                                RetStr += CEdata.Substring(linCmdEnd + 16, 2)
                                RetStr += CEdata.Substring(linCmdEnd + 14, 2)
                                RetStr += CEdata.Substring(linCmdEnd + 12, 2) + " "
                            End If
                        End If
                    End If
                    HxFstr4 = "s3  "
                    ' Same read-back check as in the controller branch.
                    If TxCmdNo >= 1 And TxCmdNo < 9 Then
                        linCmpEnd = CEdata.IndexOf(HxFstr2, 0)
                        If linCmpEnd > -1 And linCmpEnd < linStart Then
                            If TxComp = CEdata.Substring(linCmpEnd, linStart - linCmpEnd + 2) Then
                                TxCmdNo = 0
                            End If
                        End If
                    End If
                    HxFstr4 = "s4  "
                    CEdata = CEdata.Remove(0, linStart + 2)
                Loop
                HxFstr4 = "s5  "
                If CheckView.Checked = True Then
                    Invoke(New Delegate_RcvDataToTextBox(AddressOf RcvDataToTextBox), New Object() {RetStr})
                End If
            Catch ex As Exception
                MsgBox(HxFstr4 + CStr(TxCmdNo) + "SerialPort1_DataReceived:" + ex.Message)
            End Try

        End If

    End Sub

    'RtnSerialData Cleary
    Private Sub RcvDataToTextBox(ByVal data As String)
        ' UI-thread targets of Invoke from DataReceived; each ignores Nothing.
        If Not IsNothing(data) Then
            RcvTextBox.AppendText(data)
        End If
    End Sub

    '  RtnSerialData Cleary
    Private Sub RcvDataToCenterFreqBox(ByVal Freqdata As String)
        If Not IsNothing(Freqdata) Then
            CenterFreqBox.Text = Freqdata
        End If
    End Sub

    '  RtnSerialData Cleary
    Private Sub RcvDataToSmPosiBox(ByVal RetTxtPosi As String)
        If Not IsNothing(RetTxtPosi) Then
            SmPosiBox.Text = RetTxtPosi
        End If
    End Sub
    Private Sub SetBackColor()
        SmPosiBox.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Pushes the fields loaded by IniGet into the controls, the reverse of AdrSet. Address bytes
    ''' appear as two uppercase hex digits.
    ''' </summary>
    Private Sub AdrPriSet()
        ContAdr.Text = ByteToHex(Con_Adr)
        ContCmd.Text = ByteToHex(Con_Cmd)
        RadioAdr.Text = ByteToHex(Rdo_Adr)
        MyAdr.Text = ByteToHex(My_Adr)
        CenterFreqBox.Text = FreqCenter.ToString()
        SmCmd.Text = ByteToHex(Sm_Cmd)
        SmAdr.Text = ByteToHex(Sm_Adr)
        SmPosiBox.Text = Sm_PosiVal.ToString()
        SmMoveBox.Text = Sm_MoveVal.ToString()
        If isAutoF = 1 Then
            CheckAutoF.CheckState = CheckState.Checked
        Else
            CheckAutoF.CheckState = CheckState.Unchecked
        End If
        If isView = 1 Then
            CheckView.CheckState = CheckState.Checked
        Else
            CheckView.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Parses each address box and writes the normalised form back, so "7a" shows as "7A". Text
    ''' with a non-hex character in its first two characters shows as "00". Called before every send
    ''' and, through Invoke, at the start of each receive.
    ''' </summary>
    Private Sub AdrSet()
        Con_Adr = Str2Byte(ContAdr.Text)
        ContAdr.Text = ByteToHex(Con_Adr)
        Con_Cmd = Str2Byte(ContCmd.Text)
        ContCmd.Text = ByteToHex(Con_Cmd)
        Rdo_Adr = Str2Byte(RadioAdr.Text)
        RadioAdr.Text = ByteToHex(Rdo_Adr)
        My_Adr = Str2Byte(MyAdr.Text)
        MyAdr.Text = ByteToHex(My_Adr)
        Sm_Cmd = Str2Byte(SmCmd.Text)
        SmCmd.Text = ByteToHex(Sm_Cmd)
        Sm_Adr = Str2Byte(SmAdr.Text)
        SmAdr.Text = ByteToHex(Sm_Adr)
    End Sub


    'Byte型を2桁の文字列(16進)化する
    Private Function ByteToHex(ByVal bin As Byte) As String
        ' The high nibble indexes the digit string, then the low nibble: 0x7A gives "7A". Output
        ' is always two uppercase characters, and frame matching relies on TxComp and CEdata both
        ' coming from here.
        Dim str As String = "0123456789ABCDEF"
        Return str.Substring(bin >> 4, 1) & str.Substring(bin And &HF, 1)
    End Function

    '整数(0～99)をBCDにする
    Private Function IntToBcd(ByVal int As Integer) As Byte
        ' Packs tens in the high nibble and units in the low, so 47 becomes 0x47. Input must be 0
        ' to 99.
        Dim cen As Byte = CByte(int)
        Return CByte((cen \ 10) << 4 Or (cen Mod 10))
    End Function

    'BcdByteを2桁の文字列(16進)化する
    Private Function IntToHex(ByVal int As Integer) As String
        ' Two-digit decimal text by way of BCD: 7 gives "07".
        Return ByteToHex(IntToBcd(int))
    End Function

    ''' <summary>
    ''' Turns up to two hex digits into a byte. Empty text becomes "00", and longer text keeps its
    ''' first two characters. Any non-hex character among those makes the value "00". Then "&amp;H"
    ''' parsing gives, for example, "e2" → 0xE2.
    ''' </summary>
    Private Function Str2Byte(ByVal StrTmp As String) As Byte
        Dim i As Integer
        Dim bCode As Byte
        If StrTmp.Length = 0 Then
            StrTmp = "00"
        ElseIf StrTmp.Length >= 3 Then
            StrTmp = StrTmp.Substring(0, 2)
        End If
        i = 0
        While i < StrTmp.Length
            If (StrTmp.Substring(i, 1) >= "0" And StrTmp.Substring(i, 1) <= "9") Or (StrTmp.Substring(i, 1) >= "A" And StrTmp.Substring(i, 1) <= "F") Or (StrTmp.Substring(i, 1) >= "a" And StrTmp.Substring(i, 1) <= "f") Then
                i += 1
            Else
                StrTmp = "00"
                Exit While
            End If
        End While
        bCode = CByte("&H" + StrTmp)
        Return bCode
    End Function


    ''' <summary>
    ''' One short yield: sleep 1 ms, then process pending messages. That is when Invoke calls from
    ''' DataReceived and clicks such as CheckBreak are handled.
    ''' </summary>
    Private Sub RecvJob0()
        Thread.Sleep(1)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Three 1 ms yields; this is the unit of the echo waits in the command handlers.
    ''' </summary>
    Private Sub RecvJob()
        For i As Integer = 0 To 2
            Thread.Sleep(1)
            Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Thirty-one 5 ms yields, at least 155 ms. Used as a pause before sends and around the sweep.
    ''' </summary>
    Private Sub RecvJob10()
        For i As Integer = 0 To 30
            Thread.Sleep(5)
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Even dotted 10 × 10 grid on a 501 × 401 bitmap set as PictureBox1's background, with the
    ''' border drawn over 0 to 499 and 0 to 399.
    ''' </summary>
    Private Sub ImgGrid()
        Dim bm As New Bitmap(501, 401)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim i, pwidth, pheight As Integer
        Dim pen1 As Pen = New Pen(Color.Black, 1.0F)

        i = 0
        pwidth = 500
        pheight = 400
        g.DrawRectangle(pen1, 0, 0, pwidth - 1, pheight - 1)
        ' Spacing is 50 px across and 40 px down. Each loop stops before the edge, giving 9 inner
        ' lines.
        i = pwidth / 10
        While i < pwidth
            pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            g.DrawLine(pen1, i, 0, i, pheight)
            i += pwidth / 10
        End While
        i = pheight / 10
        While i < pheight
            pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            g.DrawLine(pen1, 0, i, pwidth, i)
            i += pheight / 10
        End While
        pen1.Dispose()
        g.Dispose()
        PictureBox1.BackgroundImage = bm

    End Sub

    ''' <summary>
    ''' Same vertical lines as ImgGrid, but the horizontal lines sit at fixed rows rather than even
    ''' spacing. ImgPlot draws its curve over this background.
    ''' </summary>
    Private Sub ImgGridSwr()
        Dim bm As New Bitmap(501, 401)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim i, pwidth, pheight As Integer
        Dim pen1 As Pen = New Pen(Color.Black, 1.0F)

        i = 0
        pwidth = 500
        pheight = 400
        g.DrawRectangle(pen1, 0, 0, pwidth - 1, pheight - 1)
        i = pwidth / 10
        While i < pwidth
            pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            g.DrawLine(pen1, i, 0, i, pheight)
            i += pwidth / 10
        End While

        pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ' Row 0 is the top. ImgPlot maps a reading r to row 400 − (r − 600), so a line at row y
        ' lines up with reading 1000 − y; row 330 lines up with 670.
        i = 330
        g.DrawLine(pen1, 0, i, pwidth, i)
        i = 260
        g.DrawLine(pen1, 0, i, pwidth, i)
        i = 221
        g.DrawLine(pen1, 0, i, pwidth, i)
        i = 194
        g.DrawLine(pen1, 0, i, pwidth, i)
        i = 175
        g.DrawLine(pen1, 0, i, pwidth, i)
        i = 119
        g.DrawLine(pen1, 0, i, pwidth, i)
        i = 75
        g.DrawLine(pen1, 0, i, pwidth, i)
        i = 44
        g.DrawLine(pen1, 0, i, pwidth, i)

        pen1.Dispose()
        g.Dispose()
        PictureBox1.BackgroundImage = bm

    End Sub

    ''' <summary>
    ''' Joins readings i and i + 1 for i from 0 to XstepMax with a 3 px red line. The bitmap is
    ''' assigned to Image, so it covers the grid background rather than replacing it; a new Bitmap
    ''' starts fully transparent.
    ''' </summary>
    Private Sub ImgPlot()
        Dim bm As New Bitmap(500, 400)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim i As Integer
        Dim pen1 As Pen = New Pen(Color.Red, 3.0F)
        Dim x0, y0, x1, y1, divx, divy, xs0, ys0, xs1, ys1 As Integer

        i = 0
        x0 = 0
        y0 = 0
        divx = 0
        divy = 400
        xs0 = 0
        ys0 = 0
        xs1 = 0
        ys1 = 0
        divx = XstepMax
        For i = 0 To XstepMax
            x0 = i
            ' Vertical scale is 400 px over readings 600 to 1000. A reading of 600 sits on the
            ' bottom edge, 800 at row 200, and the 1000 stored for skipped steps on the top edge.
            y0 = RetnVal(i) - 600
            ' psizex / divx is a Double, so with 125 divisions each point is 4 px across, and with
            ' 50 it is 10 px.
            xs0 = psizex / divx * x0
            ys0 = psizey / divy * y0
            ys0 = psizey - ys0
            x1 = i + 1
            ' Needs entry XstepMax + 1, the extra point the sweep collects past FreqHigh.
            y1 = RetnVal(i + 1) - 600
            xs1 = psizex / divx * x1
            ys1 = psizey / divy * y1
            ys1 = psizey - ys1
            g.DrawLine(pen1, xs0, ys0, xs1, ys1)
        Next

        pen1.Dispose()
        g.Dispose()
        PictureBox1.Image = bm

    End Sub

    '櫂櫂櫂櫂  1.Front処理  櫂櫂櫂櫂
    '全波(プレース切り離し)指令
    Private Sub ButtonSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearch.Click
        ' Sends command byte F1 to Con_Adr up to three times, with a pause before each. It returns
        ' as soon as DataReceived clears TxCmdNo on reading the frame back; each attempt waits up
        ' to 201 RecvJob calls.
        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        Sd0_Sm1 = 0
        AdrSet()
        TxBuf = {&HFE, &HFE, Con_Adr, My_Adr, Con_Cmd, &HF1, &HFD}
        TxComp = ""
        For i As Integer = 0 To 6
            TxComp += ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 4
        Try
            For i As Integer = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 7)
                For cn As Integer = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Sub
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("ButtonSearch_Click:" + ex.Message)
        End Try
    End Sub

    'プレース向きON指令
    Private Sub ButtonPoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPoff.Click
        ' Same send-and-wait pattern as ButtonSearch_Click, with command byte F2.
        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        Sd0_Sm1 = 0
        AdrSet()
        TxBuf = {&HFE, &HFE, Con_Adr, My_Adr, Con_Cmd, &HF2, &HFD}
        TxComp = ""
        For i As Integer = 0 To 6
            TxComp += ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 5
        Try
            For i As Integer = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 7)
                For cn As Integer = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Sub
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("ButtonPoff_Click:" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs OpenJob on its own, without a sweep.
    ''' </summary>
    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        OpenJob(sender, e)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        CloseJob(sender, e)
    End Sub

    ''' <summary>
    ''' Sends command 02 to Con_Adr with up to three tries. When CheckAutoF is ticked, it then sends
    ''' the six-byte query FE FE Rdo_Adr My_Adr 03 FD, whose reply DataReceived turns into the
    ''' CenterFreqBox value. It also unticks CheckBreak so a box ticked during the last sweep does
    ''' not stop the next one.
    ''' </summary>
    Private Sub OpenJob(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i, j As Integer

        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        CheckBreak.Checked = False
        'EXTPON
        Sd0_Sm1 = 0
        AdrSet()
        TxBuf = {&HFE, &HFE, Con_Adr, My_Adr, Con_Cmd, &H2, &HFD}
        TxComp = ""
        For i = 0 To 6
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 2
        Try
            i = 0
            While i < 3
                SerialPort1.Write(TxBuf, 0, 7)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        ' Exit While leaves only this retry loop; the optional radio query still
                        ' follows.
                        Exit While
                    End If
                    RecvJob()
                Next
                RecvJob()
                i += 1
            End While
            If CheckAutoF.Checked = True Then
                TxBuf = {&HFE, &HFE, Rdo_Adr, My_Adr, &H3, &HFD}
                TxComp = ""
                For i = 0 To 5
                    TxComp = TxComp + ByteToHex(TxBuf(i))
                Next
                TxCmdNo = 3
                RecvJob()
                i = 0
                While i < 3
                    SerialPort1.Write(TxBuf, 0, 6)
                    For j = 0 To 200
                        If TxCmdNo = 0 Then
                            Exit While
                        End If
                        RecvJob()
                    Next
                    RecvJob()
                    i += 1
                End While
                OneTime = 1
            Else
                OneTime = 0
            End If
            RecvJob()
        Catch ex As Exception
            MsgBox(CStr(TxCmdNo) + "OpenJob:" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends command 01 to Con_Adr, the counterpart of OpenJob's 02, and returns on the first
    ''' read-back. SndButton_Click calls it after the sweep.
    ''' </summary>
    Private Sub CloseJob(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i, j As Integer

        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        Sd0_Sm1 = 0
        'EXTPOFF
        AdrSet()
        TxBuf = {&HFE, &HFE, Con_Adr, My_Adr, Con_Cmd, &H1, &HFD}
        TxComp = ""
        For i = 0 To 6
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 2
        Try
            For i = 0 To 2
                SerialPort1.Write(TxBuf, 0, 7)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Sub
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox(CStr(TxCmdNo) + "CloseJob:" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A left click shows the point index under the cursor with its stored frequency and reading.
    ''' Entries never written are Nothing and print as empty text.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim x, y, xi As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then
            x = e.X
            y = e.Y
            If x <= 0 Then
                xi = 0
            Else
                ' XstepMax is the last sweep's division count, 100 before any sweep. At 5 pixels
                ' per point, x = 237 selects index 47.
                xi = x \ (psizex / XstepMax)
            End If
            Label10.Text = "X=" & CStr(x) & "   Y=" & CStr(y) & "   xi =" & CStr(xi) & "   Freq=" & FreqVal(xi) & "KHz ,  Ret= " & RetnVal(xi) & ")"
        End If
    End Sub

    ''' <summary>
    ''' Reads every saved setting. A missing key yields the given default: 0 or empty for most, and
    ''' for the address bytes hex text that Str2Byte parses.
    ''' </summary>
    Private Sub IniGet()

        Dim RetSize As Integer
        ' One 256-character buffer reused for every string read; each call replaces its content.
        Dim sb As New System.Text.StringBuilder()
        sb.Capacity = 256

        '終了時のフォームの位置を復元します
        myLeft = GetPrivateProfileInt("Form1Point", "Xpos", 0, iniFileName)
        myTop = GetPrivateProfileInt("Form1Point", "Ypos", 0, iniFileName)
        '終了時のフォームの大きさを復元します
        myWidth = GetPrivateProfileInt("Form1Size", "Width", Me.Width, iniFileName)
        myHeight = GetPrivateProfileInt("Form1Size", "Height", Me.Height, iniFileName)
        ' On a first run the position reads 0 and the size keeps the designed one, since Mono
        ' does not hold the form to MinimumSize (590 × 788) when a size of 0 is set.
        Me.Left = myLeft
        Me.Top = myTop
        Me.Width = myWidth
        Me.Height = myHeight

        'comFileName
        RetSize = GetPrivateProfileString("ComPort", "PortName", "", sb, sb.Capacity, iniFileName)
        ' Empty when absent, which matches no port in Form1_Load.
        comName = sb.ToString()
        'comspeed
        comRate = GetPrivateProfileInt("ComPort", "Speed", 0, iniFileName)
        '周波数幅
        fWidthKHz = GetPrivateProfileInt("Analysis", "Width(KHz)", 0, iniFileName)
        'Div.Number
        DivNumber = GetPrivateProfileInt("Analysis", "Div.Number", 0, iniFileName)
        'Center
        FreqCenter = GetPrivateProfileInt("Analysis", "CenterFreq(KHz)", 0, iniFileName)
        'isAuto
        isAutoF = GetPrivateProfileInt("Analysis", "AutoFreqGet(1:checkd)", 0, iniFileName)
        'isview
        isView = GetPrivateProfileInt("Analysis", "LineSigView(1:checkd)", 0, iniFileName)
        '--- SM_PosiVal
        Sm_PosiVal = GetPrivateProfileInt("Analysis", "Sm_PosiVal", 0, iniFileName)
        '--- Sm_MoveVal
        Sm_MoveVal = GetPrivateProfileInt("Analysis", "Sm_MoveVal", 0, iniFileName)
        '--
        'Rig_Adr
        RetSize = GetPrivateProfileString("Ci-V_AdrCmd", "RadioAdr", "7A", sb, sb.Capacity, iniFileName)
        Rdo_Adr = Str2Byte(sb.ToString())
        'My_Adr
        RetSize = GetPrivateProfileString("Ci-V_AdrCmd", "My_Adr", "E2", sb, sb.Capacity, iniFileName)
        My_Adr = Str2Byte(sb.ToString())
        'ContAdr
        RetSize = GetPrivateProfileString("Ci-V_AdrCmd", "ContAdr", "E1", sb, sb.Capacity, iniFileName)
        Con_Adr = Str2Byte(sb.ToString())
        'ContCmd
        RetSize = GetPrivateProfileString("Ci-V_AdrCmd", "ContCmd", "AA", sb, sb.Capacity, iniFileName)
        Con_Cmd = Str2Byte(sb.ToString())
        'SmCmd
        RetSize = GetPrivateProfileString("Ci-V_AdrCmd", "SmCmd", "AB", sb, sb.Capacity, iniFileName)
        Sm_Cmd = Str2Byte(sb.ToString())
        'SmAdr
        RetSize = GetPrivateProfileString("Ci-V_AdrCmd", "SmAdr", "E3", sb, sb.Capacity, iniFileName)
        Sm_Adr = Str2Byte(sb.ToString())
        '
        'text
        RetSize = GetPrivateProfileString("Form1Text", "Text", "", sb, sb.Capacity, iniFileName)
        myTxt = sb.ToString()
    End Sub

    ''' <summary>
    ''' Writes the current state back. The baud rate, width and division lists are read through
    ''' SelectedItem, which Form1_Load always sets.
    ''' </summary>
    Private Sub IniPut()

        Dim Rst As Integer
        'フォームの位置と大きさを記録します
        Rst = WritePrivateProfileString("Form1Text", "Text", Me.Text, iniFileName)
        Rst = WritePrivateProfileString("Form1Point", "Xpos", Me.Location.X, iniFileName)
        Rst = WritePrivateProfileString("Form1Point", "Ypos", Me.Location.Y, iniFileName)
        Rst = WritePrivateProfileString("Form1Size", "Width", Me.Width, iniFileName)
        Rst = WritePrivateProfileString("Form1Size", "Height", Me.Height, iniFileName)
        'com,speed
        If cmbPortName.SelectedItem IsNot Nothing Then
            Rst = WritePrivateProfileString("ComPort", "PortName", cmbPortName.SelectedItem.ToString(), iniFileName)
        End If
        Dim bRate As BaudRateItem = CType(cmbBaudRate.SelectedItem, BaudRateItem)
        Rst = WritePrivateProfileString("ComPort", "Speed", bRate.BAUDRATE, iniFileName)
        '周波数幅
        Dim w As FreqWidthItem = CType(CmbFreqWidth.SelectedItem, FreqWidthItem)
        Rst = WritePrivateProfileString("Analysis", "Width(KHz)", w.FREQWIDTH, iniFileName)
        'DivNumber
        Dim v As ViewDivNumbItem = CType(CmbDivNumb.SelectedItem, ViewDivNumbItem)
        Rst = WritePrivateProfileString("Analysis", "Div.Number", v.VIEWDIVNUMB, iniFileName)
        'Center
        Rst = WritePrivateProfileString("Analysis", "CenterFreq(KHz)", FreqCenter, iniFileName)
        'isAuto
        If CheckAutoF.CheckState = CheckState.Checked Then
            isAutoF = 1
        Else
            isAutoF = 0
        End If
        'isview
        If CheckView.CheckState = CheckState.Checked Then
            isView = 1
        Else
            isView = 0
        End If
        Rst = WritePrivateProfileString("Analysis", "AutoFreqGet(1:checkd)", isAutoF, iniFileName)
        Rst = WritePrivateProfileString("Analysis", "LineSigView(1:checkd)", isView, iniFileName)
        '--- SM_PosiVal
        Rst = WritePrivateProfileString("Analysis", "Sm_PosiVal", Sm_PosiVal, iniFileName)
        '--- Sm_MoveVal
        Rst = WritePrivateProfileString("Analysis", "Sm_MoveVal", Sm_MoveVal, iniFileName)
        '--
        'Rig_Adr
        Rst = WritePrivateProfileString("Ci-V_AdrCmd", "RadioAdr", ByteToHex(Rdo_Adr), iniFileName)
        'My_Adr
        Rst = WritePrivateProfileString("Ci-V_AdrCmd", "My_Adr", ByteToHex(My_Adr), iniFileName)
        'ContAdr
        Rst = WritePrivateProfileString("Ci-V_AdrCmd", "ContAdr", ByteToHex(Con_Adr), iniFileName)
        'ContCmd
        Rst = WritePrivateProfileString("Ci-V_AdrCmd", "ContCmd", ByteToHex(Con_Cmd), iniFileName)
        'SmCmd
        Rst = WritePrivateProfileString("Ci-V_AdrCmd", "SmCmd", ByteToHex(Sm_Cmd), iniFileName)
        'SmAdr
        Rst = WritePrivateProfileString("Ci-V_AdrCmd", "SmAdr", ByteToHex(Sm_Adr), iniFileName)
    End Sub
    '
    '櫂櫂櫂櫂  2.プレース部処理  櫂櫂櫂櫂
    'プレース向きOFF指令
    Private Sub SmPoffBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmPoffBtn.Click
        Dim i, j As Integer
        ' Sends Sm_Cmd with sub-command 01 to Sm_Adr; Sd0_Sm1 = 1 makes DataReceived parse the
        ' device's position frames. SmPosiBox turns yellow while waiting and white when a position
        ' arrives. With the port closed it turns grey.
        If SerialPort1.IsOpen = False Then
            SmPosiBox.BackColor = Color.Gainsboro
            Exit Sub
        End If
        SmPosiBox.BackColor = Color.Yellow
        Sd0_Sm1 = 1
        AdrSet()
        TxBuf = {&HFE, &HFE, Sm_Adr, My_Adr, Sm_Cmd, &H1, &HFD}
        TxComp = ""
        For i = 0 To 6
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 1
        Try
            For i = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 7)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        ' Exit Try leaves the retries on read-back. TxCmdNo is then forced to 0
                        ' either way, so a position frame arriving later is still parsed.
                        Exit Try
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("SmPoffBtn_Click:" + ex.Message)
        End Try
        TxCmdNo = 0
    End Sub
    '
    '現在のプレース位置読出
    Private Sub SmNowPosiBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmNowPosiBtn.Click
        Dim i, j As Integer
        ' Requests the current position with sub-command 02; the reply reaches SmPosiBox and
        ' Sm_PosiVal through DataReceived. This handler returns by Exit Sub on read-back and does
        ' not reset TxCmdNo afterwards.
        If SerialPort1.IsOpen = False Then
            SmPosiBox.BackColor = Color.White
            Exit Sub
        End If
        SmPosiBox.BackColor = Color.Yellow
        Sd0_Sm1 = 1
        AdrSet()
        TxBuf = {&HFE, &HFE, Sm_Adr, My_Adr, Sm_Cmd, &H2, &HFD}
        TxComp = ""
        For i = 0 To 6
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 2
        Try
            For i = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 7)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Sub
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("SmNowPosiBtn_Click:" + ex.Message)
        End Try
    End Sub
    '
    'プレースホーム設定
    Private Sub SmHomeBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmHomeBtn.Click
        Dim i, j As Integer
        ' Sub-command 03, with the same send, wait and reset pattern as SmPoffBtn_Click.
        If SerialPort1.IsOpen = False Then
            SmPosiBox.BackColor = Color.White
            Exit Sub
        End If
        SmPosiBox.BackColor = Color.Yellow
        Sd0_Sm1 = 1
        AdrSet()
        TxBuf = {&HFE, &HFE, Sm_Adr, My_Adr, Sm_Cmd, &H3, &HFD}
        TxComp = ""
        For i = 0 To 6
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 4
        Try
            For i = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 7)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Try
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("SmHomeBtn_Click:" + ex.Message)
        End Try
        TxCmdNo = 0
    End Sub

    'プレース　上一目盛り（＋1）
    Private Sub Sm1upBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sm1upBtn.Click
        Dim i, j As Integer
        ' Sub-command 04, same pattern.
        If SerialPort1.IsOpen = False Then
            SmPosiBox.BackColor = Color.White
            Exit Sub
        End If
        SmPosiBox.BackColor = Color.Yellow
        Sd0_Sm1 = 1
        AdrSet()
        TxBuf = {&HFE, &HFE, Sm_Adr, My_Adr, Sm_Cmd, &H4, &HFD}
        TxComp = ""
        For i = 0 To 6
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 4
        Try
            For i = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 7)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Try
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("Sm1upBtn_Click:" + ex.Message)
        End Try
        TxCmdNo = 0
    End Sub
    '
    'プレース　下一目盛り（－1）
    Private Sub Sm1dwBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sm1dwBtn.Click
        Dim i, j As Integer
        ' Sub-command 05, same pattern.
        If SerialPort1.IsOpen = False Then
            SmPosiBox.BackColor = Color.White
            Exit Sub
        End If
        SmPosiBox.BackColor = Color.Yellow
        Sd0_Sm1 = 1
        AdrSet()
        TxBuf = {&HFE, &HFE, Sm_Adr, My_Adr, Sm_Cmd, &H5, &HFD}
        TxComp = ""
        For i = 0 To 6
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 5
        Try
            For i = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 7)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Try
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("Sm1dwBtn_Click:" + ex.Message)
        End Try
        TxCmdNo = 0
    End Sub
    '
    'プレース　指定位置へ移動
    Private Sub SmMoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmMoveBtn.Click
        ' Moves to the position typed in SmMoveBox using sub-command 06 and three BCD bytes.
        Dim i, j, k, l As Integer
        Dim ch As Char
        Dim CBuf As String
        If SerialPort1.IsOpen = False Then
            SmPosiBox.BackColor = Color.White
            Exit Sub
        End If
        SmPosiBox.BackColor = Color.Yellow
        Sd0_Sm1 = 1
        CBuf = ""
        ' Keeps digits only, so "1,234" from the formatted display reads as 1234. Empty or
        ' too-long text makes TryParse give 0.
        For Each ch In SmMoveBox.Text
            If ch >= "0" And ch <= "9" Then
                CBuf += ch
            End If
        Next
        Integer.TryParse(CBuf, Sm_MoveVal)
        If Sm_MoveVal < 0 Then
            Sm_MoveVal = 0
        End If
        ' Capped at Sm_UpLimit, so 700 becomes 576.
        If Sm_MoveVal > Sm_UpLimit Then
            Sm_MoveVal = Sm_UpLimit
        End If
        SmMoveBox.Text = Sm_MoveVal.ToString("#,0")
        ' Splits the target into BCD bytes for the ten-thousands, hundreds and units: 523 gives
        ' 0x00, 0x05, 0x23.
        l = Sm_MoveVal
        k = l \ 10000
        MoveVal(0) = IntToBcd(k)
        l = l - k * 10000
        k = l \ 100
        MoveVal(1) = IntToBcd(k)
        l = l - k * 100
        k = l
        MoveVal(2) = IntToBcd(k)

        '
        AdrSet()
        ' Bytes go lowest first, the same order DataReceived reads positions back. For 523 the
        ' frame is FE FE Sm_Adr My_Adr Sm_Cmd 06 23 05 00 FD.
        TxBuf = {&HFE, &HFE, Sm_Adr, My_Adr, Sm_Cmd, &H6, MoveVal(2), MoveVal(1), MoveVal(0), &HFD}
        TxComp = ""
        For i = 0 To 9
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 6
        Try
            For i = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 10)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Try
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("SmMoveBtn_Click:" + ex.Message)
        End Try
        TxCmdNo = 0
    End Sub
    'プレース　指定位置へ移動 + 10
    Private Sub Sm10upBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sm10upBtn.Click
        ' Moves 10 above the position shown in SmPosiBox, capped at Sm_UpLimit, so 570 becomes
        ' 576. The result goes to Sm_MoveValE, leaving SmMoveBox and the saved target untouched.
        ' Encoding and sending match SmMoveBtn_Click.
        Dim i, j, k, l As Integer
        Dim ch As Char
        Dim CBuf As String
        If SerialPort1.IsOpen = False Then
            SmPosiBox.BackColor = Color.White
            Exit Sub
        End If
        SmPosiBox.BackColor = Color.Yellow
        Sd0_Sm1 = 1
        CBuf = ""
        ' Starts from the last reported or loaded position, not from SmMoveBox.
        For Each ch In SmPosiBox.Text
            If ch >= "0" And ch <= "9" Then
                CBuf += ch
            End If
        Next
        Integer.TryParse(CBuf, Sm_MoveValE)
        Sm_MoveValE = Sm_MoveValE + 10
        If Sm_MoveValE < 0 Then
            Sm_MoveValE = 0
        End If
        If Sm_MoveValE > Sm_UpLimit Then
            Sm_MoveValE = Sm_UpLimit
        End If

        l = Sm_MoveValE
        k = l \ 10000
        MoveVal(0) = IntToBcd(k)
        l = l - k * 10000
        k = l \ 100
        MoveVal(1) = IntToBcd(k)
        l = l - k * 100
        k = l
        MoveVal(2) = IntToBcd(k)
        '
        AdrSet()
        TxBuf = {&HFE, &HFE, Sm_Adr, My_Adr, Sm_Cmd, &H6, MoveVal(2), MoveVal(1), MoveVal(0), &HFD}
        TxComp = ""
        For i = 0 To 9
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 6
        Try
            For i = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 10)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Try
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("Sm10upBtn_Click:" + ex.Message)
        End Try
        TxCmdNo = 0
    End Sub
    'プレース　指定位置へ移動 - 10
    Private Sub Sm10dwBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sm10dwBtn.Click
        ' Moves 10 below the shown position, with a floor of 0, so 5 becomes 0. Otherwise it works
        ' like Sm10upBtn_Click.
        Dim i, j, k, l As Integer
        Dim ch As Char
        Dim CBuf As String
        If SerialPort1.IsOpen = False Then
            SmPosiBox.BackColor = Color.White
            Exit Sub
        End If
        SmPosiBox.BackColor = Color.Yellow
        Sd0_Sm1 = 1
        CBuf = ""
        For Each ch In SmPosiBox.Text
            If ch >= "0" And ch <= "9" Then
                CBuf += ch
            End If
        Next
        Integer.TryParse(CBuf, Sm_MoveValE)
        Sm_MoveValE = Sm_MoveValE - 10
        If Sm_MoveValE < 0 Then
            Sm_MoveValE = 0
        End If
        If Sm_MoveValE > Sm_UpLimit Then
            Sm_MoveValE = Sm_UpLimit
        End If

        l = Sm_MoveValE
        k = l \ 10000
        MoveVal(0) = IntToBcd(k)
        l = l - k * 10000
        k = l \ 100
        MoveVal(1) = IntToBcd(k)
        l = l - k * 100
        k = l
        MoveVal(2) = IntToBcd(k)
        '
        AdrSet()
        TxBuf = {&HFE, &HFE, Sm_Adr, My_Adr, Sm_Cmd, &H6, MoveVal(2), MoveVal(1), MoveVal(0), &HFD}
        TxComp = ""
        For i = 0 To 9
            TxComp = TxComp + ByteToHex(TxBuf(i))
        Next
        TxCmdNo = 6
        Try
            For i = 0 To 2
                RecvJob10()
                SerialPort1.Write(TxBuf, 0, 10)
                For j = 0 To 200
                    If TxCmdNo = 0 Then
                        Exit Try
                    End If
                    RecvJob()
                Next
                RecvJob()
            Next
        Catch ex As Exception
            MsgBox("Sm10dwBtn_Click:" + ex.Message)
        End Try
        TxCmdNo = 0
    End Sub

    ''' <summary>
    ''' List item pairing display text with a baud rate. ToString returns the name, so the list
    ''' shows it while code reads BAUDRATE from SelectedItem.
    ''' </summary>
    Private Class BaudRateItem

        Private m_name As String
        Private m_value As Integer

        Public Sub New()
            m_name = ""
            m_value = 0
        End Sub

        Public Property NAME() As String
            Get
                Return m_name
            End Get
            Set(ByVal value As String)
                m_name = value
            End Set
        End Property

        Public Property BAUDRATE() As Integer
            Get
                Return m_value
            End Get
            Set(ByVal value As Integer)
                m_value = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_name
        End Function



    End Class

    ''' <summary>
    ''' Same pattern for the sweep half-width in kHz.
    ''' </summary>
    Private Class FreqWidthItem
        Private m_name As String
        Private m_value As Integer

        Public Sub New()
            m_name = ""
            m_value = 0
        End Sub

        Public Property NAME() As String
            Get
                Return m_name
            End Get
            Set(ByVal value As String)
                m_name = value
            End Set
        End Property

        Public Property FREQWIDTH() As Integer
            Get
                Return m_value
            End Get
            Set(ByVal value As Integer)
                m_value = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_name
        End Function


    End Class

    ''' <summary>
    ''' Same pattern for the sweep division count.
    ''' </summary>
    Private Class ViewDivNumbItem

        Private m_name As String
        Private m_value As Integer

        Public Sub New()
            m_name = ""
            m_value = 0
        End Sub

        Public Property NAME() As String
            Get
                Return m_name
            End Get
            Set(ByVal value As String)
                m_name = value
            End Set
        End Property

        Public Property VIEWDIVNUMB() As Integer
            Get
                Return m_value
            End Get
            Set(ByVal value As Integer)
                m_value = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_name
        End Function


    End Class

    ''' <summary>
    ''' Signatures used to Invoke the UI-thread helpers from DataReceived.
    ''' </summary>
    Private Delegate Sub Delegate_RcvDataToTextBox(ByVal data As String)
    Private Delegate Sub Delegate_RcvDataToCenterFreqBox(ByVal Freqdata As String)
    Private Delegate Sub Delegate_RcvDataToSmPosiBox(ByVal RetTxtPosi As String)
    Private Delegate Sub Delegate_SetBackColor()

End Class
