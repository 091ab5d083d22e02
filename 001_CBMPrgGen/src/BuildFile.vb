''' <summary>
''' Holds one file's build settings: a file name, a build order number, start and end addresses, and
''' a flag for whether it is included. The constructor takes all five values at once, and each
''' property then reads or replaces its private field directly. Values are stored exactly as given,
''' so the calling code must keep any ordering between the start and end addresses or among build
''' order numbers.
''' </summary>
Public Class BuildFile
    Private m_szFileName As String
    Private m_nBuildOrder As Integer
    Private m_nStartAddress As Integer
    Private m_nEndAddress As Integer
    Private m_bIncluded As Boolean

    Public Property FileName As String
        Set(value As String)
            m_szFileName = value
        End Set
        Get
            Return m_szFileName
        End Get
    End Property

    Public Property BuildOrder As Integer
        Set(value As Integer)
            m_nBuildOrder = value
        End Set
        Get
            Return m_nBuildOrder
        End Get
    End Property

    Public Property StartAddress As Integer
        Set(value As Integer)
            m_nStartAddress = value
        End Set
        Get
            Return m_nStartAddress
        End Get
    End Property

    Public Property EndAddress As Integer
        Set(value As Integer)
            m_nEndAddress = value
        End Set
        Get
            Return m_nEndAddress
        End Get
    End Property

    Public Property Included As Boolean
        Set(value As Boolean)
            m_bIncluded = value
        End Set
        Get
            Return m_bIncluded
        End Get
    End Property

    Public Sub New(ByVal szFilename As String, ByVal nBuildOrder As Integer, ByVal nStartAddress As Integer, ByVal nEndAddress As Integer, ByVal bIncluded As Boolean)
        m_szFileName = szFilename
        m_nBuildOrder = nBuildOrder
        m_nStartAddress = nStartAddress
        m_nEndAddress = nEndAddress
        m_bIncluded = bIncluded
    End Sub
End Class
