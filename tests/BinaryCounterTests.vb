Public Class BinaryCounterTests
    Private Const Project As String = "005_GadgeteerApp1/src/GadgeteerApp1"

    ' The LED7R as each press leaves it: its seventh line after the one lit at start.
    Private Shared Function AfterPresses(presses As Integer) As List(Of String)
        Using counter As New Device(Project)
            counter.Send(Enumerable.Repeat("press 14", presses).ToArray())
            Dim output As List(Of String) = counter.Finish()
            ' Each press prints the count, going back to 0 after 255.
            Assert.Equal(Enumerable.Range(1, presses).Select(Function(press) (press Mod 256).ToString()),
                         output.Where(Function(line) Integer.TryParse(line, Nothing)))
            Dim lights As List(Of String) = output.Where(Function(line) line.StartsWith("LED7R[13] ")).ToList()
            Assert.Equal("LED7R[13] 0000001", lights(0))
            Return Enumerable.Range(1, presses).Select(Function(press) lights(press * 7).Substring(10)).ToList()
        End Using
    End Function

    <Fact>
    Public Sub ShowsTheCountInBinaryOnLights7To1()
        Assert.Equal({"1000000", "0100000", "1100000", "0010000", "1010000"}, AfterPresses(5))
    End Sub

    <Fact>
    Public Sub GoesBackToZeroAfter255()
        Dim shown As List(Of String) = AfterPresses(256)
        ' From 128 on the seven lights show the count less 128: 192 lights 7 alone, as 64 does.
        Assert.Equal({"0000001", "1111111", "0000001", "0000000"}, {shown(63), shown(126), shown(191), shown(255)})
    End Sub
End Class
