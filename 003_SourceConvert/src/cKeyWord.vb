Option Compare Text

''' <summary>
''' Pairs a keyword with its token; the prefix byte defaults to zero.
''' </summary>
Public Class cKeyWord
    Public m_szKeyword As String
    Public m_nToken As Integer
    Public m_byPrefix As Byte

    Public Sub New(ByVal szKeyword As String, ByVal nToken As Integer, Optional ByVal byPrefix As Byte = 0)
        m_szKeyword = szKeyword
        m_nToken = nToken
        m_byPrefix = byPrefix
    End Sub
End Class
