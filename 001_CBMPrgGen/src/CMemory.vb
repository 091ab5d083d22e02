''' <summary>
''' The 64K of memory that builds to memory and the editors' exports write to, and that the memory
''' viewer shows.
''' </summary>
Public Class CMemory

    Public m_byRAM(65535) As Byte

    ''' <summary>
    ''' Set by whoever writes to m_byRAM; the memory viewer redraws and clears it.
    ''' </summary>
    Public Property Updated As Boolean

    ''' <summary>
    ''' The address of the first run of byBytes at or after nStartAddress, or -1 when there is none.
    ''' </summary>
    Public Function FindBytes(ByVal nStartAddress As Integer, ByVal byBytes() As Byte) As Integer
        If byBytes Is Nothing OrElse byBytes.Length = 0 Then Return -1
        For nAddress As Integer = nStartAddress To m_byRAM.Length - byBytes.Length
            Dim bFound As Boolean = True
            For nIdx As Integer = 0 To byBytes.Length - 1
                If m_byRAM(nAddress + nIdx) <> byBytes(nIdx) Then
                    bFound = False
                    Exit For
                End If
            Next
            If bFound Then Return nAddress
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Writes values from nStartAddress on; values past the end of memory are dropped.
    ''' </summary>
    Public Sub SetBytes(ByVal nStartAddress As Integer, ByVal cValues As Collection)
        Dim nAddress As Integer = nStartAddress
        For Each nValue As Integer In cValues
            If nAddress > 65535 Then Exit For
            m_byRAM(nAddress) = CByte(nValue)
            nAddress += 1
        Next
        Updated = True
    End Sub

End Class
