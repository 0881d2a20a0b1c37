Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
Friend Class Resources
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("VBStopWatch.Resources", GetType(Resources).Assembly)
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized resource of type Microsoft.SPOT.Font.
    '''</summary>
    Friend Shared Function GetFont(ByVal id As FontResources) As Microsoft.SPOT.Font
        Return CType(Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id), Microsoft.SPOT.Font)
    End Function
    
    <Global.System.Serializable()>  _
    Friend Enum FontResources As Short
        
        small = 13070
        
        NinaB = 18060
    End Enum
End Class
