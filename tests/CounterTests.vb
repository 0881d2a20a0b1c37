''' <summary>
''' Starts and pauses the counter with the button on socket 7 and checks its timing and output. Each
''' tick draws the next number in yellow on the display and shows it in binary on the LED strip on
''' socket 4, LED 0 printed first.
''' </summary>
Public Class CounterTests
    Private Const Project As String = "006_GadgeteerApp1/src/GadgeteerApp1"

    Private Shared Function Shows(number As Integer) As String
        Return "Display_N18[6] DisplayText """ & number & """ NinaB Yellow 50 50"
    End Function

    <Fact>
    Public Sub CountsEachSecondOnTheDisplayAndInBinaryOnTheStrip()
        Using counter As New Device(Project)
            counter.Send("press 7")
            ' Waiting for 3 first means the line for 1 is already there, so the second WaitFor
            ' returns at once. Two ticks apart, 1 and 3 should come about 2 s apart, which the 1.5
            ' to 3 s range allows for.
            Dim third As Integer = counter.WaitFor(Shows(3))
            Assert.InRange((counter.TimeOf(third) - counter.TimeOf(counter.WaitFor(Shows(1)))).TotalSeconds, 1.5, 3)
            Dim output As List(Of String) = counter.Finish()
            ' Index 0 is "Program Started", so the 0 drawn at start is at index 1. In the check
            ' below, index +7 is the last of the seven LED lines after a number, the strip once
            ' all are set: 1 lights LED 0 alone.
            Assert.Equal(Shows(0), output(1))
            ' Each tick draws the number, then sets LEDs 6 down to 0.
            Assert.Equal({"LED_Strip[4] 1000000", "LED_Strip[4] 0100000", "LED_Strip[4] 1100000"},
                         {1, 2, 3}.Select(Function(number) output(output.IndexOf(Shows(number)) + 7)))
        End Using
    End Sub

    <Fact>
    Public Sub PausesAndResumesWhereItStopped()
        Using counter As New Device(Project)
            counter.Send("press 7")
            counter.WaitFor(Shows(2))
            counter.Send("press 7")
            ' 1.5 s is longer than one tick, so a counter still running after the second press
            ' would have drawn 3.
            Threading.Thread.Sleep(1500)
            Assert.DoesNotContain(Shows(3), counter.Output)
            counter.Send("press 7")
            ' The fourth number drawn, after 0, 1 and 2.
            Assert.Equal(Shows(3), counter.Line(counter.WaitFor("NinaB Yellow 50 50", 4)))
        End Using
    End Sub
End Class
