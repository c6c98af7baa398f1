''' <summary>J9, J10, J11: the Sm unit through the bus stand-in (E3, command AB).</summary>
Public Class SmTests

    <Fact>
    Public Sub PosiGetShowsThePositionInWhite()
        Connected(
            Sub(form)
                Bus.Position = 123
                Assert.Equal({"FEFEE3E2AB02FD"}, Sent(Sub() Click(form, "SmNowPosiBtn")))
                Assert.Equal(("123", Color.White), (Member(form, "SmPosiBox").Text, Member(form, "SmPosiBox").BackColor))
            End Sub)
    End Sub

    <Fact>
    Public Sub MoveGoAndTenStepsMoveTheUnit()
        Connected(
            Sub(form)
                Member(form, "SmMoveBox").Text = "218"
                ' Sub-command 06 carries the target 218 as 18 02 00. The ten-step buttons also
                ' send an absolute target: 228 from the shown 218, then 218 again, so the unit
                ' ends where it started.
                Assert.Equal({"FEFEE3E2AB06180200FD"}, Sent(Sub() Click(form, "SmMoveBtn")))
                Assert.Equal((218, "218"), (Bus.Position, Member(form, "SmPosiBox").Text))
                Assert.Equal({"FEFEE3E2AB06280200FD"}, Sent(Sub() Click(form, "Sm10upBtn")))
                Assert.Equal({"FEFEE3E2AB06180200FD"}, Sent(Sub() Click(form, "Sm10dwBtn")))
                Assert.Equal((218, "218"), (Bus.Position, Member(form, "SmPosiBox").Text))
            End Sub)
    End Sub

    <Fact>
    Public Sub StepHomeAndPowerOffReachTheUnitThenSweepsParseAgain()
        Connected(
            Sub(form)
                Bus.Position = 40
                Assert.Equal({"FEFEE3E2AB04FD"}, Sent(Sub() Click(form, "Sm1upBtn")))
                Assert.Equal("41", Member(form, "SmPosiBox").Text)
                Assert.Equal({"FEFEE3E2AB05FD"}, Sent(Sub() Click(form, "Sm1dwBtn")))
                Assert.Equal("40", Member(form, "SmPosiBox").Text)
                Assert.Equal({"FEFEE3E2AB03FD"}, Sent(Sub() Click(form, "SmHomeBtn")))
                Assert.Equal((0, "0"), (Bus.Position, Member(form, "SmPosiBox").Text))
                Bus.Position = 7
                Assert.Equal({"FEFEE3E2AB01FD"}, Sent(Sub() Click(form, "SmPoffBtn")))
                Assert.Equal("7", Member(form, "SmPosiBox").Text)
                ' A full sweep afterwards still stores all 102 readings, so the Sm replies leave
                ' the form's handling of controller replies working.
                Member(form, "CenterFreqBox").Text = "14100"
                Click(form, "SndButton")
                Assert.Equal(102, Member(form, "RMaxIdx"))
            End Sub)
    End Sub

    <Fact>
    Public Sub MovesAreClampedToZeroTo576()
        Connected(
            Sub(form)
                ' 999 goes out as 576 (76 05 00) and the box is rewritten. Ten up from 570 is cut
                ' to 576, and ten down from 5 is cut to 0. An empty box counts as 0, so ten up
                ' from it sends 10, and Go with an empty move box sends 0.
                Member(form, "SmMoveBox").Text = "999"
                Assert.Equal({"FEFEE3E2AB06760500FD"}, Sent(Sub() Click(form, "SmMoveBtn")))
                Assert.Equal("576", Member(form, "SmMoveBox").Text)
                Member(form, "SmPosiBox").Text = "570"
                Assert.Equal({"FEFEE3E2AB06760500FD"}, Sent(Sub() Click(form, "Sm10upBtn")))
                Member(form, "SmPosiBox").Text = "5"
                Assert.Equal({"FEFEE3E2AB06000000FD"}, Sent(Sub() Click(form, "Sm10dwBtn")))
                Assert.Equal((0, "0"), (Bus.Position, Member(form, "SmPosiBox").Text))
                Member(form, "SmPosiBox").Text = ""
                Assert.Equal({"FEFEE3E2AB06100000FD"}, Sent(Sub() Click(form, "Sm10upBtn")))
                Member(form, "SmMoveBox").Text = ""
                Assert.Equal({"FEFEE3E2AB06000000FD"}, Sent(Sub() Click(form, "SmMoveBtn")))
                Assert.Equal("0", Member(form, "SmMoveBox").Text)
            End Sub)
    End Sub

End Class
