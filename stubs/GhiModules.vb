' Stand-in for the device: the modules plugged into the mainboard's sockets. Each call that the
' hardware would show, light or play prints one line; input lines reach the modules that take them.
Imports Gadgeteer.Interfaces

Namespace Gadgeteer.Modules.GHIElectronics
    Public Class UsbClientSP
        Public Sub New(socket As Integer)
        End Sub
    End Class

    Public Class Button
        Public Enum ButtonState
            Pressed
            Released
        End Enum

        Public Event ButtonPressed(sender As Button, state As ButtonState)

        Public Sub New(socket As Integer)
            ' Here a press line raises only ButtonPressed; the module also has a ButtonReleased
            ' event, which this stub lacks.
            InputLines.Plug("press", socket, Sub(numbers) RaiseEvent ButtonPressed(Me, ButtonState.Pressed))
        End Sub
    End Class

    Public Class Joystick
        Public Enum JoystickState
            Pressed
            Released
        End Enum

        Public Structure Position
            Public X As Double
            Public Y As Double
        End Structure

        Public Event JoystickPressed(sender As Joystick, state As JoystickState)

        Private held As Position

        Public Sub New(socket As Integer)
            InputLines.Plug("press", socket, Sub(numbers) RaiseEvent JoystickPressed(Me, JoystickState.Pressed))
            InputLines.Plug("joystick", socket, Sub(numbers) held = New Position With {.X = numbers(1), .Y = numbers(2)})
        End Sub

        Public Function GetPosition() As Position
            Return held
        End Function
    End Class

    Public Class LightSensor
        Private reading As Double

        Public Sub New(socket As Integer)
            InputLines.Plug("light", socket, Sub(numbers) reading = numbers(1))
        End Sub

        Public Function ReadLightSensorPercentage() As Double
            Return reading
        End Function
    End Class

    Public Class Display_N18
        Public ReadOnly Property Width As Integer = 128
        Public ReadOnly Property Height As Integer = 160
        Public ReadOnly Property SimpleGraphics As Graphics

        Public Sub New(socket As Integer)
            SimpleGraphics = New Graphics(Me, socket)
        End Sub

        Public Class Graphics
            Private ReadOnly display As Display_N18
            Private ReadOnly socket As Integer

            Friend Sub New(display As Display_N18, socket As Integer)
                Me.display = display
                Me.socket = socket
            End Sub

            Private Sub Show(ParamArray parts As Object())
                Program.Show(display, socket, String.Join(" ", parts))
            End Sub

            Public Sub DisplayText(text As String, font As Microsoft.SPOT.Font, color As Color, x As Integer, y As Integer)
                Show("DisplayText", """" & text & """", font, color, x, y)
            End Sub

            Public Sub DisplayTextInRectangle(text As String, x As Integer, y As Integer, width As Integer, height As Integer, color As Color, font As Microsoft.SPOT.Font)
                Show("DisplayTextInRectangle", """" & text & """", x, y, width, height, color, font)
            End Sub

            Public Sub DisplayRectangle(outlineColor As Color, thickness As Integer, fillColor As Color, x As Integer, y As Integer, width As Integer, height As Integer)
                Show("DisplayRectangle", outlineColor, thickness, fillColor, x, y, width, height)
            End Sub

            Public Sub DisplayLine(color As Color, thickness As Integer, x0 As Integer, y0 As Integer, x1 As Integer, y1 As Integer)
                Show("DisplayLine", color, thickness, x0, y0, x1, y1)
            End Sub

            Public Sub Clear()
                Show("Clear")
            End Sub

            Public Sub ClearNoRedraw()
                Show("ClearNoRedraw")
            End Sub
        End Class
    End Class

    Public Class Tunes
        Private ReadOnly socket As Integer

        Public Sub New(socket As Integer)
            Me.socket = socket
        End Sub

        Public Sub Play(melody As Melody)
            Program.Show(Me, socket, "Play" & melody.ToString())
        End Sub

        Public Class Melody
            Inherits Edu.Ghi.Melody
        End Class
    End Class

    Public Class LED_Strip
        Private ReadOnly socket As Integer
        Private ReadOnly leds(6) As Boolean

        Public Sub New(socket As Integer)
            Me.socket = socket
        End Sub

        Default Public Property Item(index As Integer) As Boolean
            Get
                Return leds(index)
            End Get
            Set(value As Boolean)
                leds(index) = value
                Program.Show(Me, socket, leds)
            End Set
        End Property

        Public Sub TurnAllLedsOff()
            Array.Clear(leds)
            Program.Show(Me, socket, leds)
        End Sub
    End Class

    Public Class LED7R
        Private ReadOnly socket As Integer
        ' Lights 1 to 7, at 0 to 6.
        Private ReadOnly lights(6) As Boolean

        Public Sub New(socket As Integer)
            Me.socket = socket
        End Sub

        Public Sub TurnLightOn(light As Integer, onlyLight As Boolean)
            If onlyLight Then Array.Clear(lights)
            lights(light - 1) = True
            Program.Show(Me, socket, lights)
        End Sub

        Public Sub TurnLightOff(light As Integer)
            lights(light - 1) = False
            Program.Show(Me, socket, lights)
        End Sub
    End Class

    Public Class SDCard
        Public Sub New(socket As Integer)
        End Sub

        ''' <summary>
        ''' In this stub a card counts as inserted whenever the sdcard folder exists in the working
        ''' directory, rather than being detected by the module.
        ''' </summary>
        Public ReadOnly Property IsCardInserted As Boolean
            Get
                Return IO.Directory.Exists(StorageDevice.Root)
            End Get
        End Property

        ''' <summary>
        ''' Mounting and unmounting do nothing in this stub, while the module mounts and unmounts
        ''' the card's file system.
        ''' </summary>
        Public Sub MountSDCard()
        End Sub

        Public Sub UnmountSDCard()
        End Sub

        Public Function GetStorageDevice() As StorageDevice
            Return New StorageDevice()
        End Function
    End Class
End Namespace
