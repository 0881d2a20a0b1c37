' Stand-in for the device: the hands on the hardware, read as lines from standard input.
Imports System.Globalization
Imports System.Threading

Namespace Gadgeteer.Interfaces
    Friend Class InputLines
        ' How many numbers each line takes after its word.
        Private Shared ReadOnly Arity As New Dictionary(Of String, Integer) From {
            {"press", 1}, {"joystick", 3}, {"light", 2}, {"wait", 1}}

        ' What a module on a socket does with a line, by "word socket"; only the dispatcher reads it.
        Private Shared ReadOnly Handlers As New Dictionary(Of String, Action(Of Double()))

        Friend Shared Sub Plug(word As String, socket As Integer, handler As Action(Of Double()))
            Handlers(word & " " & socket) = handler
        End Sub

        Friend Shared Sub Start()
            Dim reader As New Thread(AddressOf Read)
            reader.IsBackground = True
            reader.Start()
        End Sub

        Private Shared Sub Read()
            Dim line As String = Console.ReadLine()
            Do Until line Is Nothing OrElse line.Trim() = "quit"
                Dim words As String() = line.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
                Dim numbers(Math.Max(words.Length - 2, 0)) As Double
                Dim count As Integer
                Dim readable As Boolean = words.Length > 0 AndAlso Arity.TryGetValue(words(0), count) AndAlso
                    words.Length = count + 1 AndAlso
                    words.Skip(1).Select(Function(word, i) Double.TryParse(word, NumberStyles.Float, CultureInfo.InvariantCulture, numbers(i))).All(Function(ok) ok)
                Dim text As String = line
                If Not readable Then
                    Program.Queue.Add(Sub() Console.WriteLine("Cannot read the line: " & text))
                ElseIf words(0) = "wait" Then
                    Thread.Sleep(TimeSpan.FromMilliseconds(numbers(0)))
                Else
                    Dim key As String = words(0) & " " & words(1)
                    Program.Queue.Add(Sub()
                                          Dim handler As Action(Of Double()) = Nothing
                                          If Handlers.TryGetValue(key, handler) Then
                                              handler(numbers)
                                          Else
                                              Console.WriteLine("No module on socket " & words(1) & " takes the line: " & text)
                                          End If
                                      End Sub)
                End If
                line = Console.ReadLine()
            Loop
            Program.Queue.Add(Nothing)
        End Sub
    End Class
End Namespace
