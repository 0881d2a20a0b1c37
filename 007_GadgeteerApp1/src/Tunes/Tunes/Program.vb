Imports Microsoft.SPOT

Imports GT = Gadgeteer
Imports GHIElectronics.Gadgeteer


Namespace Tunes.Tunes
Public Class Program
    Inherits GT.Program

    Private WithEvents usbClientSP As Gadgeteer.Modules.GHIElectronics.UsbClientSP
    Private WithEvents tunesModule As Gadgeteer.Modules.GHIElectronics.Tunes

    ''' <summary>
    ''' Retypes the base Mainboard as FEZCerberus; the cast fails for any other mainboard.
    ''' </summary>
    Protected Shared Shadows Property Mainboard() As FEZCerberus
        Get
            Return CType(Gadgeteer.Program.Mainboard, FEZCerberus)
        End Get
        Set(ByVal value As FEZCerberus)
            Gadgeteer.Program.Mainboard = value
        End Set
    End Property

    ' This method is run when the mainboard is powered up or reset.   
    Public Shared Sub Main()
		' Initialize the device!
        Mainboard = New FEZCerberus()
		Dim app As Program = New Program()
		' Modules must exist before ProgramStarted plays on tunesModule, and Mainboard must be set
		' first.
		app.InitializeModules()
		app.ProgramStarted()

		' Starts Gadgeteer
		app.Run()
	End Sub

	Private Sub InitializeModules()
        ' Arguments are socket numbers and must match where each module is plugged.
        usbClientSP = New Gadgeteer.Modules.GHIElectronics.UsbClientSP(8)
        tunesModule = New Gadgeteer.Modules.GHIElectronics.Tunes(4)
    End Sub

	' This method runs after the mainboard is initialized
	Public Sub ProgramStarted()
        Microsoft.SPOT.Debug.Print("Program Started")
        'In this sample, a sound is played by defining and playing a Melody.
        Dim melody As New Gadgeteer.Modules.GHIElectronics.Tunes.Melody()
        ' Eight rising notes, then the same eight in reverse, so the top note plays twice; 16
        ' notes x 600 ms = 9.6 s.
        melody.Add(261, 600)
        melody.Add(293, 600)
        melody.Add(329, 600)
        melody.Add(349, 600)
        melody.Add(392, 600)
        melody.Add(440, 600)
        melody.Add(493, 600)
        melody.Add(523, 600)
        melody.Add(523, 600)
        melody.Add(493, 600)
        melody.Add(440, 600)
        melody.Add(392, 600)
        melody.Add(349, 600)
        melody.Add(329, 600)
        melody.Add(293, 600)
        melody.Add(261, 600)
        tunesModule.Play(melody)

    End Sub
End Class
End Namespace
