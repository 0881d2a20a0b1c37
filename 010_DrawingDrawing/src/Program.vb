' Configures a FEZ Cerberus mainboard with an N18 display and a USB client module, then draws a
' fixed picture once at startup from rectangles and lines. Main sets the mainboard, builds the
' modules, draws in ProgramStarted, then hands control to Run.
Imports Microsoft.SPOT
Imports Gadgeteer
Imports GTM = Gadgeteer.Modules

Public Class Program
    Inherits Gadgeteer.Program

    Private WithEvents display As Gadgeteer.Modules.GHIElectronics.Display_N18
    Private WithEvents usbClientSP As Gadgeteer.Modules.GHIElectronics.UsbClientSP

    ''' <summary>
    ''' Hides the base Mainboard so it is returned typed as FEZCerberus; the getter only casts the
    ''' shared base value.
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
        Mainboard = New GHIElectronics.Gadgeteer.FEZCerberus()
        Dim p As Program = New Program()
        p.InitializeModules()
        p.ProgramStarted()
        p.Run()
    End Sub

    Private Sub InitializeModules()
        display = New Gadgeteer.Modules.GHIElectronics.Display_N18(6)
        usbClientSP = New Gadgeteer.Modules.GHIElectronics.UsbClientSP(8)
    End Sub

    Public Sub ProgramStarted()
        Debug.Print("Program Started")

        ' With an 80-wide box at x=30, its top edge spans x 30 to 110, so the next two lines from
        ' (30,30) to (70,10) to (110,30) join both top corners.
        display.SimpleGraphics.DisplayRectangle(Color.Blue, 4, Color.White, 30, 30, 80, 80)
        display.SimpleGraphics.DisplayLine(Color.Blue, 2, 30, 30, 70, 10)
        display.SimpleGraphics.DisplayLine(Color.Blue, 2, 70, 10, 110, 30)

        display.SimpleGraphics.DisplayRectangle(Color.Red, 2, Color.White, 40, 40, 15, 15)
        display.SimpleGraphics.DisplayRectangle(Color.Yellow, 2, Color.Magenta, 60, 70, 18, 40)

        display.SimpleGraphics.DisplayLine(Color.Orange, 2, 91, 86, 91, 97)
        display.SimpleGraphics.DisplayLine(Color.Orange, 2, 91, 97, 86, 106)
        display.SimpleGraphics.DisplayLine(Color.Orange, 2, 91, 97, 96, 106)
        display.SimpleGraphics.DisplayLine(Color.Orange, 2, 84, 91, 98, 91)
        ' The filled 9x9 square at y=76 ends at y=85, right above the vertical line starting at
        ' y=86.
        display.SimpleGraphics.DisplayRectangle(Color.Orange, 1, Color.Orange, 86, 76, 9, 9)

    End Sub

End Class
