Option Strict On
Option Explicit On

Imports Microsoft.SPOT

Friend Class Resources

    Private Shared manager As Global.System.Resources.ResourceManager

    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(manager, Nothing) Then
                manager = New Global.System.Resources.ResourceManager("Drawing.Resources", GetType(Resources).Assembly)
            End If
            Return manager
        End Get
    End Property

    Friend Shared Function GetFont(ByVal id As FontResources) As Microsoft.SPOT.Font
        Return CType(ResourceUtility.GetObject(ResourceManager, id), Microsoft.SPOT.Font)
    End Function

    <Global.System.Serializable()>
    Friend Enum FontResources As Short
        small = 13070
        NinaB = 18060
    End Enum
End Class
