''' <summary>
''' One ROM entry point of the CROMDump table: its address as lower-case hex without a prefix
''' (e.g. "ffd2") and its label.
''' </summary>
Public Class CROMRoutine
    Public m_szAddress As String
    Public m_szName As String

    Public Sub New(ByVal szAddress As String, ByVal szName As String)
        m_szAddress = szAddress
        m_szName = szName
    End Sub
End Class
