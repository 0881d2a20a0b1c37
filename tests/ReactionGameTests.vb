''' <summary>
''' Plays the reaction game through the button on socket 4, the joystick on the same socket and the
''' reset button on 7. Each beat prints a timer tick, clears the display, shows the score and fills
''' one of the four edge rectangles. Beat reads that colour, and Toward gives the joystick line
''' pointing at it. Hit answers beat 0, then waits for the tone and the score-1 beat.
''' </summary>
Public Class ReactionGameTests
    Private Const Project As String = "003_ReactionGameReactionGame/src/ReactionGameReactionGame"
    Private Const Tick As String = "Timer tick..."

    Private Shared ReadOnly StartScreen As String() = {
        "Display_N18[6] Clear",
        "Display_N18[6] DisplayRectangle Blue 1 Blue 0 50 20 60",
        "Display_N18[6] DisplayRectangle Red 1 Red 40 0 60 20",
        "Display_N18[6] DisplayRectangle Green 1 Green 40 140 60 20",
        "Display_N18[6] DisplayRectangle Yellow 1 Yellow 110 50 20 60",
        "Display_N18[6] DisplayTextInRectangle ""Press to start"" 40 50 60 40 White NinaB"}

    ' The joystick line that reaches the rectangle filled on a beat.
    Private Shared ReadOnly Toward As New Dictionary(Of String, String) From {
        {"Blue", "joystick 4 -1 0"}, {"Red", "joystick 4 0 1"}, {"Green", "joystick 4 0 -1"}, {"Yellow", "joystick 4 1 0"}}

    ' Waits for the beat that shows the score and returns the colour of the rectangle it fills.
    Private Shared Function Beat(game As Device, score As Integer) As String
        Dim shown As Integer = game.WaitFor("DisplayText ""Score " & score & """ NinaB White 40 60")
        ' The line after the score fills a rectangle, so for "Display_N18[6] DisplayRectangle Blue
        ' …" the third space-separated word is "Blue".
        Return game.Line(shown + 1).Split(" "c)(2)
    End Function

    Private Shared Sub Hit(game As Device)
        ' Blue sits at the left edge and Yellow at the right, Red at the top and Green at the
        ' bottom, so up is a positive Y.
        game.Send(Toward(Beat(game, 0)))
        game.WaitFor("Tunes[3] Play 293/100")
        Beat(game, 1)
    End Sub

    <Fact>
    Public Sub ShowsTheStartScreenThenTheJoystickStartsABeat()
        Using game As New Device(Project)
            game.WaitFor(StartScreen.Last())
            game.Send("press 4")
            Beat(game, 0)
            Dim output As List(Of String) = game.Finish()
            ' Skip(1) passes over "Program Started".
            Assert.Equal(StartScreen, output.Skip(1).Take(6))
            Dim beatStart As Integer = output.IndexOf(Tick)
            ' A beat begins with the game-start message, the tick, a Clear and the score.
            Assert.Equal({"Game started", Tick, "Display_N18[6] Clear", "Display_N18[6] DisplayText ""Score 0"" NinaB White 40 60"},
                         output.Skip(beatStart - 1).Take(4))
            ' After the Clear and the score, the filled rectangle must be one of the four from the
            ' start screen.
            Assert.Contains(output(beatStart + 3), StartScreen.Skip(1).Take(4))
        End Using
    End Sub

    <Fact>
    Public Sub AHitScoresWithATone()
        Using game As New Device(Project)
            game.Send("press 4")
            Hit(game)
            Assert.DoesNotContain("GAME OVER!", String.Join(vbLf, game.Finish()))
        End Using
    End Sub

    <Fact>
    Public Sub ABeatWithoutAHitEndsTheGameAndAPressDuringItChangesNothing()
        Using game As New Device(Project)
            game.Send("press 4")
            Beat(game, 0)
            game.Send("press 4")
            ' On a timeout the program shows GAME OVER, the score and a falling three-note tune.
            Dim over As Integer = game.WaitFor("Timed out")
            Assert.Equal({"Display_N18[6] DisplayText ""GAME OVER!"" NinaB White 40 40",
                          "Display_N18[6] DisplayText ""Score 0"" NinaB White 40 60",
                          "Tunes[3] Play 329/200 293/200 261/200"}, {game.Line(over + 1), game.Line(over + 2), game.Line(over + 3)})
            Threading.Thread.Sleep(1500)
            Dim output As List(Of String) = game.Finish()
            ' Only the beat and the timeout tick appear, so the timer stops at game over.
            Assert.Equal(2, output.FindAll(Function(line) line = Tick).Count)
            ' A press during a beat must not start a second game.
            Assert.Single(output, "Game started")
        End Using
    End Sub

    <Fact>
    Public Sub ResetShowsTheStartScreenStopsTheGameAndANewOneStartsAtZero()
        Using game As New Device(Project)
            game.Send("press 4")
            Hit(game)
            game.Send("press 7")
            ' The second start screen is the one that reset on socket 7 redraws.
            Dim reset As Integer = game.WaitFor(StartScreen.Last(), 2)
            Threading.Thread.Sleep(1500)
            Dim afterReset As List(Of String) = game.Output.Skip(reset + 1).ToList()
            ' After the reset, neither ticks nor lines starting with "Case" may come, so the game
            ' has stopped.
            Assert.DoesNotContain(Tick, afterReset)
            Assert.DoesNotContain(afterReset, Function(line) line.StartsWith("Case"))
            game.Send("press 4")
            ' The second "Score 0" comes after the reset, so the new game starts from zero.
            Assert.True(game.WaitFor("DisplayText ""Score 0"" NinaB White 40 60", 2) > reset)
        End Using
    End Sub
End Class
