Imports Modules = Gadgeteer.Modules.GHIElectronics

' This file contains the definitions for the module variables.
' Edit the properties of your modules in the Designer window to make changes to the declarations.

Namespace GadgeteerApp1.GadgeteerApp1
    Partial Public Class Program
        Inherits Gadgeteer.Program

        Private WithEvents usbClientSP As Modules.UsbClientSP
        Private WithEvents tunes As Modules.Tunes

        Protected Shared Shadows Property Mainboard() As GHIElectronics.Gadgeteer.FEZCerberus
            Get
                Return CType(Gadgeteer.Program.Mainboard, GHIElectronics.Gadgeteer.FEZCerberus)
            End Get
            Set(ByVal value As GHIElectronics.Gadgeteer.FEZCerberus)
                Gadgeteer.Program.Mainboard = value
            End Set
        End Property

    End Class

End Namespace
