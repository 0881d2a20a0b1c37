''' <summary>
''' Tests drive the stopwatch program through a Device, sending button presses as text and comparing
''' every display command it emits. The first test pins the six startup lines, so the other tests
''' skip them and check only what follows. Each redraw of the count shows up as the Cover rectangle
''' followed by the number.
''' </summary>
Public Class StopwatchTests
    Private Const Project As String = "009_VBStopWatchVBStopWatch/src/VBStopWatchVBStopWatch"
    Private Const Cover As String = "Display_N18[6] DisplayRectangle Cyan 1 Black 40 40 40 40"

    Private Shared Function Shows(seconds As Integer) As String
        ' The number is not padded, so Shows(0) is "0" while the startup screen draws "00".
        Return "Display_N18[6] DisplayText """ & seconds & """ NinaB White 50 50"
    End Function

    <Fact>
    Public Sub StartsWithTheTitleZerosAndHelp()
        Using stopwatch As New Device(Project)
            Assert.Equal({"Program Started", Cover,
                          "Display_N18[6] DisplayText ""Stop Watch"" NinaB Cyan 20 20",
                          "Display_N18[6] DisplayText ""00"" NinaB White 50 50",
                          "Display_N18[6] DisplayText ""LEFT button to Stop/Start"" small Cyan 0 90",
                          "Display_N18[6] DisplayText ""RIGHT button to Reset"" small Cyan 0 105"}, stopwatch.Finish())
        End Using
    End Sub

    <Fact>
    Public Sub CountsSecondsAndTheSecondPressPauses()
        Using stopwatch As New Device(Project)
            ' The first "press 7" starts counting; the second one, after second 2, pauses it.
            stopwatch.Send("press 7")
            stopwatch.WaitFor(Shows(2))
            stopwatch.Send("press 7")
            ' If the pause failed, a third second would be drawn during this wait and the
            ' assertion would fail.
            Threading.Thread.Sleep(1500)
            ' Skip(6) drops "Program Started" and the five startup draws.
            Assert.Equal({Cover, Shows(1), Cover, Shows(2)}, stopwatch.Finish().Skip(6))
        End Using
    End Sub

    <Fact>
    Public Sub ResetWhileRunningStopsAndDrawsZero()
        Using stopwatch As New Device(Project)
            stopwatch.Send("press 7")
            stopwatch.WaitFor(Shows(1))
            ' "press 5" resets the count while it is still running.
            stopwatch.Send("press 5")
            stopwatch.WaitFor(Shows(0))
            Threading.Thread.Sleep(1500)
            Assert.Equal({Cover, Shows(1), Cover, Shows(0)}, stopwatch.Finish().Skip(6))
        End Using
    End Sub
End Class
