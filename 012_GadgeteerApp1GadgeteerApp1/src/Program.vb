' Reads a text file from an SD card at startup, turns each uppercase letter into the short and
' long beep pattern of International Morse code, and plays the whole sequence once on a speaker.
' Main sets up the mainboard, then the modules, then calls ProgramStarted before handing control
' to Run, so the card and speaker objects exist by the time the text is read and the melody is
' built. ReadFromFile supplies the text. ProgramStarted appends notes to a single Melody as it
' walks the characters, and one Play call sends the finished melody to the speaker.
Imports Gadgeteer.Modules.Edu.Ghi
Imports Gadgeteer.Modules.GHIElectronics
Imports Microsoft.SPOT
Imports GT = Gadgeteer

Public Class Program
    Inherits GT.Program

    ''' <summary>
    ''' These module objects are created once in InitializeModules. ReadFromFile uses sdCard and
    ''' ProgramStarted uses tunes, so both depend on that call running first.
    ''' </summary>
    Private WithEvents sdCard As GT.Modules.GHIElectronics.SDCard
    Private WithEvents usbClientSP As GT.Modules.GHIElectronics.UsbClientSP
    Private WithEvents tunes As GT.Modules.Edu.Ghi.Speaker

    ''' <summary>
    ''' Shadows the base Mainboard with a typed view. The getter casts whatever the base holds to
    ''' FEZCerberus, and the setter stores straight into the base so other Gadgeteer code sees the
    ''' same board.
    ''' </summary>
    Protected Shared Shadows Property Mainboard As Global.GHIElectronics.Gadgeteer.FEZCerberus
        Get
            Return CType(GT.Program.Mainboard, Global.GHIElectronics.Gadgeteer.FEZCerberus)
        End Get
        Set(value As Global.GHIElectronics.Gadgeteer.FEZCerberus)
            GT.Program.Mainboard = value
        End Set
    End Property

    ' This method is run when the mainboard is powered up or reset.   
    Public Shared Sub Main()
        ' The mainboard must be assigned before any module is constructed, since modules are bound
        ' to sockets on it. Run comes last and hands control to the Gadgeteer program loop.
        Mainboard = New Global.GHIElectronics.Gadgeteer.FEZCerberus()
        Dim TheProgram As New Program
        TheProgram.InitializeModules()
        TheProgram.ProgramStarted()
        TheProgram.Run()
    End Sub

    Private Sub InitializeModules()
        ' The arguments are socket numbers on the mainboard, so they must match where each module
        ' is physically plugged in.
        tunes = New GT.Modules.Edu.Ghi.Speaker(4)
        sdCard = New GT.Modules.GHIElectronics.SDCard(7)
        usbClientSP = New GT.Modules.GHIElectronics.UsbClientSP(8)
    End Sub


    Public Sub ProgramStarted()
        ' One melody collects every note for the whole text, so the message plays as a single
        ' continuous piece rather than letter by letter.
        Dim song As New GT.Modules.Edu.Ghi.Melody
        Debug.Print("Program Started")
        Dim Text As String
        Text = ReadFromFile()
        ' Matching is case-sensitive and only A to Z have cases, so lowercase letters, digits,
        ' spaces and punctuation add no tones, though each still receives the trailing gap below.
        ' An empty string, as returned when no card is present, leaves the melody empty.
        For i As Integer = 0 To Text.Length - 1
            Debug.Print(Text(i))
            Select Case Text(i)
                ' Each letter is a run of tone-then-silence pairs. A duration of 300 marks a short
                ' element and 900 a long one, three times as long, and a zero-frequency entry of
                ' 300 separates elements. For example, A is short, gap, long, gap, which adds up
                ' to 1800 units of time.
                Case "A"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "B"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "C"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "D"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "E"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "F"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "G"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "H"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "I"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "J"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "K"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "L"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "M"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "N"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "O"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "P"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "Q"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "R"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "S"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                Case "T"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "U"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "V"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "W"c
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "X"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "Y"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                Case "Z"c
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 900)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)
                    song.Add(300, 300)
                    song.Add(0, 300)

            End Select
            ' This extra silence follows every character, including unmatched ones. Combined with
            ' the final 300 gap from the letter, it makes a 1200 pause between letters.
            song.Add(0, 900)

        Next
        ' Playback happens once, after the whole text has been converted, and nothing here repeats
        ' it.
        tunes.Play(song)
    End Sub
    Private Function ReadFromFile() As String
        Dim ChrData As Byte()
        Dim Text As String = ""
        Dim TheSDCard As GT.StorageDevice = sdCard.GetStorageDevice
        ' When no card is detected, the method prints guidance and returns the empty string, which
        ' ProgramStarted turns into an empty melody.
        If sdCard.IsCardInserted Then
            ' Reads all of word.txt into one byte array, so the file must fit in the board's
            ' memory.
            ChrData = TheSDCard.ReadFile("word.txt")
            ' The bytes are decoded as UTF-8. Characters outside A to Z, including any line ending
            ' at the end of the file, fall through the letter cases and add only the
            ' inter-character gap.
            Text = New String(System.Text.Encoding.UTF8.GetChars(ChrData))
        Else
            Debug.Print("There is a problem with your SD Card")
            Debug.Print("Make sure it is inserted correctly into the SD Card module")
        End If

        Return Text

    End Function

End Class
