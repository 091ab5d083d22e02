''' <summary>
''' Holds a label, its scope and its replacement label, stored exactly as passed.
''' </summary>
Public Class cCheapLabel

    'data members
    Public m_szScope As String
    Public m_szLabel As String
    Public m_szReplaceLabel As String

    'public methods
    Public Sub New(ByVal szScope As String, ByVal szLabel As String, ByVal szReplaceLabel As String)

        'call our base class constructor
        MyBase.New()

        'set data members
        m_szScope = szScope
        m_szLabel = szLabel
        m_szReplaceLabel = szReplaceLabel

    End Sub

End Class
