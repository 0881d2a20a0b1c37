' Stand-in for the device: the SD card's file system, the folder sdcard in the working directory.
Imports System.IO

Namespace Gadgeteer
    Public Class StorageDevice
        Friend Shared ReadOnly Property Root As String
            Get
                Return Path.Combine(Directory.GetCurrentDirectory(), "sdcard")
            End Get
        End Property

        ' Opens the file, or creates it, without emptying it.
        Public Function OpenWrite(name As String) As FileStream
            Return New FileStream(Path.Combine(Root, name), FileMode.OpenOrCreate, FileAccess.Write)
        End Function

        Public Function ReadFile(name As String) As Byte()
            Return File.ReadAllBytes(Path.Combine(Root, name))
        End Function
    End Class
End Namespace
