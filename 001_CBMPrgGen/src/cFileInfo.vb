''' <summary>
''' Holds one file name together with the names of labels, variables and macros added for that file.
''' The constructor creates all three lists, so the Add methods work at once. Labels, Variables and
''' Macros return the stored lists themselves, so changes through them affect this object.
''' </summary>
Public Class cFileInfo
    Private m_szFileName As String

    Public Property FileName() As String
        Get
            Return m_szFileName
        End Get
        Set(value As String)
            m_szFileName = value
        End Set
    End Property

    Public m_cLabels As List(Of String)
    Public m_cVars As List(Of String)
    Public m_cMacros As List(Of String)

    Public Sub AddLabel(ByVal szLabel As String)
        m_cLabels.Add(szLabel)
    End Sub

    Public Sub AddMacro(ByVal szMacro As String)
        m_cMacros.Add(szMacro)
    End Sub

    Public Sub AddVariable(ByVal szVariable As String)
        m_cVars.Add(szVariable)
    End Sub

    Public Sub New(ByVal szFileName As String)
        m_szFileName = szFileName
        m_cLabels = New List(Of String)
        m_cVars = New List(Of String)
        m_cMacros = New List(Of String)
    End Sub

    Public Function Labels() As List(Of String)
        Return m_cLabels
    End Function

    Public Function Variables() As List(Of String)
        Return m_cVars
    End Function

    ''' <summary>
    ''' Replaces the variable list with the caller's list object, so later changes to either are
    ''' shared.
    ''' </summary>
    Public Sub SetVariables(ByVal cList As List(Of String))
        m_cVars = cList
    End Sub

    Public Function Macros() As List(Of String)
        Return m_cMacros
    End Function

End Class
