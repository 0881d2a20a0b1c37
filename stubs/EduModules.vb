' Stand-in for the device: the education kit's light sensor and speaker, and the melody both
' speakers play.
Imports Gadgeteer.Interfaces

Namespace Gadgeteer.Modules.Edu.Ghi
    Public Class LightSensor
        Private illuminance As Double

        Public Sub New(socket As Integer)
            InputLines.Plug("light", socket, Sub(numbers) illuminance = numbers(1))
        End Sub

        Public Function GetIlluminance() As Double
            Return illuminance
        End Function
    End Class

    Public Class Speaker
        Private ReadOnly socket As Integer

        Public Sub New(socket As Integer)
            Me.socket = socket
        End Sub

        Public Sub Play(melody As Melody)
            Program.Show(Me, socket, "Play" & melody.ToString())
        End Sub

        Public Sub [Stop]()
            Program.Show(Me, socket, "Stop")
        End Sub
    End Class

    Public Class Melody
        Private ReadOnly notes As New List(Of String)

        Public Sub Add(frequency As Integer, milliseconds As Integer)
            notes.Add(frequency & "/" & milliseconds)
        End Sub

        ' Each note as " frequency/milliseconds", in the order they play.
        Public Overrides Function ToString() As String
            Return String.Concat(notes.Select(Function(note) " " & note))
        End Function
    End Class
End Namespace
