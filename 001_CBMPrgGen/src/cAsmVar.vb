''' <summary>
''' Holds one named variable as a string value with resolved, updated and immediate flags and a line
''' number; the name is set only by a constructor and read through GetVarname, while every other
''' field can be changed through its property.
''' </summary>
Public Class cAsmVar
    Dim m_szVarName As String
    Dim m_szValue As String
    Dim m_bResolved As Boolean
    Dim m_bUpdated As Boolean
    ''' <summary>
    ''' Both constructors start this at 0, together with Updated as False.
    ''' </summary>
    Dim m_nUpdatedLine As Integer
    Dim m_bImmediate As Boolean
    Public Property Immediate() As Boolean
        Get
            Return m_bImmediate
        End Get
        Set(ByVal value As Boolean)
            m_bImmediate = value
        End Set
    End Property
    Public Property Value() As String
        Get
            Return m_szValue
        End Get
        Set(ByVal value As String)
            m_szValue = value
        End Set
    End Property
    Public Property Resolved() As Boolean
        Get
            Return m_bResolved
        End Get
        Set(ByVal value As Boolean)
            m_bResolved = value
        End Set
    End Property
    Public Property Updated() As Boolean
        Get
            Return m_bUpdated
        End Get
        Set(ByVal value As Boolean)
            m_bUpdated = value
        End Set
    End Property
    Public Property UpdatedLine() As Integer
        Get
            Return m_nUpdatedLine
        End Get
        Set(ByVal value As Integer)
            m_nUpdatedLine = value
        End Set
    End Property
    Public ReadOnly Property GetVarname() As String
        Get
            Return m_szVarName
        End Get
    End Property

    ''' <summary>
    ''' Starts the variable unresolved; a three-argument call such as New(name, value, True) binds
    ''' here and sets Immediate, not Resolved.
    ''' </summary>
    Public Sub New(ByVal szVarName As String, _
                   ByVal szValue As String, _
                   Optional ByVal bImmediate As Boolean = False)
        m_szVarName = szVarName
        m_szValue = szValue
        m_bResolved = False
        m_bUpdated = False
        m_nUpdatedLine = 0
        m_bImmediate = bImmediate
    End Sub
    ''' <summary>
    ''' Differs from the first constructor only in letting the caller choose the initial Resolved
    ''' state instead of False.
    ''' </summary>
    Public Sub New(ByVal szVarName As String, _
               ByVal szValue As String, _
               ByVal bResolved As Boolean, _
               Optional ByVal bImmediate As Boolean = False)
        m_szVarName = szVarName
        m_szValue = szValue
        m_bResolved = bResolved
        m_bUpdated = False
        m_nUpdatedLine = 0
        m_bImmediate = bImmediate
    End Sub

End Class
