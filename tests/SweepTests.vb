Imports System.Reflection

''' <summary>J4, J5, J8: the SWR sweep against the bus stand-in (resonance at 14100 kHz).</summary>
Public Class SweepTests

    ''' <summary>The reading requests among the frames: FE FE E1 E2 AA 03 ...</summary>
    Private Shared Function Requests(frames As String()) As String()
        ' This keeps only reading requests, sub-command 03 from E2 to controller E1. It drops the
        ' EXT open and close frames and the radio query.
        Return frames.Where(Function(f) f.StartsWith("FEFEE1E2AA03")).ToArray()
    End Function

    ''' <summary>
    ''' This builds the request as hex text of BCD pairs, lowest first: 14075 kHz gives 50 07 14,
    ''' followed by the sequence as two decimal digits. Only values under 100 fit, hence the
    ''' callers' i Mod 100.
    ''' </summary>
    Private Shared Function Request(kHz As Integer, seq As Integer) As String
        Return "FEFEE1E2AA03" & ((kHz Mod 10) * 10).ToString("00") & ((kHz Mod 1000) \ 10).ToString("00") &
               (kHz \ 1000).ToString("00") & seq.ToString("00") & "FD"
    End Function

    Private Shared Function Sweep(form As Form, centre As String) As String()
        Member(form, "CenterFreqBox").Text = centre
        Return Sent(Sub() Click(form, "SndButton"))
    End Function

    ''' <summary>Runs the step once, the given milliseconds from now, while a sweep pumps messages.</summary>
    Private Shared Function After(milliseconds As Integer, [step] As Action) As Timer
        ' A Forms timer ticks on the window's thread and only while messages are pumped, so the
        ' step runs inside a sweep's own message pumping. Stopping first keeps it to one run, and
        ' the caller disposes the timer in case it never ticked.
        Dim timer As New Timer With {.Interval = milliseconds}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   [step]()
                               End Sub
        timer.Start()
        Return timer
    End Function

    <Fact>
    Public Sub StartSweepsAndPlotsTheReadings()
        Connected(
            Sub(form)
                Member(form, "CheckView").Checked = True
                ' With the defaults, ±1000 kHz over 100 divisions, steps are 20 kHz from 13100,
                ' and the 102 points end at 15120. The sequence wraps to 00 and 01 for the last
                ' two points, and EXT open (02) and EXT close (01) frame the sweep.
                Dim frames = Sweep(form, "14100")
                Assert.Equal(Enumerable.Range(0, 102).Select(Function(i) Request(13100 + 20 * i, i Mod 100)), Requests(frames))
                Assert.Equal("FEFEE1E2AA02FD", frames.First())
                Assert.Equal("FEFEE1E2AA01FD", frames.Last())
                Assert.Equal((102, 102), (Member(form, "FMaxIdx"), Member(form, "RMaxIdx")))
                Dim freqs = Member(form, "FreqVal"), readings = Member(form, "RetnVal")
                Assert.Equal(Enumerable.Range(0, 102).Select(Function(i) 13100 + 20 * i), Enumerable.Range(0, 102).Select(Function(i) CInt(freqs(i))))
                ' The stand-in's dip: 670 at 14100 kHz (index 50) and higher everywhere else.
                Dim values = Enumerable.Range(0, 102).Select(Function(i) CInt(readings(i))).ToList()
                Assert.Equal((670, 50), (values.Min(), values.IndexOf(670)))
                Assert.Equal(101, values.Where(Function(v) v > 670 And v <= 1000).Count())
                Assert.Equal({"13,100KHz", "14,100KHz", "15,100KHz", "(200KHz/Div)", "14,100"},
                             {"LabelLowF", "LabelCenterF", "LabelHighF", "LabelDiv", "CenterFreqBox"}.Select(Function(n) Member(form, n).Text))
                ' The receive box holds the reading 0670 with sequence 50 from the reply at index
                ' 50.
                Assert.Contains("067050 ", Member(form, "RcvTextBox").Text)
                Assert.NotNull(Member(form, "PictureBox1").Image)
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoFTakesTheRadioFrequencyAsCentre()
        Connected(
            Sub(form)
                Member(form, "CheckAutoF").Checked = True
                Dim frames = Sweep(form, "7000")
                Assert.Equal({"FEFEE1E2AA02FD", "FEFE7AE203FD", Request(13075, 0)}, frames.Take(3))
                Assert.Equal("14,075", Member(form, "CenterFreqBox").Text)
            End Sub)
    End Sub

    <Theory>
    <InlineData(True, 3, 1, 47, "14040")>
    <InlineData(True, 1, 0, 23, "14080")>
    <InlineData(False, 1, 0, 47, "")>
    Public Sub LeftClickOnTheGraphShowsThePoint(swept As Boolean, width As Integer, divisions As Integer, xi As Integer, kHz As String)
        Connected(
            Sub(form)
                ' Width 3 with divisions 1 gives ±1000 kHz in 20 kHz steps; x = 237 lands on index
                ' 47, and 13100 + 47 × 20 = 14040. Width 1 with divisions 0 gives ±250 kHz in 10
                ' kHz steps; index 23 gives 13850 + 230 = 14080. Without a sweep the frequency
                ' stays empty.
                Member(form, "CmbFreqWidth").SelectedIndex = width
                Member(form, "CmbDivNumb").SelectedIndex = divisions
                If swept Then
                    Sweep(form, "14100")
                End If
                GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(Member(form, "PictureBox1"), {New MouseEventArgs(MouseButtons.Left, 1, 237, 100, 0)})
                Assert.Equal("X=237   Y=100   xi =" & xi & "   Freq=" & kHz & "KHz ,  Ret= " & Member(form, "RetnVal")(xi) & ")", Member(form, "Label10").Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub HalfKiloHertzStepsSweepToTheHighEnd()
        Connected(
            Sub(form)
                ' ±125 kHz over 500 divisions steps 0.5 kHz. The timer breaks a sweep that never advances.
                Member(form, "CmbFreqWidth").SelectedIndex = 0
                Member(form, "CmbDivNumb").SelectedIndex = 4
                Dim timer = After(30000, Sub() Member(form, "CheckBreak").Checked = True)
                ' The pairs start at characters 12, 14 and 16, after FEFEE1E2AA03. Integer
                ' division of the first pair by 10 drops the 100 Hz digit, so half kilohertz read
                ' as whole.
                Dim kHz = Requests(Sweep(form, "14100")).Select(Function(f) CInt(f.Substring(16, 2)) * 1000 + CInt(f.Substring(14, 2)) * 10 + CInt(f.Substring(12, 2)) \ 10).ToList()
                timer.Dispose()
                Assert.Equal(502, kHz.Count)
                ' 502 points from 13975 in 0.5 kHz steps end at 13975 + 501 × 0.5 = 14225.5.
                ' Truncation makes neighbouring requests equal, so the order check allows repeats
                ' but no step back.
                Assert.Equal((13975, 14225.5), (kHz.First(), CDbl(Member(form, "FreqVal")(501))))
                Assert.InRange(kHz.Last(), 14225, 14226)
                Assert.Equal(kHz.OrderBy(Function(k) k), kHz)
            End Sub)
    End Sub

    <Fact>
    Public Sub StepsOutsideTheBandAreNotSentAndReadTop()
        Connected(
            Sub(form)
                ' Centre 2000 puts the low end at 1000 with 20 kHz steps. The skipped indexes are
                ' stored as 1000, the top reading, so requests start at sequence 35 and 102 − 35 =
                ' 67 go out, while RMaxIdx still counts all 102.
                Dim frames = Sweep(form, "2000")
                ' 1000 to 1680 kHz lie below 1700: 35 of the 102 steps.
                Assert.Equal(Request(1700, 35), Requests(frames).First())
                Assert.Equal(67, Requests(frames).Length)
                Assert.Equal((1000, 1000, 1000), (CInt(Member(form, "FreqVal")(0)), Member(form, "RetnVal")(0), Member(form, "RetnVal")(34)))
                Assert.Equal(102, Member(form, "RMaxIdx"))
            End Sub)
    End Sub

    <Fact>
    Public Sub CentreKeepsDigitsAndFallsBackOutsideTheBand()
        Connected(
            Sub(form)
                Member(form, "CmbDivNumb").SelectedIndex = 0
                Member(form, "CmbFreqWidth").SelectedIndex = 0
                ' Width and divisions index 0 make the first request the centre − 125. Non-digits
                ' are dropped, so 14,1x00 reads 14100, while 99999, 0 and an empty box fall back
                ' to 14000.
                Assert.Equal(Request(14100 - 125, 0), Requests(Sweep(form, "14,1x00")).First())
                Assert.Equal("14,100", Member(form, "CenterFreqBox").Text)
                Assert.Equal(Request(14000 - 125, 0), Requests(Sweep(form, "99999")).First())
                Assert.Equal("14,000", Member(form, "CenterFreqBox").Text)
                Assert.Equal(Request(14000 - 125, 0), Requests(Sweep(form, "0")).First())
                Assert.Equal(Request(14000 - 125, 0), Requests(Sweep(form, "")).First())
            End Sub)
    End Sub

    ''' <summary>
    ''' An address typed during a sweep is rewritten on the window's thread, as a debugger's
    ''' cross-thread check demands, so no reading is lost and the address is kept.
    ''' </summary>
    <Fact>
    Public Sub AddressTypedDuringASweepIsKept()
        ' The flag is shared by all forms, so Finally restores it. The timer types lower-case e1
        ' 50 ms into the sweep, and the box ends as E1.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Connected(
                Sub(form)
                    Dim timer = After(50, Sub() Member(form, "ContAdr").Text = "e1")
                    Assert.Equal(102, Requests(Sweep(form, "14100")).Length)
                    Assert.Equal(("E1", 102), (Member(form, "ContAdr").Text, Member(form, "RMaxIdx")))
                    timer.Dispose()
                End Sub)
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
    End Sub

    <Fact>
    Public Sub BreakEndsTheSweepAndTheNextStartRunsInFull()
        Connected(
            Sub(form)
                ' Break is checked 50 ms in, so that sweep stops after 1 to 101 requests. The form
                ' clears the box, and the next sweep sends all 102.
                Dim timer = After(50, Sub() Member(form, "CheckBreak").Checked = True)
                Assert.InRange(Requests(Sweep(form, "14100")).Length, 1, 101)
                Assert.Equal(102, Requests(Sweep(form, "14100")).Length)
                Assert.False(Member(form, "CheckBreak").Checked)
                timer.Dispose()
            End Sub)
    End Sub

End Class
