''' <summary>
''' Holds an integer address with a label string and a comment, all set by the constructor and
''' publicly writable afterwards.
''' </summary>
Public Class WatchInfo
    Public m_nAddress As Integer
    Public m_szVarLab As String
    Public m_szComment As String

    Public Sub New(nAddress As Integer, szLabVar As String, szComment As String)
        m_nAddress = nAddress
        m_szVarLab = szLabVar
        m_szComment = szComment
    End Sub

End Class
