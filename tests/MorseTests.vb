''' <summary>
''' Puts a word in word.txt on the card and checks the Morse program. It prints each letter, then
''' plays one melody on the speaker on socket 4. A dot is 300 ms and a dash 900 ms of a 300 Hz tone,
''' each followed by 300 ms of silence (frequency 0). Every character ends with a 900 ms pause.
''' </summary>
Public Class MorseTests
    Private Const Project As String = "012_GadgeteerApp1GadgeteerApp1/src/GadgeteerApp1GadgeteerApp1"

    <Fact>
    Public Sub PlaysTheWordOnTheCardInMorse()
        Using morse As New Device(Project, word:="SOS")
            Const Dots As String = " 300/300 0/300 300/300 0/300 300/300 0/300 0/900"
            Const Dashes As String = " 300/900 0/300 300/900 0/300 300/900 0/300 0/900"
            Assert.Equal({"Program Started", "S", "O", "S", "Speaker[4] Play" & Dots & Dashes & Dots}, morse.Finish())
        End Using
    End Sub

    <Fact>
    Public Sub OtherCharactersGiveOnlyThePause()
        Using morse As New Device(Project, word:="s1 ")
            ' Lowercase s, a digit and a space each add only the 900 ms pause, so three characters
            ' give three pauses.
            Assert.Equal("Speaker[4] Play 0/900 0/900 0/900", morse.Finish().Last())
        End Using
    End Sub

    <Fact>
    Public Sub WithoutACardItSaysSoAndPlaysAnEmptyMelody()
        Using morse As New Device(Project)
            ' With no card the melody has no notes, so the play line is the bare word.
            Assert.Equal({"Program Started", "There is a problem with your SD Card",
                          "Make sure it is inserted correctly into the SD Card module", "Speaker[4] Play"}, morse.Finish())
        End Using
    End Sub
End Class
