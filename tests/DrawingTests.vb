''' <summary>
''' Runs the drawing program with no input and checks each shape it draws, in order: a blue-outlined
''' square with two roof lines meeting at 70,10, a red window, a magenta door, and an orange figure
''' of four lines with a filled square head.
''' </summary>
Public Class DrawingTests
    <Fact>
    Public Sub DrawsTheHouseAndTheFigure()
        Using drawing As New Device("010_DrawingDrawing/src/DrawingDrawing")
            ' Finish closes the input at once, so this list must be everything the program prints
            ' before it ends.
            Assert.Equal({"Program Started",
                          "Display_N18[6] DisplayRectangle Blue 4 White 30 30 80 80",
                          "Display_N18[6] DisplayLine Blue 2 30 30 70 10",
                          "Display_N18[6] DisplayLine Blue 2 70 10 110 30",
                          "Display_N18[6] DisplayRectangle Red 2 White 40 40 15 15",
                          "Display_N18[6] DisplayRectangle Yellow 2 Magenta 60 70 18 40",
                          "Display_N18[6] DisplayLine Orange 2 91 86 91 97",
                          "Display_N18[6] DisplayLine Orange 2 91 97 86 106",
                          "Display_N18[6] DisplayLine Orange 2 91 97 96 106",
                          "Display_N18[6] DisplayLine Orange 2 84 91 98 91",
                          "Display_N18[6] DisplayRectangle Orange 1 Orange 86 76 9 9"}, drawing.Finish())
        End Using
    End Sub
End Class
