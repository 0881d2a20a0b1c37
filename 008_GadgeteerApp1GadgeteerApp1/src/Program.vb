Imports Microsoft.SPOT
Imports Microsoft.SPOT.Presentation
Imports Microsoft.SPOT.Presentation.Controls
Imports Microsoft.SPOT.Presentation.Media
Imports Microsoft.SPOT.Touch

Imports Gadgeteer.Networking
Imports GT = Gadgeteer
Imports GTM = Gadgeteer.Modules
Imports GHIElectronics.Gadgeteer
Imports Gadgeteer.Modules.Edu

Public Class Program
    Inherits Gadgeteer.Program

    ' This property provides access to your device's hardware. 
    ' This is automatically generated from the device designer.
    Private WithEvents usbClientSP As Gadgeteer.Modules.GHIElectronics.UsbClientSP
    Private WithEvents lightSensor As Gadgeteer.Modules.Edu.Ghi.LightSensor
    Private WithEvents tunes As Gadgeteer.Modules.Edu.Ghi.Speaker
    Private WithEvents sdCard As Gadgeteer.Modules.GHIElectronics.SDCard

    Private WithEvents timer As GT.Timer = New GT.Timer(3000)
    Private WithEvents policeTimer As GT.Timer = New GT.Timer(12000, GT.Timer.BehaviorType.RunOnce)
    Private melody As Gadgeteer.Modules.Edu.Ghi.Melody = New Gadgeteer.Modules.Edu.Ghi.Melody()
    Dim amountLight As Double
    Dim startTime As DateTime = DateTime.Now
    ' True from an alert until a dark reading cancels it: only a raised alarm is logged as cancelled.
    Dim alarmRaised As Boolean

    ' This property provides access to the Mainboard API. This is normally not necessary for an sketch.
    Protected Shared Shadows Property Mainboard() As GHIElectronics.Gadgeteer.FEZCerberus
        Get
            Return DirectCast(Gadgeteer.Program.Mainboard, GHIElectronics.Gadgeteer.FEZCerberus)
        End Get
        Set(value As GHIElectronics.Gadgeteer.FEZCerberus)
            Gadgeteer.Program.Mainboard = value
        End Set
    End Property

    ''' <summary>
    ''' This method runs automatically when the device is powered, and calls ProgramStarted.
    ''' </summary>
    Public Shared Sub Main()
        ' Important to initialize the Mainboard first
        Mainboard = New GHIElectronics.Gadgeteer.FEZCerberus()
        Dim p As New Program()
        ' Modules must exist before ProgramStarted, because the timer tick uses them.
        p.InitializeModules()
        p.ProgramStarted()
        ' Starts Dispatcher
        p.Run()
    End Sub

    Private Sub InitializeModules()
        ' Constructor arguments are mainboard socket numbers.
        Me.usbClientSP = New Gadgeteer.Modules.GHIElectronics.UsbClientSP(8)
        Me.lightSensor = New Gadgeteer.Modules.Edu.Ghi.LightSensor(2)
        Me.tunes = New Gadgeteer.Modules.Edu.Ghi.Speaker(4)
        Me.sdCard = New Gadgeteer.Modules.GHIElectronics.SDCard(7)
    End Sub

    ' This method is run when the mainboard is powered up or reset.   
    Sub ProgramStarted()
        ' Use Debug.Print to show messages in Visual Studio's "Output" window during debugging. 
        Debug.Print("Program Started")
        ' Each Add appends one note, and the notes play in this order.
        Me.melody.Add(800, 300)
        Me.melody.Add(300, 300)
        Me.melody.Add(700, 300)
        Me.melody.Add(200, 300)
        timer.Start()
    End Sub

    Private Sub saveIntruderAlert(msg As String)
        msg = "[Up time" & DateTime.Now.TimeOfDay.ToString() & "]" & msg
        ' The CRLF keeps each message on its own line in alerts.txt.
        Dim fileData() As Byte = System.Text.Encoding.UTF8.GetBytes(msg & vbCrLf)
        Debug.Print(msg)
        Dim file As System.IO.FileStream = Nothing
        Dim sdDev As GT.StorageDevice
        ' Without a card the message only reaches the debug output and is not stored.
        If (sdCard.IsCardInserted = True) Then
            sdCard.MountSDCard()
            Try
                sdDev = sdCard.GetStorageDevice()
                file = sdDev.OpenWrite("alerts.txt")
                ' to always add new data at the end of the file set the write pointer to the last position of the file
                file.Seek(0, IO.SeekOrigin.End)
                file.Write(fileData, 0, fileData.Length)
                file.Close()
            Catch ex As Exception
                ' Any error while opening or writing is swallowed so the timer keeps ticking, and
                ' the unmount below still runs. A file left open by the error is closed first.
                If file IsNot Nothing Then file.Close()
            End Try
            ' The card is mounted and unmounted around every single message, so it is not left
            ' mounted between writes.
            sdCard.UnmountSDCard()
        Else
            Debug.Print("Intruder detected but cannot save this record to file!")
            Debug.Print("Insert the SD Card into the SD Module")
        End If


    End Sub

    Private Sub timer_Tick(timer As GT.Timer) Handles timer.Tick
        amountLight = lightSensor.GetIlluminance()
        Debug.Print("illuminence :" & amountLight.ToString())
        ' Readings strictly above 50 count as an intruder; exactly 50 is treated as dark.
        If amountLight > 50 Then
            Debug.Print("Intruder detected")
            tunes.Play(Me.melody)
            saveIntruderAlert("Alert! Light level: " & amountLight.ToString())
            alarmRaised = True
            ' The police timer runs once, 12 s after it is started, so "Police called" is logged
            ' only if no dark reading stops it first.
            policeTimer.Start()

        Else
            Debug.Print("No intruder detected, all OK")
            tunes.Stop()
            ' Stopping here keeps a pending police entry from being logged once the light has gone
            ' low.
            policeTimer.Stop()
            If alarmRaised Then saveIntruderAlert("Alarm cancelled: low light level.")
            alarmRaised = False
        End If

    End Sub

    Private Sub policeTimer_Tick(timer As GT.Timer) Handles policeTimer.Tick
        saveIntruderAlert("Police called")
    End Sub
End Class
