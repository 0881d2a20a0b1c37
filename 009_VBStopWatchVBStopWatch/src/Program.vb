' Runs a seconds stopwatch on a Gadgeteer mainboard and shows the count on an N18 display. Main
' builds the mainboard, the modules and the start screen, then hands control to the event loop. A
' one-second timer advances the shared seconds field and redraws it. The left button starts or
' stops that timer, and the right button stops it and sets the count back to zero.
Imports Microsoft.SPOT
Imports Gadgeteer
Imports Gadgeteer.Modules.GHIElectronics

Public Class Program
    Inherits Gadgeteer.Program

    Private WithEvents usbClientSP As Gadgeteer.Modules.GHIElectronics.UsbClientSP
    Private WithEvents button As Gadgeteer.Modules.GHIElectronics.Button
    Private WithEvents button2 As Gadgeteer.Modules.GHIElectronics.Button
    Private WithEvents display_N18 As Gadgeteer.Modules.GHIElectronics.Display_N18

    Dim timerOn As Boolean = False
    Dim counter As Integer = 0
    Dim seconds As Integer = 0
    Dim font As Font = Resources.GetFont(Resources.FontResources.small)
    Dim font2 As Font = Resources.GetFont(Resources.FontResources.NinaB)

    ''' <summary>
    ''' Exposes the base mainboard typed as a FEZCerberus, casting on read and storing through the
    ''' base property on write.
    ''' </summary>
    Protected Shared Shadows Property Mainboard() As GHIElectronics.Gadgeteer.FEZCerberus
        Get
            Return CType(Gadgeteer.Program.Mainboard, GHIElectronics.Gadgeteer.FEZCerberus)
        End Get
        Set(ByVal value As GHIElectronics.Gadgeteer.FEZCerberus)
            Gadgeteer.Program.Mainboard = value
        End Set
    End Property

    Public Shared Sub Main()
        ' The mainboard is set before any module is built, and the modules exist before
        ' ProgramStarted draws on the display.
        Mainboard = New GHIElectronics.Gadgeteer.FEZCerberus()
        Dim p As New Program()
        p.InitializeModules()
        p.ProgramStarted()
        p.Run()
    End Sub

    Private Sub InitializeModules()
        ' Each module constructor takes the mainboard socket number it is plugged into.
        usbClientSP = New Gadgeteer.Modules.GHIElectronics.UsbClientSP(8)
        button = New Gadgeteer.Modules.GHIElectronics.Button(7)
        button2 = New Gadgeteer.Modules.GHIElectronics.Button(5)
        display_N18 = New Gadgeteer.Modules.GHIElectronics.Display_N18(6)
    End Sub

    'This method is run when the mainboard is powered up or reset.
    Public Sub ProgramStarted()
        Debug.Print("Program Started")
        'This is the starting picture
        display_N18.SimpleGraphics.DisplayRectangle(Color.Cyan, 1, Color.Black, 40, 40, 40, 40)
        display_N18.SimpleGraphics.DisplayText("Stop Watch", font2, Color.Cyan, 20, 20)
        display_N18.SimpleGraphics.DisplayText("00", font2, Color.White, 50, 50)
        display_N18.SimpleGraphics.DisplayText("LEFT button to Stop/Start", font, Color.Cyan, 0, 90)
        display_N18.SimpleGraphics.DisplayText("RIGHT button to Reset", font, Color.Cyan, 0, 105)
    End Sub

    Dim WithEvents timer As New Timer(1000)
    ''' <summary>
    ''' The count wraps after 60: when seconds is 60, this tick sets it to 0 and then to 1, so the
    ''' screen shows 1 through 60 and then 1 again.
    ''' </summary>
    Private Sub timer_Tick(ByVal timer As Gadgeteer.Timer) Handles timer.Tick
        If seconds >= 60 Then
            seconds = 0
        End If
        seconds = seconds + 1
        ' Painting the black rectangle over the digit area erases the old number before the new
        ' text is drawn.
        display_N18.SimpleGraphics.DisplayRectangle(Color.Cyan, 1, Color.Black, 40, 40, 40, 40)
        display_N18.SimpleGraphics.DisplayText(seconds.ToString, font2, Color.White, 50, 50)

    End Sub

    Private Sub button_ButtonPressed(ByVal sender As Button, ByVal buttonState As Button.ButtonState) Handles button.ButtonPressed
        ' A press while running pauses without clearing seconds, so the next press resumes from
        ' the shown count.
        If timer.IsRunning = True Then
            timer.Stop()
            Exit Sub
        End If
        timer.Start()

    End Sub

    Private Sub button2_ButtonPressed(ByVal sender As Button, ByVal buttonState As Button.ButtonState) Handles button2.ButtonPressed
        If timer.IsRunning = True Then
            timer.Stop()
        End If
        ' The reset happens whether or not the timer was running, and the count stays at 0 until
        ' the left button starts the timer again.
        seconds = 0
        display_N18.SimpleGraphics.DisplayRectangle(Color.Cyan, 1, Color.Black, 40, 40, 40, 40)
        display_N18.SimpleGraphics.DisplayText(seconds.ToString, font2, Color.White, 50, 50)

    End Sub
End Class
