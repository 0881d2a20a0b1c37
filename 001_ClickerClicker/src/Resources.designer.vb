Option Strict On
Option Explicit On



'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
Friend Class Resources

    Private Shared manager As Global.System.Resources.ResourceManager

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(manager, Nothing) Then
                manager = New Global.System.Resources.ResourceManager("Clicker.Resources", GetType(Resources).Assembly)
            End If
            Return manager
        End Get
    End Property


    ''' <summary>
    '''  Looks up a localized font.
    ''' </summary>
    Friend Shared Function GetFont(ByVal id As FontResources) As Microsoft.SPOT.Font
        Return CType(Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id), Microsoft.SPOT.Font)
    End Function

    <Global.System.Serializable()>  _
    Friend Enum FontResources As Short
        small = 13070
        NinaB = 18060
    End Enum

End Class
