' Stand-in for the device: the mainboards and the dispatcher that runs a program's handlers, one
' at a time, on the thread that calls Run.
Imports System.Collections.Concurrent

Namespace Gadgeteer
    Public MustInherit Class Mainboard
    End Class

    Public Class Program
        ' Work for the dispatcher, in the order it comes; Nothing ends Run.
        Friend Shared ReadOnly Queue As New BlockingCollection(Of Action)

        Public Shared Property Mainboard As Global.Gadgeteer.Mainboard

        Public Sub Run()
            Interfaces.InputLines.Start()
            Dim work As Action = Queue.Take()
            Do Until work Is Nothing
                work()
                work = Queue.Take()
            Loop
        End Sub

        ' One output line for a module: its type, its socket in brackets, then the call.
        Friend Shared Sub Show(device As Object, socket As Integer, text As String)
            Console.WriteLine(device.GetType().Name & "[" & socket & "] " & text)
        End Sub

        ' The same for a row of lights, the first one first, 1 where it is lit.
        Friend Shared Sub Show(device As Object, socket As Integer, lights As Boolean())
            Show(device, socket, String.Concat(lights.Select(Function(lit) If(lit, "1", "0"))))
        End Sub
    End Class
End Namespace

Namespace GHIElectronics.Gadgeteer
    Public Class FEZCerberus
        Inherits Global.Gadgeteer.Mainboard
    End Class

    Public Class FEZHydra
        Inherits Global.Gadgeteer.Mainboard
    End Class
End Namespace
