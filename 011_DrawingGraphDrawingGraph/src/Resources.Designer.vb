Imports Microsoft.SPOT


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
Friend Class Resources
    
    Private Shared manager As Global.System.Resources.ResourceManager
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(manager, Nothing) Then
                manager = New Global.System.Resources.ResourceManager("Drawing___Graph.Resources", GetType(Resources).Assembly)
            End If
            Return manager
        End Get
    End Property
    
    <Global.System.Serializable()>  _
    Friend Enum FontResources As Short
        
        small = 13070
        
        NinaB = 18060
    End Enum
    
    Friend Shared Function GetFont(ByVal id As FontResources) As Font
        Return CType(ResourceUtility.GetObject(ResourceManager, id),Font)
    End Function
End Class
