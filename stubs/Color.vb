' Stand-in for the device: the colours that the programs draw with, printed by name.
Namespace Gadgeteer
    Public Enum Color
        Red
        Blue
        Green
        Yellow
        White
        Black
        Cyan
        Magenta
        Orange
    End Enum
End Namespace
