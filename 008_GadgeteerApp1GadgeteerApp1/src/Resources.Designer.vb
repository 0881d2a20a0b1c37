Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
Friend Class Resources
    
    Private Shared manager As Global.System.Resources.ResourceManager
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(manager, Nothing) Then
                manager = New Global.System.Resources.ResourceManager("GadgeteerApp1.Resources", GetType(Resources).Assembly)
            End If
            Return manager
        End Get
    End Property
    
    Friend Shared Function GetFont(ByVal id As FontResources) As Microsoft.SPOT.Font
        Return CType(Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id), Microsoft.SPOT.Font)
    End Function
    
    <Global.System.SerializableAttribute()>  _
    Friend Enum FontResources As Short
        
        small = 13070
        
        NinaB = 18060
    End Enum
End Class
