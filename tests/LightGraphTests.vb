''' <summary>
''' Feeds the graph program nine light readings and checks the chart it then draws. Each reading
''' becomes a white bar 14 pixels wide, placed left to right and standing on the bottom of the
''' 160-pixel display. Its score is printed at the top-left corner of the bar.
''' </summary>
Public Class LightGraphTests
    <Fact>
    Public Sub ChartsNineReadingsOnTheTenthTickThenDrawsNothingMore()
        ' Percentages, their scores out of 15 (halves to even) and the bar heights 160/15 x score.
        Dim percentages As Integer() = {100, 0, 50, 20, 40, 60, 80, 10, 30}
        ' For 30%, 15 × 0.3 = 4.5 rounds to the even 4, and 160/15 × 4 = 42.7 gives a bar 43 high.
        Dim scores As Integer() = {15, 0, 8, 3, 6, 9, 12, 2, 4}
        Dim heights As Integer() = {160, 0, 85, 32, 64, 96, 128, 21, 43}
        Using graph As New Device("011_DrawingGraphDrawingGraph/src/DrawingGraphDrawingGraph")
            For reading As Integer = 0 To 8
                graph.Send("light 2 " & percentages(reading))
                ' Waiting for each numbered reading makes sure the sensor has taken one value
                ' before the next is sent.
                graph.WaitFor("Reading light sensor value number : " & reading + 1)
            Next
            ' This is the last bar's label: score 4 at x 112 = 14 × 8 and y 117 = 160 − 43.
            Dim chart As Integer = graph.WaitFor("DisplayText ""4"" NinaB Red 112 117")
            ' Sleeping 2.5 s and then requiring the label to be the final line shows that nothing
            ' more is drawn.
            Threading.Thread.Sleep(2500)
            Dim output As List(Of String) = graph.Finish()
            Assert.Equal(chart + 1, output.Count)
            Dim expected As IEnumerable(Of String) = Enumerable.Range(0, 9).SelectMany(
                Function(bar) {$"Display_N18[6] DisplayRectangle White 1 White {14 * bar} {160 - heights(bar)} 14 {heights(bar)}",
                               $"Display_N18[6] DisplayText ""{scores(bar)}"" NinaB Red {14 * bar} {160 - heights(bar)}"})
            ' The 18 chart lines, two per bar, end at chart, so they start at chart − 17.
            Assert.Equal(expected, output.Skip(chart - 17))
        End Using
    End Sub
End Class
