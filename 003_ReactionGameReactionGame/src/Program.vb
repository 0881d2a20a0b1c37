Imports Microsoft.SPOT
Imports Microsoft.SPOT.Presentation
Imports Microsoft.SPOT.Presentation.Controls
Imports Microsoft.SPOT.Presentation.Media
Imports Microsoft.SPOT.Touch

Imports Gadgeteer.Networking
Imports GHIElectronics.Gadgeteer
Imports GHIElectronics.Gadgeteer.FEZCerberus
Imports System.Math
Imports System.Threading
Imports Gadgeteer.Timer
Imports Gadgeteer

Partial Public Class Program

    ' Instantiate font to display
    Dim font As Font = Resources.GetFont(Resources.FontResources.NinaB)

    ' Instantiate game variables
    Dim score As Integer = 0

    ' Instantiate boolean to track if correct rectangle is selected
    Dim correct As Boolean = True

    ' Instantiate random number generator
    Dim random As New Random

    ' Instantiate variable for random number generation
    Dim randValue As Integer

    ' Instantiate game timer and joystick polling timer
    Private WithEvents timer As New Gadgeteer.Timer(1000)
    ''' <summary>
    ''' Polls the joystick every 300 ms within a beat. A miss restarts it, so the player can keep
    ''' trying until the main timer ticks.
    ''' </summary>
    Private WithEvents joyTimer As New Gadgeteer.Timer(300)

    ' Melody played when the game is lost
    Dim loseMelody As Gadgeteer.Modules.GHIElectronics.Tunes.Melody

    ' This method is run when the mainboard is powered up or reset.   
    Public Sub ProgramStarted()
        '
        ' Use Debug.Print to show messages in Visual Studio's "Output" window during debugging.
        '
        loseMelody = New Gadgeteer.Modules.GHIElectronics.Tunes.Melody()
        ' Three falling tones of 200 ms each, added in the order they play.
        loseMelody.Add(329, 200)
        loseMelody.Add(293, 200)
        loseMelody.Add(261, 200)


        Debug.Print("Program Started")

        font = Resources.GetFont(Resources.FontResources.NinaB)

        ' Display rectangles on screen
        resetDisplay()


    End Sub

    ' Reset display to original form
    Private Sub resetDisplay()

        ' Clear display
        Me.display.SimpleGraphics.Clear()


        ' Reset correct to be true so game can start
        correct = True


        ' Reset score
        score = 0


        ' Reset timer
        timer.Stop()
        timer = New Gadgeteer.Timer(1000)

        ' Display rectangles on screen
        Me.display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.Blue, 1, Gadgeteer.Color.Blue, 0, 50, 20, 60)
        Me.display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.Red, 1, Gadgeteer.Color.Red, 40, 0, 60, 20)
        Me.display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.Green, 1, Gadgeteer.Color.Green, 40, 140, 60, 20)
        Me.display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.Yellow, 1, Gadgeteer.Color.Yellow, 110, 50, 20, 60)

        ' Display start text
        display.SimpleGraphics.DisplayTextInRectangle("Press to start", 40, 50, 60, 40, Gadgeteer.Color.White, font)

    End Sub


    ' Fill correct reaction rectangle
    Private Sub showRectangle(number As Integer)

        ' The numbers 1–4 must match the rectangles drawn in resetDisplay and the directions
        ' checked in detectJoystickMovement. Change all three together.
        Select Case number
            Case 1
                Me.display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.Blue, 1, Gadgeteer.Color.Blue, 0, 50, 20, 60)
            Case 2
                Me.display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.Red, 1, Gadgeteer.Color.Red, 40, 0, 60, 20)
            Case 3
                Me.display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.Green, 1, Gadgeteer.Color.Green, 40, 140, 60, 20)
            Case 4
                Me.display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.Yellow, 1, Gadgeteer.Color.Yellow, 110, 50, 20, 60)
        End Select
    End Sub

    ' Detect joystick movement
    Private Function detectJoystickMovement(number As Integer) As Boolean
        ' GetPosition is read once for each axis, so x and y come from two separate samples.
        Dim x As Double = Me.joystick.GetPosition.X
        Dim y As Double = Me.joystick.GetPosition.Y

        Debug.Print("Case : " & number.ToString)
        Debug.Print("X : " & x.ToString)
        Debug.Print("Y : " & y.ToString)

        ' 1 is left (blue), 2 is up (red), 3 is down (green) and 4 is right (yellow). Each needs a
        ' tilt beyond 0.5 on that axis.
        Select Case number
            Case 1
                If x < -0.5 Then
                    Return True
                Else
                    Return False
                End If
            Case 2
                If y > 0.5 Then
                    Return True
                Else
                    Return False
                End If
            Case 3
                If y < -0.5 Then
                    Return True
                Else
                    Return False
                End If

            Case 4
                If x > 0.5 Then
                    Return True
                Else
                    Return False
                End If
            ' Any other value counts as a miss.
            Case Else
                Return False
        End Select

    End Function


    '********************************************************Event Handlers*****************************************************

    ' Run when Timer  completes one cycle
    Private Sub timer_Tick(timer As Gadgeteer.Timer) Handles timer.Tick

        Debug.Print("Timer tick...")

        ' Stop joyTimer
        joyTimer.Stop()

        ' Clear the screen
        Me.display.SimpleGraphics.Clear()

        ' Check for game over condition
        If correct = False Then

            Debug.Print("Timed out")

            ' Print game over message to screen
            Dim msg As String = "GAME OVER!"
            Me.display.SimpleGraphics.DisplayText(msg, font, Gadgeteer.Color.White, 40, 40)

            ' Print total score on next line
            msg = "Score " & score.ToString
            Me.display.SimpleGraphics.DisplayText(msg, font, Gadgeteer.Color.White, 40, 60)

            ' Stop timer
            timer.Stop()

            ' Play sound to indicate game over
            tunes.Play(loseMelody)

            ' Round passed since correct = True
        Else

            ' Print current score on screen
            Me.display.SimpleGraphics.DisplayText("Score " & score.ToString, font, Gadgeteer.Color.White, 40, 60)

            ' Generate random value for rectangles
            randValue = (random.Next(4)) + 1

            ' Show the proper rectangle
            showRectangle(randValue)


            ' Only set correct to false if game has begun
            correct = False


            ' Start joyTimer
            joyTimer.Start()


        End If
    End Sub

    ' Run every time joyTimer completes one cycle
    Private Sub joyTimer_Tick(timer As Gadgeteer.Timer) Handles joyTimer.Tick

        ' Stop timer
        joyTimer.Stop()

        ' Check for joystick movement
        correct = detectJoystickMovement(randValue)

        ' On a hit, joyTimer stays stopped, so correct stays True until the next beat starts a new
        ' round.
        If correct Then

            score = score + 1


            ' One short tone of 100 ms for each hit.
            Dim correctReaction As New Gadgeteer.Modules.GHIElectronics.Tunes.Melody()
            correctReaction.Add(293, 100)
            tunes.Play(correctReaction)


            speedUpGame()
        Else
            ' On a miss, correct stays False. If no hit comes before the next tick, the game ends.
            joyTimer.Start()
        End If

    End Sub


    '********************************************************Utility Methods***************************************************


    Private Sub speedUpGame()
        Debug.Print("Checking speedup score " & score.ToString)

        ' Stopping and restarting gives a full beat after every hit. When the timer is replaced,
        ' stopping first keeps the old instance from ticking. Assigning a new timer to a
        ' WithEvents field moves the Handles binding to it.
        timer.Stop()


        ' The beat shortens only at exactly 10, 20, 30, 40 and 50 points. For example, 10 points
        ' gives 900 ms. Above 50 points it stays at 700 ms.
        Select Case score
            Case 10
                timer = New Gadgeteer.Timer(900)
            Case 20
                timer = New Gadgeteer.Timer(850)
            Case 30
                timer = New Gadgeteer.Timer(800)
            Case 40
                timer = New Gadgeteer.Timer(750)
            Case 50
                timer = New Gadgeteer.Timer(700)
        End Select

        timer.Start()
    End Sub

    Private Sub joystick_JoystickPressed(sender As Gadgeteer.Modules.GHIElectronics.Joystick, state As Gadgeteer.Modules.GHIElectronics.Joystick.JoystickState) Handles joystick.JoystickPressed

        ' Pressing the joystick only starts a stopped timer. Presses during play are ignored.
        If Not timer.IsRunning Then
            timer.Start()
            Debug.Print("Game started")
        End If


    End Sub

    Private Sub button_ButtonPressed(sender As Gadgeteer.Modules.GHIElectronics.Button, state As Gadgeteer.Modules.GHIElectronics.Button.ButtonState) Handles button.ButtonPressed

        resetDisplay()

        ' Both timers are stopped after resetDisplay, so the game waits for a joystick press and
        ' no pending poll can score.
        timer.Stop()

        joyTimer.Stop()

    End Sub


End Class
