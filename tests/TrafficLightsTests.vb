Public Class TrafficLightsTests
    Friend Const Project As String = "004_TrafficLightsTrafficLights/src/TrafficLightsTrafficLights"
    ' Every phase begins by clearing the left strip, and no phase leaves it dark.
    Friend Const PhaseStart As String = "LED_Strip[3] 0000000"

    ' The left and right strips as phases 1 to 8 leave them.
    Private Shared ReadOnly Phases As String() = {
        "0000011 0000011", "0011111 0000011", "1100000 0000011", "0011100 0000011",
        "0000011 0000011", "0000011 0011111", "0000011 1100000", "0000011 0011100"}

    <Fact>
    Public Sub RunsTheEightPhasesRoundAndRound()
        Using lights As New Device(Project)
            Dim first As Integer = lights.WaitFor(PhaseStart)
            Dim ninth As Integer = lights.WaitFor(PhaseStart, 9)
            Assert.InRange((lights.TimeOf(ninth) - lights.TimeOf(first)).TotalSeconds, 22, 27)
            Dim shown As New List(Of String)
            Dim left As String = Nothing
            Dim right As String = Nothing
            For Each line As String In lights.Finish().Where(Function(output) output.StartsWith("LED_Strip"))
                If line = PhaseStart AndAlso left IsNot Nothing Then shown.Add(left & " " & right)
                If line.StartsWith("LED_Strip[3] ") Then left = line.Substring(13) Else right = line.Substring(13)
            Next
            shown.Add(left & " " & right)
            Assert.Equal(Phases.Append(Phases(0)), shown)
        End Using
    End Sub
End Class

Public Class PedestrianCrossingTests
    <Fact>
    Public Sub HoldsTheNextAllRedPhaseOnceThenGoesOn()
        Using lights As New Device(TrafficLightsTests.Project)
            lights.WaitFor(TrafficLightsTests.PhaseStart, 2)
            lights.Send("press 7")
            Dim allRed As Integer = lights.WaitFor(TrafficLightsTests.PhaseStart, 5)
            Dim sixth As Integer = lights.WaitFor(TrafficLightsTests.PhaseStart, 6)
            ' 2 s for the pedestrians, then the usual 3 s, and phase 6 follows phase 5.
            Assert.InRange((lights.TimeOf(sixth) - lights.TimeOf(allRed)).TotalSeconds, 4.5, 7)
            Assert.Equal("LED_Strip[4] 0011111", lights.Line(sixth + 6))
            ' The request was used up: the next all-red phase passes without a stop.
            Dim nextAllRed As Integer = lights.WaitFor(TrafficLightsTests.PhaseStart, 9)
            Dim second As Integer = lights.WaitFor(TrafficLightsTests.PhaseStart, 10)
            Assert.InRange((lights.TimeOf(second) - lights.TimeOf(nextAllRed)).TotalSeconds, 2, 4.4)
        End Using
    End Sub
End Class
