Imports System.IO
Imports System.Threading

' One program of the repository, started from its built output in a working folder of its own,
' its input lines written to it and its output lines read.
Public NotInheritable Class Device
    Implements IDisposable

    Private Shared ReadOnly Root As String = FindRoot()
    Private ReadOnly process As Process
    Private ReadOnly reader As Thread
    Private ReadOnly clock As Stopwatch = Stopwatch.StartNew()
    Public ReadOnly Folder As String = Directory.CreateTempSubdirectory("device").FullName
    Private ReadOnly lines As New List(Of String)
    Private ReadOnly times As New List(Of TimeSpan)

    ' project: the project's path from the root, without its extension. card: make the sdcard
    ' folder; word: put word.txt on it.
    Public Sub New(project As String, Optional card As Boolean = False, Optional word As String = Nothing)
        If card OrElse word IsNot Nothing Then Directory.CreateDirectory(Path.Combine(Folder, "sdcard"))
        If word IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "sdcard", "word.txt"), word)
        Dim configuration As String = New DirectoryInfo(AppContext.BaseDirectory).Parent.Name
        Dim output As String = Path.Combine(Root, Path.GetDirectoryName(project), "bin", configuration, "net10.0")
        Dim start As New ProcessStartInfo("dotnet", Path.Combine(output, Path.GetFileName(project) & ".dll")) With {
            .WorkingDirectory = Folder, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        process = Process.Start(start)
        ' Its own thread reads the output, so that a line is stamped when it comes: the tests run
        ' on the thread pool and hold its threads while they wait, so its callbacks came late.
        reader = New Thread(Sub()
                                Dim text As String = process.StandardOutput.ReadLine()
                                Do Until text Is Nothing
                                    SyncLock lines
                                        lines.Add(text)
                                        times.Add(clock.Elapsed)
                                    End SyncLock
                                    text = process.StandardOutput.ReadLine()
                                Loop
                            End Sub) With {.IsBackground = True}
        reader.Start()
    End Sub

    Private Shared Function FindRoot() As String
        Dim folder As New DirectoryInfo(AppContext.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(folder.FullName, "stubs"))
            folder = folder.Parent
        Loop
        Return folder.FullName
    End Function

    Public Sub Send(ParamArray input As String())
        For Each line As String In input
            process.StandardInput.WriteLine(line)
        Next
        process.StandardInput.Flush()
    End Sub

    ' Ends the input and waits for the program to end; returns all its output lines.
    Public Function Finish() As List(Of String)
        process.StandardInput.Close()
        Assert.True(process.WaitForExit(60000), "the program did not end")
        reader.Join()
        Return Output
    End Function

    Public ReadOnly Property Output As List(Of String)
        Get
            SyncLock lines
                Return New List(Of String)(lines)
            End SyncLock
        End Get
    End Property

    ' Waits until count output lines end with the text, and returns the index of the last one.
    Public Function WaitFor(text As String, Optional count As Integer = 1, Optional seconds As Integer = 40) As Integer
        Dim deadline As TimeSpan = clock.Elapsed + TimeSpan.FromSeconds(seconds)
        Do
            SyncLock lines
                Dim seen As Integer = 0
                For index As Integer = 0 To lines.Count - 1
                    If lines(index).EndsWith(text) Then seen += 1
                    If seen = count Then Return index
                Next
            End SyncLock
            If clock.Elapsed > deadline Then Assert.Fail("no " & text & " x" & count & " in:" & vbLf & String.Join(vbLf, Output))
            Thread.Sleep(50)
        Loop
    End Function

    ' The output line at index, once it has come.
    Public Function Line(index As Integer) As String
        Dim deadline As TimeSpan = clock.Elapsed + TimeSpan.FromSeconds(10)
        Do Until Output.Count > index
            If clock.Elapsed > deadline Then Assert.Fail("no line " & index & " in:" & vbLf & String.Join(vbLf, Output))
            Thread.Sleep(50)
        Loop
        Return Output(index)
    End Function

    ' When the output line at index came.
    Public Function TimeOf(index As Integer) As TimeSpan
        SyncLock lines
            Return times(index)
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not process.HasExited Then process.Kill()
        reader.Join()
        process.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class
