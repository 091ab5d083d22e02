''' <summary>
''' Plain holder for an error number, line, name and filename, stored unchanged.
''' </summary>
Public Class cMacroError

    'data members
    Public m_nError As Integer
    Public m_nLine As Integer
    Public m_szName As String
    Public m_szFilename As String

    'public methods
    Public Sub New(ByVal nError As Integer, ByVal nLine As Integer, ByVal szName As String, ByVal szFilename As String)

        'call our base class constructor
        MyBase.New()

        'set the data members
        m_nError = nError
        m_nLine = nLine
        m_szName = szName
        m_szFilename = szFilename

    End Sub

End Class
