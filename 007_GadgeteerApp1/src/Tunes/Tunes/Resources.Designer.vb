Option Strict On
Option Explicit On


Namespace Tunes.Tunes
    
    Friend Class Resources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Tunes.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Returns a font resource.
        '</summary>
        Friend Shared Function GetFont(ByVal id As FontResources) As Global.Microsoft.SPOT.Font
            Return CType(Global.Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id), Global.Microsoft.SPOT.Font)
        End Function
        
        <Global.System.SerializableAttribute()>  _
        Friend Enum FontResources As Short
            
            small = 13070
            
            NinaB = 18060
        End Enum
    End Class
End Namespace
