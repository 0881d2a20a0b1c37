' Loads fonts embedded in the assembly by a short numeric id. The shared resource manager is
' created on first use and reused by every later lookup.
Option Strict On

Namespace GadgeteerApp1.GadgeteerApp1
    Friend Class Resources
        Private Shared manager As System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
            Get
                If manager Is Nothing Then
                    manager = New System.Resources.ResourceManager("GadgeteerApp1.Resources", GetType(Resources).Assembly)
                End If
                Return Resources.manager
            End Get
        End Property

        <System.Serializable()>
        Friend Enum FontResources As Short
            small = 13070
            NinaB = 18060
        End Enum

        Friend Shared Function GetFont(ByVal id As Resources.FontResources) As Microsoft.SPOT.Font
            ' The enum value is passed as the resource id, and the returned object is cast to a
            ' Font.
            Return CType(Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id), Microsoft.SPOT.Font)
        End Function

    End Class
End Namespace
