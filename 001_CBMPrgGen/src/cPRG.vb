''' <summary>
''' Collects the bytes of a program image in a 65536-byte buffer through AddByte, which also keeps a
''' running byte sum in m_nActualChecksum. GetPC gives the next write offset, counted from the start
''' of the buffer and not from m_nStartAddress. Clear resets the size and the sum but leaves the old
''' bytes in place. ChecksumCorrect passes whenever no expected sum is set (0). Checksum recomputes
''' the sum in hex, so bytes 1, 2 and 255 give "0x00000102".
''' </summary>
Public Class cPrg
    Public m_byBuffer(65535) As Byte
    Public m_nSize As Integer
    Public m_nStartAddress As Integer
    Public m_nActualChecksum As Integer
    Public m_nExpectedChecksum As Integer
    Public m_nRelocDelta As Integer
    Public m_szFilename As String

    Public Sub New(ByVal nStartAddress As Integer)
        m_nStartAddress = nStartAddress
        m_nSize = 0
        m_nActualChecksum = 0
        m_nExpectedChecksum = 0 ' to fix checksum error message on loading
        m_nRelocDelta = 0

    End Sub
    Public Sub AddByte(ByVal byByte As Byte)
        m_byBuffer(m_nSize) = byByte
        m_nSize += 1
        m_nActualChecksum += byByte
    End Sub
    Public Sub Clear()
        m_nSize = 0
        m_nActualChecksum = 0
    End Sub
    Public Function GetPC()
        Return m_nSize
    End Function

    Public Function ChecksumCorrect() As Boolean
        ' no expected checksum set, so there is nothing to check
        If m_nExpectedChecksum = 0 Then Return True

        If m_nActualChecksum = m_nExpectedChecksum Then
            Return True
        Else
            Return False
        End If

    End Function
    Public Function Checksum() As String
        Dim nChecksum As Integer = 0

        For i = 0 To m_nSize - 1
            nChecksum += m_byBuffer(i)
        Next

        Return "0x" & nChecksum.ToString("X8")
    End Function

End Class
