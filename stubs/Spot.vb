' Stand-in for the Micro Framework runtime: debug output and placeholder fonts.
Namespace Microsoft.SPOT
    Public Class Debug
        Public Shared Sub Print(text As String)
            Console.WriteLine(text)
        End Sub
    End Class

    ' A blank placeholder: the font files are art that the repository does not hold.
    Public Class Font
        Private ReadOnly name As String

        Friend Sub New(name As String)
            Me.name = name
        End Sub

        Public Overrides Function ToString() As String
            Return name
        End Function
    End Class

    Public Class ResourceUtility
        Public Shared Function GetObject(manager As System.Resources.ResourceManager, id As System.Enum) As Object
            Return New Font(id.ToString())
        End Function
    End Class
End Namespace
