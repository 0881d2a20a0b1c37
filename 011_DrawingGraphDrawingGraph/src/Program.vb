' Samples the light sensor once a second, stores each reading as a score from 0 to 15, and after
' nine samples stops the timer and draws the scores as a bar graph on the display. Main sets the
' mainboard, creates the modules, then starts the timer, so the tick handler runs only after the
' sensor exists. The counter and score array persist between ticks and decide when drawing
' happens.
Imports Microsoft.SPOT
Imports GHIElectronics.Gadgeteer
Imports Gadgeteer.Modules.GHIElectronics
Public Class Program
    Inherits Gadgeteer.Program

    Private WithEvents display As Gadgeteer.Modules.GHIElectronics.Display_N18
    Private WithEvents usbClientSP As Gadgeteer.Modules.GHIElectronics.UsbClientSP
    Private WithEvents lightSensor As Gadgeteer.Modules.GHIElectronics.LightSensor
    Const maxScore As Integer = 15
    Dim font As Font = Resources.GetFont(Resources.FontResources.NinaB)
    Private WithEvents timer As Gadgeteer.Timer = New Gadgeteer.Timer(1000)
    ''' <summary>
    ''' An upper bound of 8 gives nine slots, so nine ticks fill it and the tenth tick draws the
    ''' graph.
    ''' </summary>
    Dim scoreValues(8) As Integer
    Dim counter As Integer

    Protected Shared Shadows Property Mainboard As GHIElectronics.Gadgeteer.FEZCerberus
        Get
            Return CType(Gadgeteer.Program.Mainboard, GHIElectronics.Gadgeteer.FEZCerberus)
        End Get
        Set(ByVal value As GHIElectronics.Gadgeteer.FEZCerberus)
            Gadgeteer.Program.Mainboard = value
        End Set
    End Property

    Public Shared Sub Main()
        Mainboard = New GHIElectronics.Gadgeteer.FEZCerberus()
        Dim p As New Program()
        p.InitializeModules()
        p.ProgramStarted()
        p.Run()
    End Sub

    Private Sub InitializeModules()
        display = New Gadgeteer.Modules.GHIElectronics.Display_N18(6)
        usbClientSP = New Gadgeteer.Modules.GHIElectronics.UsbClientSP(8)
        lightSensor = New Gadgeteer.Modules.GHIElectronics.LightSensor(2)
    End Sub

    Public Sub ProgramStarted()
        Debug.Print("Program Started")
        timer.Start()
    End Sub

    Private Sub displayValues(ByVal numberArray() As Integer)
        Dim totalSize As Integer = numberArray.Length
        Dim localHeight As Integer
        ' Assigning to an Integer rounds the quotient, e.g. a width of 128 over nine bars gives 14
        ' pixels per bar.
        Dim localWidth As Integer = display.Width / totalSize
        Dim locationX As Integer
        Dim locationY As Integer
        For i As Integer = 0 To totalSize - 1
            ' Bar height grows with the score, so a full score of 15 fills the whole display
            ' height.
            localHeight = display.Height / maxScore * numberArray(i)
            locationX = localWidth * i
            locationY = display.Height - localHeight
            display.SimpleGraphics.DisplayRectangle(Gadgeteer.Color.White, 1, Gadgeteer.Color.White, locationX, locationY, localWidth, localHeight)
            display.SimpleGraphics.DisplayText(numberArray(i).ToString, font, Gadgeteer.Color.Red, locationX, locationY)
        Next
    End Sub

    Private Sub timer_Tick(ByVal timer As Gadgeteer.Timer) Handles timer.Tick
        If counter < scoreValues.Length Then
            ' Scales the percentage to 0–15 and rounds on assignment, e.g. a 40% reading gives 6.
            scoreValues(counter) = maxScore * (lightSensor.ReadLightSensorPercentage / 100)
            counter += 1
            Debug.Print("Reading light sensor value number : " + counter.ToString)
        Else
            ' Stopping here keeps every later tick from redrawing the graph.
            timer.Stop()
            displayValues(scoreValues)
        End If
    End Sub
End Class
