''' <summary>
''' Holds the state of one project file: its name, its location, a full path built from them, its
''' type, its open, saved and build flags, collapsed blocks, breakpoints, bookmarks and an optional
''' editor window. The five constructors build this state from different inputs: a location to join,
''' a bare name, the project's location, an existing window, or restored state. FullName and
''' SaveFileName both work from the stored full path, and SaveFileName also uses the location.
''' GetLines prefers the window's text over the disk file.
''' </summary>
Public Class SourceFile
    Private m_Name As String
    Private m_PrgName As String
    Private m_Location As String
    Private m_FullName As String
    Private m_Type As Constants.sourceFileType
    Private m_bOpen As Boolean
    Private m_bFileSaved As Boolean
    Private m_bIncludeInBuild As Boolean
    Private m_lCollapsedBlocks As List(Of Integer)
    ''' <summary>
    ''' This is public and can be replaced wholesale by SetBreakpoints, so other code may hold the
    ''' same Collection.
    ''' </summary>
    Public m_cBreakpoints As Collection
    Public m_frmProgram As frmProgram
    Public m_bScanned As Boolean
    Public m_bTopMost As Boolean
    Public m_lBookmarks As List(Of Integer)

    ''' <summary>
    ''' m_bOpen is not set here, so the file starts closed.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal location As String, ByVal type As Integer)
        m_Name = name
        m_PrgName = ""
        m_Location = location
        m_Type = type
        m_bFileSaved = True
        m_bIncludeInBuild = My.Settings.cfgAutoAddFilesToBuild
        m_lCollapsedBlocks = New List(Of Integer)
        m_cBreakpoints = New Collection
        m_frmProgram = Nothing
        ' Joins without doubling the separator: "C:\proj\" or "C:\proj" with "a.bas" both give
        ' "C:\proj\a.bas".
        If m_Location.EndsWith("\") Then
            m_FullName = m_Location & m_Name
        Else
            m_FullName = m_Location & "\" & m_Name
        End If
        m_bTopMost = False
        m_lBookmarks = New List(Of Integer)
    End Sub

    ''' <summary>
    ''' The full name is the name exactly as passed, with no location joined, and the build flag is
    ''' always False.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal location As String, ByVal type As Integer, ByVal bInc As Boolean, ByVal bDummy As Boolean)
        m_Name = name
        m_PrgName = ""
        m_Location = location
        m_Type = type
        m_bOpen = False
        m_bFileSaved = True
        m_bIncludeInBuild = False
        m_lCollapsedBlocks = New List(Of Integer)
        m_cBreakpoints = New Collection
        m_frmProgram = Nothing
        m_FullName = m_Name
        m_bTopMost = False
        m_lBookmarks = New List(Of Integer)
    End Sub

    Public Sub New(ByVal name As String, ByVal location As String, ByVal type As Integer, ByVal bFileOpen As Boolean)
        m_Name = name
        m_PrgName = ""
        ' The stored location comes from the project, but the full name below is built from the
        ' location parameter.
        m_Location = frmMain.m_project.Location
        m_Type = type
        m_bOpen = bFileOpen
        m_bFileSaved = True
        ' Text, SIDSettings and Binary files keep the default False for the build flag whatever the
        ' setting says.
        If Not (type = Constants.sourceFileType.Text Or type = Constants.sourceFileType.SIDSettings Or type = Constants.sourceFileType.Binary) Then
            m_bIncludeInBuild = My.Settings.cfgAutoAddFilesToBuild
        End If
        m_lCollapsedBlocks = New List(Of Integer)
        m_cBreakpoints = New Collection
        m_frmProgram = Nothing
        ' A name containing ":\" is treated as an absolute path and used unchanged.
        If m_Name.Contains(":\") Then m_FullName = m_Name Else m_FullName = location & "\" & m_Name
        ' When the full name lies under the stored location, this replaces the name passed in with
        ' text cut from the full name.
        If m_FullName.StartsWith(m_Location, StringComparison.OrdinalIgnoreCase) Then FileName = m_FullName.Remove(0, m_Location.Length - 1)
        m_bTopMost = False
        m_lBookmarks = New List(Of Integer)
    End Sub

    Public Sub New(ByVal programForm As frmProgram, ByVal name As String, ByVal location As String, ByVal type As Integer, ByVal bFileOpen As Boolean, ByVal bIncludeInBuild As Boolean)
        m_Name = name
        m_PrgName = ""
        m_Location = location
        m_Type = type
        m_bOpen = bFileOpen
        m_bFileSaved = True
        m_bIncludeInBuild = bIncludeInBuild
        m_lCollapsedBlocks = New List(Of Integer)
        m_cBreakpoints = New Collection
        m_frmProgram = programForm
        ' The full name comes from the window, not from name and location.
        m_FullName = programForm.Fullname
        m_bTopMost = False
        m_lBookmarks = New List(Of Integer)
    End Sub

    Public Sub New(ByVal name As String, ByVal location As String, ByVal type As Integer, ByVal bFileOpen As Boolean, ByVal bIncludeInBuild As Boolean, ByVal lRegionList As List(Of Integer), ByVal cBreakpointList As Collection, ByVal bTopMost As Boolean, ByVal lBookmarks As List(Of Integer), ByVal szPrgName As String)
        m_Name = name
        m_PrgName = szPrgName
        m_Location = location
        m_Type = type
        m_bOpen = bFileOpen
        m_bFileSaved = True
        m_bIncludeInBuild = bIncludeInBuild
        ' The region and bookmark lists are kept by reference, so the caller's lists and this
        ' object share contents.
        m_lCollapsedBlocks = lRegionList
        m_cBreakpoints = New Collection
        ' The breakpoints are copied into a new Collection. Every item must be a cBreakpoint, or
        ' the loop's cast fails.
        For Each oBP As CBMPrgGen.cBreakpoint In cBreakpointList
            m_cBreakpoints.Add(oBP)
        Next
        If m_Location.EndsWith("\") Then
            m_FullName = m_Location & m_Name
        Else
            m_FullName = m_Location & "\" & m_Name
        End If
        m_bTopMost = bTopMost
        m_lBookmarks = lBookmarks
    End Sub

    Sub ClearRegions()
        m_lCollapsedBlocks.Clear()
    End Sub

    ''' <summary>
    ''' Appends with no duplicate check. Use ClearRegions first to rebuild the list.
    ''' </summary>
    WriteOnly Property AddRegion As Integer
        Set(value As Integer)
            m_lCollapsedBlocks.Add(value)
        End Set
    End Property

    ReadOnly Property Regions As List(Of Integer)
        Get
            ' Returns the live list, so changes made by callers alter this file's regions.
            Return m_lCollapsedBlocks
        End Get
    End Property

    Public Property Topmost As Boolean
        Get
            Return m_bTopMost
        End Get
        Set(value As Boolean)
            m_bTopMost = value
        End Set
    End Property

    Public Property IncludeInBuild As Boolean
        Get
            Return m_bIncludeInBuild
        End Get
        Set(ByVal bIncludeInBuild As Boolean)
            m_bIncludeInBuild = bIncludeInBuild
        End Set
    End Property

    Public Property FileSaved As Boolean
        Get
            Return m_bFileSaved
        End Get
        Set(ByVal bFileSaved As Boolean)
            m_bFileSaved = bFileSaved
        End Set
    End Property

    Public Property FileOpen As Boolean
        Get
            Return m_bOpen
        End Get
        Set(ByVal value As Boolean)
            m_bOpen = value
        End Set
    End Property

    Public Property PrgName As String
        Get
            Return m_PrgName
        End Get
        Set(ByVal newPrgName As String)
            m_PrgName = newPrgName
        End Set
    End Property

    Public Property FullName As String
        Get
            If frmMain.m_project.NewProjectStructure Then
                ' Only the returned text is normalized. Two passes turn four backslashes into one,
                ' while the single pass below turns four into two.
                Return m_FullName.Replace("\\", "\").Replace("\\", "\")
            Else
                Return m_FullName.Replace("\\", "\")
            End If
        End Get
        Set(ByVal newFullname As String)
            m_FullName = newFullname
        End Set
    End Property

    Public Property FileName As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    ReadOnly Property SaveFileName As String
        Get
            ' This is a case-sensitive substring test. With location "C:\proj", "C:\proj\a.bas"
            ' has 13 − 7 = 6 characters kept, giving "\a.bas".
            If m_FullName.Contains(m_Location) Then
                SaveFileName = Right(m_FullName, m_FullName.Length() - m_Location.Length)
            Else
                SaveFileName = m_FullName
            End If
            ' This works on the raw stored path, not on the normalized FullName.
            SaveFileName = Replace(SaveFileName, "\\", "\")
            ' A location with a trailing "\" leaves "a.bas", so a leading separator is added and
            ' the result is always rooted.
            If Not SaveFileName.StartsWith("\") Then SaveFileName = "\" + SaveFileName
        End Get
    End Property

    Public Property FileLocation As String
        Get
            Return m_Location
        End Get
        Set(ByVal value As String)
            m_Location = value
        End Set
    End Property

    Public Property FileType As Integer
        Get
            Return m_Type
        End Get
        Set(ByVal value As Integer)
            m_Type = value
        End Set
    End Property

    Sub SetBreakpoints(ByVal cBreakpoints As Collection)
        ' Stores the given Collection itself, not a copy.
        m_cBreakpoints = cBreakpoints
    End Sub

    ''' <summary>
    ''' The file's lines: the open window's text, else the file on disk; Nothing when neither is
    ''' there.
    ''' </summary>
    Public Function GetLines() As String()
        ' The window's text is used even when a copy exists on disk.
        If m_frmProgram IsNot Nothing Then Return GetActiveText(m_frmProgram)
        If IO.File.Exists(FullName) Then Return IO.File.ReadAllLines(FullName)
        Return Nothing
    End Function
End Class
