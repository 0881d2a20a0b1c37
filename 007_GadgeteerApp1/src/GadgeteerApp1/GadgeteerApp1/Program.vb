Imports Modules = Gadgeteer.Modules.GHIElectronics

Namespace GadgeteerApp1.GadgeteerApp1
    Partial Public Class Program

        'Program's entry point
        Public Shared Sub Main()
            ' Create a new Program instance
            Mainboard = New GHIElectronics.Gadgeteer.FEZCerberus()
            ' The mainboard is assigned before any module is built, because module constructors
            ' resolve their socket numbers against it.
            Dim myProgram = New Program()

            ' Initialize the program's modules
            myProgram.InitializeModules()

            ' Invoke the user's entry point
            myProgram.ProgramStarted()

            ' Start the main application by running the dispatcher
            ' You should put all startup code before this line
            myProgram.Run()
        End Sub

        ' Initialize this program's modules.
        Private Sub InitializeModules()
            ' The constructor arguments are mainboard socket numbers and must match where each
            ' module is plugged in.
            Me.usbClientSP = New Modules.UsbClientSP(8)
            Me.tunes = New Modules.Tunes(4)
        End Sub

        ' Use this method call to start your code.  You can safely use all modules
        ' on this call.  Optional modules that were not initialized in the InitializeModules
        ' method will be Nothing.
        Public Sub ProgramStarted()

            'print to output window
            Microsoft.SPOT.Debug.Print("Program Started")

            'Song
            Dim song As New Modules.Tunes.Melody

            ' Notes  and Durations
            ' Note frequency in Hz, duration in ms
            song.Add(261, 300)
            ' Each phrase ends on a long note, so phrases 1 and 2 last 3600 ms, phrases 3 and 4
            ' last 4200 ms, and the song runs 15600 ms.
            song.Add(261, 300)
            song.Add(293, 600)
            song.Add(261, 600)
            song.Add(349, 600)
            song.Add(329, 1200)

            ' This phrase repeats the first with its last two notes raised.
            song.Add(261, 300)
            song.Add(261, 300)
            song.Add(293, 600)
            song.Add(261, 600)
            song.Add(392, 600)
            song.Add(349, 1200)

            song.Add(261, 300)
            song.Add(261, 300)
            song.Add(523, 600)
            song.Add(440, 600)
            song.Add(349, 600)
            song.Add(329, 600)
            song.Add(293, 1200)

            song.Add(466, 300)
            song.Add(466, 300)
            song.Add(440, 600)
            song.Add(349, 600)
            song.Add(392, 600)
            song.Add(349, 1800)

            tunes.Play(song)

        End Sub

    End Class
End Namespace
