Imports System.IO

''' <summary>J1 and J2: the window restores and saves its settings in ANTcont.ini.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' These are the nine boxes read by both start tests, in the order of their expected arrays.
    ''' StartRestoresSavedSettings appends three more boxes after them.
    ''' </summary>
    Private Shared ReadOnly Boxes As String() = {"cmbBaudRate", "CmbFreqWidth", "CmbDivNumb",
        "RadioAdr", "MyAdr", "ContAdr", "ContCmd", "SmCmd", "SmAdr"}

    Private Shared Function Texts(form As Form, names As String()) As String()
        ' Member returns Object, so Text is read late-bound and converted with CStr.
        Return names.Select(Function(n) CStr(Member(form, n).Text)).ToArray()
    End Function

    <Fact>
    Public Sub StartRestoresSavedSettings()
        ' Each key feeds one box. Some values come back with units added: Speed=19200 reads
        ' 19200bps and Width(KHz)=250 reads ±250KHz. Addresses, commands and the Sm values come
        ' back as written.
        Dim form = Open("[ComPort]" & vbCrLf & "Speed=19200" & vbCrLf &
                        "[Analysis]" & vbCrLf & "Width(KHz)=250" & vbCrLf & "Div.Number=50" & vbCrLf &
                        "CenterFreq(KHz)=7030" & vbCrLf & "AutoFreqGet(1:checkd)=1" & vbCrLf &
                        "LineSigView(1:checkd)=1" & vbCrLf & "Sm_PosiVal=218" & vbCrLf & "Sm_MoveVal=300" & vbCrLf &
                        "[Ci-V_AdrCmd]" & vbCrLf & "RadioAdr=94" & vbCrLf & "My_Adr=E0" & vbCrLf &
                        "ContAdr=D1" & vbCrLf & "ContCmd=BA" & vbCrLf & "SmCmd=BB" & vbCrLf & "SmAdr=D3" & vbCrLf)
        ' Open shows the form outside Connected, so Finally disposes it even when an assertion
        ' fails.
        Try
            Assert.Equal({"19200bps", "±250KHz", "50", "94", "E0", "D1", "BA", "BB", "D3", "7030", "218", "300"},
                         Texts(form, Boxes.Concat({"CenterFreqBox", "SmPosiBox", "SmMoveBox"}).ToArray()))
            Assert.True(Member(form, "CheckAutoF").Checked)
            Assert.True(Member(form, "CheckView").Checked)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StartWithoutIniFallsBackToDefaults()
        Dim form = Open(Nothing)
        Try
            Assert.Equal({"9600bps", "±1000KHz", "100", "7A", "E2", "E1", "AA", "AB", "E3"}, Texts(form, Boxes))
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EndSavesChangedSettings()
        Dim form = Open(Nothing)
        ' Indexes 3, 1 and 0 of the three lists stand for 115200 bps, ±250 kHz and 50 divisions,
        ' as the ini assertions below show.
        Member(form, "cmbBaudRate").SelectedIndex = 3
        Member(form, "CmbFreqWidth").SelectedIndex = 1
        Member(form, "CmbDivNumb").SelectedIndex = 0
        Member(form, "CheckAutoF").Checked = True
        Click(form, "ExitButton")
        Dim ini = File.ReadAllText(IniPath)
        Assert.Contains("Speed=115200", ini)
        Assert.Contains("Width(KHz)=250", ini)
        Assert.Contains("Div.Number=50", ini)
        Assert.Contains("AutoFreqGet(1:checkd)=1", ini)
        ' ContAdr was never changed, so its default E1 is saved too.
        Assert.Contains("ContAdr=E1", ini)
    End Sub

End Class
