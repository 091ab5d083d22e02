''' <summary>
''' Holds a validity flag, a byte count and a raw byte buffer, with no logic of its own.
''' </summary>
Public Class CSpriteData
    Public bValid As Boolean
    Public nCount As Byte
    ''' <summary>
    ''' The upper bound is inclusive, so this array has 257 elements, indices 0 to 256.
    ''' </summary>
    Public byData(256) As Byte
End Class
