''' <summary>
''' Maps one character to its PETSCII value and its poke value.
''' </summary>
Public Class cCharMapEntry
    Public chChar As Char
    Public nPETSCIIVal As Byte
    Public nPokeVal As Byte
End Class
