''' <summary>J3, J6, J7: the serial link to the bus stand-in, and the address boxes.</summary>
Public Class LinkTests

    <Fact>
    Public Sub ConnectOpensAndDisconnectClosesThePort()
        ' Connected has already clicked ConnectButton once, so the port starts open: the next
        ' click closes it and the one after reopens it. The rate is 9600 because Connected's ini
        ' names only the port and leaves the speed at its default.
        Connected(
            Sub(form)
                Dim port = Member(form, "SerialPort1")
                Assert.Equal("/dev/ttyUSB0", Member(form, "cmbPortName").Text)
                Assert.True(port.IsOpen)
                Assert.Equal(9600, port.BaudRate)
                Assert.Equal(("Disconnect", Color.Yellow), (Member(form, "ConnectButton").Text, Member(form, "ConnectButton").BackColor))
                Click(form, "ConnectButton")
                Assert.False(port.IsOpen)
                Assert.Equal(("Connect", Color.Aqua), (Member(form, "ConnectButton").Text, Member(form, "ConnectButton").BackColor))
                Click(form, "ConnectButton")
                Assert.True(port.IsOpen)
            End Sub)
    End Sub

    ''' <summary>J6 (EXT.Open, EXT.Close) and J7 (Search, P.off): each frame goes out once.</summary>
    <Theory>
    <InlineData("OpenButton", "02", "CloseButton", "01")>
    <InlineData("ButtonSearch", "F1", "ButtonPoff", "F2")>
    Public Sub ControllerCommandsAreSentOnceEach(first As String, firstSub As String, second As String, secondSub As String)
        Connected(
            Sub(form)
                ' Each expected frame reads FE FE, the controller address E1, the own address E2,
                ' command AA, the sub-command and FD. An array of exactly one frame shows that a
                ' click sends it once.
                Assert.Equal({"FEFEE1E2AA" & firstSub & "FD"}, Sent(Sub() Click(form, first)))
                Assert.Equal({"FEFEE1E2AA" & secondSub & "FD"}, Sent(Sub() Click(form, second)))
            End Sub)
    End Sub

    <Fact>
    Public Sub NonHexAddressIsSentAsZero()
        Connected(
            Sub(form)
                ' G1 is not hex, so the frame carries 00 as the controller address and the box is
                ' rewritten to 00.
                Member(form, "ContAdr").Text = "G1"
                Assert.Equal({"FEFE00E2AA02FD"}, Sent(Sub() Click(form, "OpenButton")))
                Assert.Equal("00", Member(form, "ContAdr").Text)
            End Sub)
    End Sub

End Class
