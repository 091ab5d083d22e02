''' <summary>
''' Holds a label, an Int32 address and an optional comment, set by the constructor and kept in
''' public fields that callers can still change.
''' </summary>
Public Class cWatch
    '--------------------------------------------------------------------------------------------------
    Public Sub New(szLabel As String, nAddress As Int32, Optional szComment As String = "")
        Me.m_nAddress = nAddress
        Me.m_szLabel = szLabel
        Me.m_szComment = szComment
    End Sub

    '--------------------------------------------------------------------------------------------------
    Public m_nAddress As Int32
    Public m_szLabel As String
    Public m_szComment As String
End Class
