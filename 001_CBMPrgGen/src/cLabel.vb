''' <summary>
''' A named address with its scope, defining file, relocation value and export flag.
''' </summary>
Public Class cLabel
	Private m_szLabel As String
	Private m_nAddress As Integer
	Private m_bResolved As Boolean
	Private m_szScope As String		' This handles the scope so that we can work out which label to use if more than one has 
	' the same name.
	Private m_szFileScope As String		' In which file was this label defined?
	Private m_bExport As Boolean
	Private m_nRelocScope As Integer	' 0  If this label should not be relocated, otherwise can be offset


	Property Export() As Boolean
		Get
			Return m_bExport
		End Get
		Set(ByVal value As Boolean)
			m_bExport = value
		End Set
	End Property

	Property Resolved() As Boolean
		Get
			Return m_bResolved
		End Get
		Set(ByVal Value As Boolean)
			m_bResolved = Value
		End Set
	End Property

	Property FileScope() As String
		Get
			Return m_szFileScope
		End Get
		Set(ByVal value As String)
			m_szFileScope = value
		End Set
	End Property

	Property Scope() As String
		Get
			Return m_szScope
		End Get
		Set(ByVal value As String)
			m_szScope = value
		End Set
	End Property

	Property RelocScope() As Integer
		Get
			Return m_nRelocScope
		End Get
		Set(ByVal value As Integer)
			m_nRelocScope = value
		End Set
	End Property

	ReadOnly Property GetLabel() As String
		Get
			Return m_szLabel
		End Get
	End Property

	''' <summary>
	''' Setting the address leaves Resolved unchanged, so it must be set separately.
	''' </summary>
	WriteOnly Property SetAddress() As Integer
		Set(ByVal Value As Integer)
			m_nAddress = Value
		End Set
	End Property

	ReadOnly Property GetAddress() As Integer
		Get
			Return m_nAddress
		End Get
	End Property

	''' <summary>
	''' Every new label starts unresolved, whatever address is given.
	''' </summary>
	Public Sub New(ByVal szLabel As String, ByVal nAddress As Integer, ByVal szScope As String, ByVal szFileScope As String, ByVal nRelocScope As Integer, Optional ByVal bExport As Boolean = False)
		MyBase.New()
		m_szLabel = szLabel
		m_nAddress = nAddress
		m_bResolved = False
		m_szScope = szScope
		m_szFileScope = szFileScope
		m_bExport = bExport
		m_nRelocScope = nRelocScope
	End Sub

	' Copy Constructor
	Public Sub New(ByVal lbl As cLabel)
		' Copies every field, including Resolved, so the copy can be changed without touching the
		' source.
		MyBase.New()
		m_szLabel = lbl.m_szLabel
		m_nAddress = lbl.m_nAddress
		m_bResolved = lbl.m_bResolved
		m_szScope = lbl.m_szScope
		m_szFileScope = lbl.m_szFileScope
		m_bExport = lbl.m_bExport
		m_nRelocScope = lbl.m_nRelocScope
	End Sub

End Class
