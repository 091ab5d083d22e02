''' <summary>
''' Converts single characters between two Commodore byte encodings by fixed range offsets. The two
''' conversions are not inverses for every code: byte 0 gives 64, which converts back to 64.
''' </summary>
Module Common

#Region "PETASCII Conversion Function"
    ''' <summary>
    ''' Only the first character of szCode is used. Codes 96-127 drop by 32, 0-95 pass through, and
    ''' codes above 127 drop by 96. Example: "a" (97) gives 65.
    ''' </summary>
    Public Function GetByteFromPETASCII(ByVal szCode As String) As Byte

        Dim nCode As Byte = 0

        ' Asc raises an error on an empty string, so szCode needs at least one character.
        Dim nByteCode As Byte = Asc(szCode)
        Select Case nByteCode
            Case 96 To 127
                nCode = nByteCode - 32
            Case 64 To 95
                nCode = Asc(szCode)
            Case 0 To 63
                nCode = Asc(szCode)
            Case Else
                nCode = nByteCode - 96
        End Select

        Return nCode
    End Function

    ''' <summary>
    ''' Adds 64 to 0-31 and 97-127, adds 32 to 64-95, and turns 96 into 32, so 1 gives 65. Codes
    ''' above 127 return 0.
    ''' </summary>
    Public Function GetPETASCIIFromByte(ByVal ByCode As Byte) As Byte

        Dim nCode As Byte = 0

        Select Case ByCode
            Case 0 To 31
                nCode = ByCode + 64
            Case 32 To 63
                nCode = ByCode
            Case 64 To 95
                nCode = ByCode + 32
            Case 96
                nCode = 32
            Case 97 To 127
                nCode = ByCode + 64
        End Select

        Return nCode
    End Function
#End Region

    Public Enum SourceType
        Develop64 = 0
        Genesis = 1
    End Enum

End Module
