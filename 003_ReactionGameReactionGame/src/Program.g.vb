Partial Public Class Program
    Inherits Gadgeteer.Program

    Private WithEvents display As Gadgeteer.Modules.GHIElectronics.Display_N18
    Private WithEvents joystick As Gadgeteer.Modules.GHIElectronics.Joystick
    Private WithEvents button As Gadgeteer.Modules.GHIElectronics.Button
    Private WithEvents tunes As Gadgeteer.Modules.GHIElectronics.Tunes

    Protected Shared Shadows Property Mainboard() As GHIElectronics.Gadgeteer.FEZCerberus
        Get
            Return CType(Gadgeteer.Program.Mainboard, GHIElectronics.Gadgeteer.FEZCerberus)
        End Get
        Set(ByVal value As GHIElectronics.Gadgeteer.FEZCerberus)
            Gadgeteer.Program.Mainboard = value
        End Set
    End Property

    Public Shared Sub Main()
        ' Create an instance of the program class, initialize the modules, and then call it
        Mainboard = New GHIElectronics.Gadgeteer.FEZCerberus()
        Dim program As Program = New Program()
        program.InitializeModules()
        program.ProgramStarted()
        program.Run()
    End Sub

    Private Sub InitializeModules()
        Me.display = New Gadgeteer.Modules.GHIElectronics.Display_N18(6)
        Me.joystick = New Gadgeteer.Modules.GHIElectronics.Joystick(4)
        Me.button = New Gadgeteer.Modules.GHIElectronics.Button(7)
        Me.tunes = New Gadgeteer.Modules.GHIElectronics.Tunes(3)
    End Sub

End Class

#Region "System.Resources.ResourceManager class for Resources.resx"
    Friend Class Resources

        Private Shared manager As System.Resources.ResourceManager

        Public Sub New()
            MyBase.New()
        End Sub

        Friend Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
            Get
                If manager Is Nothing Then
                    manager = New System.Resources.ResourceManager("ReactionGame.Resources", GetType(Resources).Assembly)
                End If
                Return manager
            End Get
        End Property

        Friend Shared Function GetFont(ByVal id As FontResources) As Microsoft.SPOT.Font
            Return CType(Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id), Microsoft.SPOT.Font)
        End Function

        <Serializable()> _
        Friend Enum FontResources As Int16
            small = 13070
            NinaB = 18060
        End Enum
    End Class
#End Region
