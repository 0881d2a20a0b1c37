Option Strict On
Option Explicit On

Imports Microsoft.SPOT


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
Friend Class Resources

    Private Shared manager As Global.System.Resources.ResourceManager

    Public Sub New()
        MyBase.New
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If (manager Is Nothing) Then
                manager = New Global.System.Resources.ResourceManager("GadgeteerApp1.Resources", GetType(Resources).Assembly)
            End If
            Return manager
        End Get
    End Property

    ''' <summary>
    '''  Looks up a localized resource of type Microsoft.Spot.Font.
    ''' </summary>
    Friend Overloads Shared Function GetFont(ByVal id As FontResources) As Font
        Return CType(Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id), Font)
    End Function

    <Serializable()>  _
    Friend Enum FontResources As Short

        small = 13070

        NinaB = 18060
    End Enum
End Class
