Imports System.Threading
Imports Microsoft.SPOT
Imports Microsoft.SPOT.Presentation
Imports Microsoft.SPOT.Presentation.Controls
Imports Microsoft.SPOT.Presentation.Media
Imports Microsoft.SPOT.Touch
Imports Gadgeteer
Imports Gadgeteer.Networking
Imports GT = Gadgeteer
Imports GTM = Gadgeteer.Modules
Imports GHIElectronics.Gadgeteer
Imports GadgeteerApp1.GadgeteerApp1

Namespace GadgeteerApp1
    Partial Public Class Program

        Dim whole As Integer
        Dim number As Integer
        Dim remainder As Integer
        Dim displayFont As Font = Resources.GetFont(Resources.FontResources.NinaB)

        Private WithEvents timer As New GT.Timer(1000)
        'Timer works like this: Every 1000 (specified earlier) milliseconds,
        'the system will check the condition and continue.

        Private Sub button_ButtonPressed1(ByVal sender As GTM.GHIElectronics.Button, ByVal state As GTM.GHIElectronics.Button.ButtonState) Handles button.ButtonPressed
            ' The timer only runs once the button is pressed, so counting waits for the first
            ' press. Stopping does not reset number, so the next press resumes the count.
            If timer.IsRunning Then
                timer.Stop()
            Else
                timer.Start()
            End If

        End Sub

        Private Sub timer_Tick(timer As GT.Timer) Handles timer.Tick

            number = number + 1
            Debug.Print(number.ToString)


            led_Strip.TurnAllLedsOff()
            ' The old text is cleared before drawing, so a shorter number does not leave digits
            ' behind at the same spot.
            display.SimpleGraphics.ClearNoRedraw()

            display.SimpleGraphics.DisplayText(number.ToString, displayFont, GT.Color.Yellow, 50, 50)


            ' number is 0 until the first tick, so the first value shown is 1. Each step takes the
            ' next lower power of two and lights that LED only when the quotient is exactly 1. For
            ' example, 77 = 64 + 8 + 4 + 1 lights LEDs 6, 3, 2 and 0. From 128 on, the first
            ' quotient is 2 or more, so LED 6 stays dark and LEDs 0 to 5 show number Mod 64.
            whole = number \ 64
            remainder = number Mod 64
            If whole = 1 Then led_Strip(6) = True Else led_Strip(6) = False 'Set Pin 7 based on the value of remainder
            whole = remainder \ 32 'Integer division is great for cases like this.
            remainder = remainder Mod 32 'When the division is lower than one, the result is zero. So when the result is divided by 1, the result is the same.
            If whole = 1 Then led_Strip(5) = True Else led_Strip(5) = False 'Set Pin 6 based on the value of remainder
            whole = remainder \ 16
            remainder = remainder Mod 16
            If whole = 1 Then led_Strip(4) = True Else led_Strip(4) = False 'Set Pin 5 based on the value of remainder
            whole = remainder \ 8
            remainder = remainder Mod 8
            If whole = 1 Then led_Strip(3) = True Else led_Strip(3) = False 'Set Pin 4 based on the value of remainder
            whole = remainder \ 4
            remainder = remainder Mod 4
            If whole = 1 Then led_Strip(2) = True Else led_Strip(2) = False 'Set Pin 3 based on the value of remainder
            whole = remainder \ 2
            remainder = remainder Mod 2
            If whole = 1 Then led_Strip(1) = True Else led_Strip(1) = False 'Set Pin 2 based on the value of remainder
            whole = remainder \ 1
            remainder = remainder Mod 1
            If whole = 1 Then led_Strip(0) = True Else led_Strip(0) = False 'Set Pin 1 based on the value of remainder

        End Sub

        ' This method is run when the mainboard is powered up or reset.   
        Public Sub ProgramStarted()
            Debug.Print("Program Started")
            ' Shows 0 in the same font and place that each tick draws over.
            display.SimpleGraphics.DisplayText(0.ToString, displayFont, GT.Color.Yellow, 50, 50)

        End Sub
    End Class
End Namespace
