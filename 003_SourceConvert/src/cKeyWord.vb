Option Compare Text

''' <summary>
''' Pairs a keyword with its token; the prefix byte defaults to zero. A keyword may carry its
''' abbreviation (e.g. "reS" for RESTORE); an abbreviation entry carries the keyword it stands for.
''' </summary>
Public Class cKeyWord
    Public m_szKeyword As String
    Public m_nToken As Integer
    Public m_byPrefix As Byte
    Public m_szAbbreviation As String = ""

    Public Sub New(ByVal szKeyword As String, ByVal nToken As Integer, Optional ByVal byPrefix As Byte = 0)
        m_szKeyword = szKeyword
        m_nToken = nToken
        m_byPrefix = byPrefix
    End Sub

    Public Sub New(ByVal szKeyword As String, ByVal nToken As Integer, ByVal szAbbreviation As String)
        Me.New(szKeyword, nToken, 0, szAbbreviation)
    End Sub

    ''' <summary>
    ''' The prefix is taken as Integer so that a call with an Integer prefix and no abbreviation
    ''' finds this constructor rather than two equally narrowing ones.
    ''' </summary>
    Public Sub New(ByVal szKeyword As String, ByVal nToken As Integer, ByVal nPrefix As Integer, Optional ByVal szAbbreviation As String = "")
        m_szKeyword = szKeyword
        m_nToken = nToken
        m_byPrefix = CByte(nPrefix)
        m_szAbbreviation = szAbbreviation
    End Sub
End Class
