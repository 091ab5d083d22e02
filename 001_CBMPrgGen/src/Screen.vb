''' <summary>
''' Pairs a character code byte with a colour byte, and Screen holds one such cell.
''' </summary>
Public Class Character
    Property charCode As Byte
    Property charColour As Byte
End Class

Public Class Screen

    Property Character As Character

End Class
