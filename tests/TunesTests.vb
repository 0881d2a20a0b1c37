''' <summary>
''' Tests run two builds and check that each emits exactly "Program Started" and one Tunes play
''' command. The command lists its notes as pairs such as 261/600.
''' </summary>
Public Class TunesTests
    <Fact>
    Public Sub HappyBirthdayPlaysItsTwentyFiveNotes()
        Using song As New Device("007_GadgeteerApp1/src/App")
            ' There are twenty-five pairs, and the last one holds for 1800.
            Assert.Equal({"Program Started",
                          "Tunes[4] Play 261/300 261/300 293/600 261/600 349/600 329/1200 261/300 261/300 293/600 261/600 392/600 349/1200 " &
                          "261/300 261/300 523/600 440/600 349/600 329/600 293/1200 466/300 466/300 440/600 349/600 392/600 349/1800"},
                         song.Finish())
        End Using
    End Sub

    <Fact>
    Public Sub TheScalePlaysUpAndDown()
        Using scale As New Device("007_GadgeteerApp1/src/Tunes/Tunes")
            ' There are eight pairs up and eight down, so the top pair, 523/600, is played twice
            ' in a row.
            Assert.Equal({"Program Started",
                          "Tunes[4] Play 261/600 293/600 329/600 349/600 392/600 440/600 493/600 523/600 " &
                          "523/600 493/600 440/600 392/600 349/600 329/600 293/600 261/600"},
                         scale.Finish())
        End Using
    End Sub
End Class
