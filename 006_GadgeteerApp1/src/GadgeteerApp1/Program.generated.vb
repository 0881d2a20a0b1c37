' Declares the mainboard and four modules, and gives the program its startup sequence. Main
' creates the FEZCerberus board, builds a Program, attaches each module to its socket, runs
' ProgramStarted and then calls Run.
Namespace GadgeteerApp1
    Partial Public Class Program
        Inherits Gadgeteer.Program

        ''' <summary>
        ''' WithEvents lets Handles clauses in the other partial part bind to these modules, such as
        ''' button.ButtonPressed.
        ''' </summary>
        Private WithEvents usbClientSP As Gadgeteer.Modules.GHIElectronics.UsbClientSP
        Private WithEvents button As Gadgeteer.Modules.GHIElectronics.Button
        Private WithEvents display As Gadgeteer.Modules.GHIElectronics.Display_N18
        Private WithEvents led_Strip As Gadgeteer.Modules.GHIElectronics.LED_Strip

        ' This property provides access to the mainboard.
        Protected Shared Shadows Property Mainboard As GHIElectronics.Gadgeteer.FEZCerberus
            Get
                ' Casts the base-class mainboard to the FEZCerberus type that Main assigns.
                Return CType(Gadgeteer.Program.Mainboard, GHIElectronics.Gadgeteer.FEZCerberus)
            End Get
            Set(value As GHIElectronics.Gadgeteer.FEZCerberus)
                Gadgeteer.Program.Mainboard = value
            End Set
        End Property

        ' This method runs automatically when the device is powered.
        Public Shared Sub Main()
            Mainboard = New GHIElectronics.Gadgeteer.FEZCerberus()
            Dim p As New Program()
            ' Modules must exist before ProgramStarted, which draws on the display.
            p.InitializeModules()
            p.ProgramStarted()
            p.Run()
        End Sub

        Private Sub InitializeModules()
            ' Each constructor argument is the mainboard socket number that the module is plugged
            ' into.
            Me.usbClientSP = New Gadgeteer.Modules.GHIElectronics.UsbClientSP(8)
            Me.button = New Gadgeteer.Modules.GHIElectronics.Button(7)
            Me.display = New Gadgeteer.Modules.GHIElectronics.Display_N18(6)
            Me.led_Strip = New Gadgeteer.Modules.GHIElectronics.LED_Strip(4)
        End Sub
    End Class
End Namespace
