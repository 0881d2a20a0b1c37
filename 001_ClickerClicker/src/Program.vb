' A click counter for a Gadgeteer FEZ Cerberus board. Main installs the mainboard, creates the
' modules, draws the starting count and then hands control to the event loop. One button raises a
' shared count and the other resets it to zero. Both handlers clear the display and redraw the
' number in red at (50, 50).
Imports GTM = Gadgeteer.Modules

Public Class Program
    Inherits Gadgeteer.Program

    Private WithEvents usbClientSP As GTM.GHIElectronics.UsbClientSP
    Private WithEvents button As GTM.GHIElectronics.Button
    Private WithEvents button2 As GTM.GHIElectronics.Button
    Private WithEvents display_N18 As GTM.GHIElectronics.Display_N18

    Private count As Integer = 0
    ''' <summary>
    ''' Loaded once when the program is constructed, and reused for all three text draws.
    ''' </summary>
    Private font As Microsoft.SPOT.Font = Resources.GetFont(Resources.FontResources.NinaB)

    ''' <summary>
    ''' Shadows the base Mainboard so that code here gets it typed as a FEZ Cerberus. The getter's
    ''' cast fails if a different board type was assigned.
    ''' </summary>
    Protected Shared Shadows Property Mainboard() As GHIElectronics.Gadgeteer.FEZCerberus
        Get
            Return CType(Gadgeteer.Program.Mainboard, GHIElectronics.Gadgeteer.FEZCerberus)
        End Get
        Set(ByVal value As GHIElectronics.Gadgeteer.FEZCerberus)
            Gadgeteer.Program.Mainboard = value
        End Set
    End Property

    ''' <summary>
    ''' Modules must be created before ProgramStarted runs, because it already draws on the display.
    ''' </summary>
    Public Shared Shadows Sub Main()
        ' Create an instance of the program
        Mainboard = New GHIElectronics.Gadgeteer.FEZCerberus()
        Dim program As Program = New Program()

        ' Initialize modules
        program.InitializeModules()

        ' Starts execution of the program (1 of 2)
        program.ProgramStarted()

        ' starts execution of the program (2 of 2)
        program.Run()
    End Sub

    Private Sub InitializeModules()
        ' Each argument is the socket number the module is plugged into, so changing the wiring
        ' means changing these values.
        usbClientSP = New GTM.GHIElectronics.UsbClientSP(8)
        button = New GTM.GHIElectronics.Button(3)
        button2 = New GTM.GHIElectronics.Button(4)
        display_N18 = New GTM.GHIElectronics.Display_N18(6)

    End Sub

    Public Sub ProgramStarted()
        Microsoft.SPOT.Debug.Print("Program Started")

        display_N18.SimpleGraphics.DisplayText(count.ToString(), font, Gadgeteer.Color.Red, 50, 50)
    End Sub

    Private Sub button_ButtonPressed(ByVal sender As GTM.GHIElectronics.Button, ByVal buttonState As GTM.GHIElectronics.Button.ButtonState) Handles button.ButtonPressed
        ' Each press adds one. Past Integer.MaxValue this addition throws an OverflowException
        ' under Visual Basic's default overflow checking.
        count = count + 1
        display_N18.SimpleGraphics.Clear() 'remove previous text in display
        display_N18.SimpleGraphics.DisplayText(count.ToString(), font, Gadgeteer.Color.Red, 50, 50)
    End Sub

    Private Sub button2_ButtonPressed(ByVal sender As GTM.GHIElectronics.Button, ByVal state As GTM.GHIElectronics.Button.ButtonState) Handles button2.ButtonPressed
        ' The reset redraws the same way as the increment handler, so the screen shows only the
        ' current count.
        count = 0
        display_N18.SimpleGraphics.Clear() 'remove previous text in display
        display_N18.SimpleGraphics.DisplayText(count.ToString(), font, Gadgeteer.Color.Red, 50, 50)
    End Sub

End Class
