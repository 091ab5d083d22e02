''' <summary>
''' Record for one token's text, code, start and end positions and flags; callers set every field
''' except start and end after construction.
''' </summary>
Public Class CToken

    Public sToken As String
    Public sHashToken As String
    Public nToken As Integer
    Public m_nStart As Integer
    Public m_nEnd As Integer
    Public m_nLength As Integer
    Public m_bValidToken As Boolean
    Public m_bQuoteString As Boolean
    Public m_bHasSpaceAfter As Boolean

    ''' <summary>
    ''' Leaves m_nLength at 0 and m_bHasSpaceAfter at False until a caller assigns them.
    ''' </summary>
    Public Sub New(nStart As Integer, nEnd As Integer)

        m_nStart = nStart
        m_nEnd = nEnd
        m_bValidToken = False
        m_bQuoteString = False

    End Sub

End Class
