''' <summary>
''' Drives the clicker program through the buttons on sockets 3 and 4 and checks every display line
''' it prints. A press on 3 clears the screen and draws the next count. A press on 4 clears the
''' screen and draws 0, and counting goes on from there.
''' </summary>
Public Class ClickerTests
    Private Const Project As String = "001_ClickerClicker/src/ClickerClicker"

    <Fact>
    Public Sub ShowsZeroThenCountsEachPress()
        Using clicker As New Device(Project)
            clicker.Send("press 3", "press 3")
            Assert.Equal({"Program Started",
                          "Display_N18[6] DisplayText ""0"" NinaB Red 50 50",
                          "Display_N18[6] Clear",
                          "Display_N18[6] DisplayText ""1"" NinaB Red 50 50",
                          "Display_N18[6] Clear",
                          "Display_N18[6] DisplayText ""2"" NinaB Red 50 50"}, clicker.Finish())
        End Using
    End Sub

    <Fact>
    Public Sub ResetDrawsZeroAndCountsFromThere()
        Using clicker As New Device(Project)
            clicker.Send("press 3", "press 4", "press 3")
            ' Skip(4) drops "Program Started", the first 0, and the Clear and 1 of the first
            ' press. What is left is the reset on socket 4 redrawing 0 and the third press drawing
            ' 1.
            Assert.Equal({"Display_N18[6] Clear",
                          "Display_N18[6] DisplayText ""0"" NinaB Red 50 50",
                          "Display_N18[6] Clear",
                          "Display_N18[6] DisplayText ""1"" NinaB Red 50 50"}, clicker.Finish().Skip(4))
        End Using
    End Sub
End Class
