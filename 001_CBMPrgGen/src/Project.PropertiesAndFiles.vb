Option Explicit On

Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' The project itself: its file (.cbmprj, plain XML), its source files and folders, its options,
''' and the link between its files and the editor windows and the project tree.
''' </summary>
Partial Public Class Project

    Private m_szName As String
    Private m_bProjectLoaded As Boolean
    Private m_bLoadingProject As Boolean
    Private m_frmCurrentSource As frmProgram
    ''' <summary>
    ''' Folders of the project, relative to Location, e.g. "\Assembly Files".
    ''' </summary>
    Private m_lFolders As List(Of String)

    Public szGitFileStatus() As String

#Region "Options"

    Public Property BuildingProject As Boolean
    Public Property ProjectNeedsRebuilding As Boolean = True
    Public Property MixedProject As Boolean
    Public Property HasGitRepository As Boolean
    Public Property Author As String = ""
    Public Property Email As String = ""
    Public Property NewProjectStructure As Boolean = True

    ''' <summary>
    ''' 0 builds the assembly files in the order of their start addresses; 1 keeps the stored order.
    ''' </summary>
    Public Property DetermineBuildOrder As Integer
    Public Property GlobalProjectFiles As Boolean
    Public Property BatchMode As Boolean
    Public Property GenToDisk As Boolean
    Public Property StartPrg As String = ""
    Public Property OutputBinDir As String = ""
    Public Property SuperExpanderBASIC As Boolean
    Public Property PaddingByte As Integer

    Public Property PreBuildEventsEnabled As Boolean
    Public Property PostBuildEventsEnabled As Boolean
    Public Property PostBuildAlways As Boolean
    Public Property PreBuildEvents As String = ""
    Public Property PostBuildEvents As String = ""

    Public Property UsingKick As Boolean
    Public Property KickConfigFile As String = ""
    Public Property KickOutputFile As String = ""
    Public Property KickGenDebugInfo As Boolean

    ''' <summary>
    ''' Cartridge header values. The header length and the version are decimal or hex text as
    ''' cCartridge reads them.
    ''' </summary>
    Public Property CrtSignature As String = "C64 CARTRIDGE   "
    Public Property CrtHeaderLength As String = "40"
    Public Property CrtVersionHigh As String = "1"
    Public Property CrtVersionLow As String = "0"
    Public Property CrtEXROMActive As Boolean
    Public Property CrtGAMEActive As Boolean
    Public Property CrtName As String = ""
    Public Property CrtROMSig As String = "CHIP"
    Public Property CrtChipType As Integer

#End Region

    Public Sub New()
        m_Source = New Collection
        m_cBuildList = New List(Of String)
        m_lFolders = New List(Of String)
        m_szName = ""
        m_Location = ""
        m_szExeName = ""
        m_szD64Name = ""
        m_Target = CType(My.Settings.cfgDefaultTargetSource, Constants.targetMachine)
    End Sub

#Region "Properties"

    ''' <summary>
    ''' The project folder, always ending with "\".
    ''' </summary>
    Public ReadOnly Property Location As String
        Get
            Return m_Location
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return m_szName
        End Get
    End Property

    Public ReadOnly Property ProjectLoaded As Boolean
        Get
            Return m_bProjectLoaded
        End Get
    End Property

    Public Function ProjectOpen() As Boolean
        Return ProjectLoaded
    End Function

    Public Property LoadingProject As Boolean
        Get
            Return m_bLoadingProject
        End Get
        Set(value As Boolean)
            m_bLoadingProject = value
        End Set
    End Property

    Public Property CurrentSource As frmProgram
        Get
            Return m_frmCurrentSource
        End Get
        Set(value As frmProgram)
            m_frmCurrentSource = value
        End Set
    End Property

    Public Property ExeName As String
        Get
            Return m_szExeName
        End Get
        Set(value As String)
            m_szExeName = value
        End Set
    End Property

    Public Property D64Name As String
        Get
            Return m_szD64Name
        End Get
        Set(value As String)
            m_szD64Name = value
        End Set
    End Property

    Public ReadOnly Property TargetMachineType As Constants.targetMachine
        Get
            Return m_Target
        End Get
    End Property

    ''' <summary>
    ''' The target as SetTarget and the target list name it.
    ''' </summary>
    Public ReadOnly Property TargetMachineName As String
        Get
            Return GetTargetName(m_Target)
        End Get
    End Property

    Public Shared Function GetTargetName(ByVal eTarget As Constants.targetMachine) As String
        Select Case eTarget
            Case Constants.targetMachine.VIC20
                Return "VIC 20"
            Case Constants.targetMachine.VIC20_3K
                Return "VIC 20 (3K Exp.)"
            Case Constants.targetMachine.VIC20_8K
                Return "VIC 20 (8K+ Exp.)"
            Case Constants.targetMachine.C128
                Return "C128"
            Case Constants.targetMachine.PETBV2
                Return "PET 2001"
            Case Constants.targetMachine.PETBV4
                Return "PET 4000/9000"
            Case Constants.targetMachine.C16
                Return "C16"
            Case Constants.targetMachine.Plus4
                Return "Plus/4"
            Case Constants.targetMachine.Mega65
                Return "Mega65"
            Case Constants.targetMachine.X16
                Return "Commander X16"
            Case Else
                Return "C64"
        End Select
    End Function

    ''' <summary>
    ''' True while a batch build generates the last assembly file of its list.
    ''' </summary>
    Public ReadOnly Property LastFileToBuild As Boolean
        Get
            Return m_nCurrentFileNumber >= m_cBuildList.Count
        End Get
    End Property

#End Region

#Region "Project file"

    ''' <summary>
    ''' Paths are kept with "\" separators throughout, so a name from a file dialog is turned into
    ''' that form before it is compared with the project's names.
    ''' </summary>
    Public Shared Function NormalisePath(ByVal szPath As String) As String
        Return szPath.Replace("/", "\").Replace("\\", "\")
    End Function

    ''' <summary>
    ''' A new, empty project for the given target, written at once to its file. False, with the
    ''' project left unloaded, when the file cannot be written.
    ''' </summary>
    Public Function NewProject(ByVal szProjectFile As String, ByVal eTarget As Constants.targetMachine) As Boolean
        szProjectFile = NormalisePath(szProjectFile)
        m_szName = Path.GetFileNameWithoutExtension(szProjectFile)
        m_Location = szProjectFile.Substring(0, szProjectFile.LastIndexOf("\") + 1)
        m_Target = eTarget
        SetTarget(TargetMachineName)
        m_szExeName = m_szName & ".prg"
        m_szD64Name = m_szName & ".d64"
        CrtName = m_szName
        m_Source.Clear()
        m_cBuildList.Clear()
        m_lFolders.Clear()
        m_bProjectLoaded = True
        ProjectNeedsRebuilding = True
        If Not SaveProject(False) Then
            m_bProjectLoaded = False
            Return False
        End If
        CreateProjectWatcher()
        Return True
    End Function

    ''' <summary>
    ''' Reads a project file. Returns False, with a message, when the file cannot be read. The
    ''' project is left in its loading state: the caller shows it and then clears LoadingProject.
    ''' </summary>
    Public Function Load(ByVal szProjectFile As String) As Boolean

        Dim xProject As XElement
        Try
            xProject = XDocument.Load(szProjectFile).Root
        Catch ex As Exception
            MessageBox.Show("The project """ & szProjectFile & """ cannot be opened." & vbCrLf & ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        m_bLoadingProject = True
        szProjectFile = NormalisePath(szProjectFile)
        m_szName = GetValue(xProject, "Name", Path.GetFileNameWithoutExtension(szProjectFile))
        m_Location = szProjectFile.Substring(0, szProjectFile.LastIndexOf("\") + 1)
        m_Target = CType(CInt(GetValue(xProject, "TargetMachine", CStr(CInt(Constants.targetMachine.C64)))), Constants.targetMachine)
        SetTarget(TargetMachineName)
        m_nStartAddress = CInt(GetValue(xProject, "StartAddress", m_nStartAddress.ToString))
        m_szExeName = GetValue(xProject, "ExeName", m_szName & ".prg")
        m_szD64Name = GetValue(xProject, "D64Name", m_szName & ".d64")
        OutputBinDir = GetValue(xProject, "OutputDir", "")
        StartPrg = GetValue(xProject, "StartPrg", "")
        DetermineBuildOrder = CInt(GetValue(xProject, "DetermineBuildOrder", "0"))
        GlobalProjectFiles = CBool(GetValue(xProject, "GlobalProjectFiles", "False"))
        BatchMode = CBool(GetValue(xProject, "BatchMode", "False"))
        GenToDisk = CBool(GetValue(xProject, "GenToDisk", "False"))
        SuperExpanderBASIC = CBool(GetValue(xProject, "SuperExpanderBASIC", "False"))
        PaddingByte = CInt(GetValue(xProject, "PaddingByte", "0"))
        PreBuildEventsEnabled = CBool(GetValue(xProject, "PreBuildEventsEnabled", "False"))
        PostBuildEventsEnabled = CBool(GetValue(xProject, "PostBuildEventsEnabled", "False"))
        PostBuildAlways = CBool(GetValue(xProject, "PostBuildAlways", "False"))
        PreBuildEvents = GetValue(xProject, "PreBuildEvents", "")
        PostBuildEvents = GetValue(xProject, "PostBuildEvents", "")
        UsingKick = CBool(GetValue(xProject, "UsingKick", "False"))
        KickConfigFile = GetValue(xProject, "KickConfigFile", "")
        KickOutputFile = GetValue(xProject, "KickOutputFile", "")
        KickGenDebugInfo = CBool(GetValue(xProject, "KickGenDebugInfo", "False"))
        CrtSignature = GetValue(xProject, "CrtSignature", CrtSignature)
        CrtHeaderLength = GetValue(xProject, "CrtHeaderLength", CrtHeaderLength)
        CrtVersionHigh = GetValue(xProject, "CrtVersionHigh", CrtVersionHigh)
        CrtVersionLow = GetValue(xProject, "CrtVersionLow", CrtVersionLow)
        CrtEXROMActive = CBool(GetValue(xProject, "CrtEXROMActive", "False"))
        CrtGAMEActive = CBool(GetValue(xProject, "CrtGAMEActive", "False"))
        CrtName = GetValue(xProject, "CrtName", m_szName)
        CrtROMSig = GetValue(xProject, "CrtROMSig", CrtROMSig)
        CrtChipType = CInt(GetValue(xProject, "CrtChipType", "0"))
        Author = GetValue(xProject, "Author", "")
        Email = GetValue(xProject, "Email", "")
        NewProjectStructure = CBool(GetValue(xProject, "NewProjectStructure", "True"))

        m_lFolders.Clear()
        If xProject.Element("Folders") IsNot Nothing Then
            For Each xFolder As XElement In xProject.Element("Folders").Elements("Folder")
                m_lFolders.Add(xFolder.Value)
                Directory.CreateDirectory(m_Location & xFolder.Value)
            Next
        End If

        ' The build order is stored relative to the project and used with full paths.
        m_cBuildList.Clear()
        If xProject.Element("BuildOrder") IsNot Nothing Then
            For Each xFile As XElement In xProject.Element("BuildOrder").Elements("File")
                m_cBuildList.Add(NormalisePath(m_Location & xFile.Value))
            Next
        End If

        m_Source.Clear()
        If xProject.Element("Files") IsNot Nothing Then
            For Each xFile As XElement In xProject.Element("Files").Elements("File")
                Dim lRegions As New List(Of Integer)
                Dim lBookmarks As New List(Of Integer)
                Dim cBreakpoints As New Collection
                For Each xItem As XElement In xFile.Elements("Region")
                    lRegions.Add(CInt(xItem.Value))
                Next
                For Each xItem As XElement In xFile.Elements("Bookmark")
                    lBookmarks.Add(CInt(xItem.Value))
                Next
                For Each xItem As XElement In xFile.Elements("Breakpoint")
                    Dim bp As New cBreakpoint
                    bp.Decode(xItem.Value)
                    cBreakpoints.Add(bp)
                Next
                m_Source.Add(New SourceFile(xFile.Attribute("Name").Value, m_Location,
                                            CInt(xFile.Attribute("Type").Value),
                                            CBool(xFile.Attribute("Open").Value),
                                            CBool(xFile.Attribute("IncludeInBuild").Value),
                                            lRegions, cBreakpoints,
                                            CBool(xFile.Attribute("TopMost").Value),
                                            lBookmarks, xFile.Attribute("PrgName").Value))
            Next
        End If

        m_frmCurrentSource = Nothing
        m_bProjectLoaded = True
        ProjectNeedsRebuilding = True
        m_bForceRebuild = True

        CreateProjectWatcher()

        ' A repository in the project folder switches the git menus on.
        GitHubLib.gitOpen(m_Location)

        Return True

    End Function

    ''' <summary>
    ''' Writes the project file. With bSaveFiles every changed editor window of the project is saved
    ''' first, so a build reads what the user sees. False, after a message, when the file cannot
    ''' be written.
    ''' </summary>
    Public Function SaveProject(ByVal bSaveFiles As Boolean) As Boolean

        If Not m_bProjectLoaded Then Return False

        If bSaveFiles Then
            For Each sf As SourceFile In m_Source
                If sf.m_frmProgram IsNot Nothing Then
                    If sf.m_frmProgram.FileSaved = False Then
                        FileEventHandler.SaveFile(sf.m_frmProgram)
                    End If
                End If
            Next
        End If

        Dim xProject As New XElement("Project")
        xProject.Add(New XElement("Version", GetAppVersion()))
        xProject.Add(New XElement("Name", m_szName))
        xProject.Add(New XElement("TargetMachine", CInt(m_Target)))
        xProject.Add(New XElement("StartAddress", m_nStartAddress))
        xProject.Add(New XElement("ExeName", m_szExeName))
        xProject.Add(New XElement("D64Name", m_szD64Name))
        xProject.Add(New XElement("OutputDir", OutputBinDir))
        xProject.Add(New XElement("StartPrg", StartPrg))
        xProject.Add(New XElement("DetermineBuildOrder", DetermineBuildOrder))
        xProject.Add(New XElement("GlobalProjectFiles", GlobalProjectFiles))
        xProject.Add(New XElement("BatchMode", BatchMode))
        xProject.Add(New XElement("GenToDisk", GenToDisk))
        xProject.Add(New XElement("SuperExpanderBASIC", SuperExpanderBASIC))
        xProject.Add(New XElement("PaddingByte", PaddingByte))
        xProject.Add(New XElement("PreBuildEventsEnabled", PreBuildEventsEnabled))
        xProject.Add(New XElement("PostBuildEventsEnabled", PostBuildEventsEnabled))
        xProject.Add(New XElement("PostBuildAlways", PostBuildAlways))
        xProject.Add(New XElement("PreBuildEvents", PreBuildEvents))
        xProject.Add(New XElement("PostBuildEvents", PostBuildEvents))
        xProject.Add(New XElement("UsingKick", UsingKick))
        xProject.Add(New XElement("KickConfigFile", KickConfigFile))
        xProject.Add(New XElement("KickOutputFile", KickOutputFile))
        xProject.Add(New XElement("KickGenDebugInfo", KickGenDebugInfo))
        xProject.Add(New XElement("CrtSignature", CrtSignature))
        xProject.Add(New XElement("CrtHeaderLength", CrtHeaderLength))
        xProject.Add(New XElement("CrtVersionHigh", CrtVersionHigh))
        xProject.Add(New XElement("CrtVersionLow", CrtVersionLow))
        xProject.Add(New XElement("CrtEXROMActive", CrtEXROMActive))
        xProject.Add(New XElement("CrtGAMEActive", CrtGAMEActive))
        xProject.Add(New XElement("CrtName", CrtName))
        xProject.Add(New XElement("CrtROMSig", CrtROMSig))
        xProject.Add(New XElement("CrtChipType", CrtChipType))
        xProject.Add(New XElement("Author", Author))
        xProject.Add(New XElement("Email", Email))
        xProject.Add(New XElement("NewProjectStructure", NewProjectStructure))

        Dim xFolders As New XElement("Folders")
        For Each szFolder As String In m_lFolders
            xFolders.Add(New XElement("Folder", szFolder))
        Next
        xProject.Add(xFolders)

        Dim xBuildOrder As New XElement("BuildOrder")
        For Each szFile As String In m_cBuildList
            xBuildOrder.Add(New XElement("File", GetRelativeName(szFile)))
        Next
        xProject.Add(xBuildOrder)

        Dim xFiles As New XElement("Files")
        For Each sf As SourceFile In m_Source
            ' An open window holds the current breakpoints and bookmarks of its file.
            If sf.m_frmProgram IsNot Nothing Then
                sf.SetBreakpoints(sf.m_frmProgram.Breakpoints)
                sf.m_lBookmarks = sf.m_frmProgram.Bookmarks
            End If
            Dim xFile As New XElement("File",
                                      New XAttribute("Name", sf.SaveFileName),
                                      New XAttribute("Type", sf.FileType),
                                      New XAttribute("Open", sf.FileOpen),
                                      New XAttribute("IncludeInBuild", sf.IncludeInBuild),
                                      New XAttribute("TopMost", sf.Topmost),
                                      New XAttribute("PrgName", sf.PrgName))
            For Each nRegion As Integer In sf.Regions
                xFile.Add(New XElement("Region", nRegion))
            Next
            If sf.m_lBookmarks IsNot Nothing Then
                For Each nBookmark As Integer In sf.m_lBookmarks
                    xFile.Add(New XElement("Bookmark", nBookmark))
                Next
            End If
            If sf.m_cBreakpoints IsNot Nothing Then
                For Each bp As cBreakpoint In sf.m_cBreakpoints
                    xFile.Add(New XElement("Breakpoint", bp.Encode()))
                Next
            End If
            xFiles.Add(xFile)
        Next
        xProject.Add(xFiles)

        Try
            Dim xDoc As New XDocument(New XDeclaration("1.0", "utf-8", "yes"), xProject)
            xDoc.Save(m_Location & m_szName & Constants.gszProjectExtension)
        Catch ex As Exception
            MessageBox.Show("The project cannot be saved." & vbCrLf & ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Closes the project and its windows. With bAskToSave each changed window offers to be saved
    ''' first; Cancel stops the close and returns False. The project file is written before the
    ''' windows close, so it records which files were open.
    ''' </summary>
    Public Function CloseProject(ByVal bAskToSave As Boolean) As Boolean

        If Not m_bProjectLoaded Then Return True

        If bAskToSave Then
            For Each sf As SourceFile In m_Source
                If sf.m_frmProgram IsNot Nothing Then
                    If sf.m_frmProgram.FileSaved = False Then
                        Select Case MessageBox.Show("Save this File (" & sf.FullName & ")?", My.Settings.cfgAppName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                            Case DialogResult.Yes
                                FileEventHandler.SaveFile(sf.m_frmProgram)
                            Case DialogResult.Cancel
                                Return False
                        End Select
                    End If
                End If
            Next
            ' A window of no file yet (an import or a generated text) is offered too; saving it
            ' asks for a name and adds it to the project.
            For Each frm As frmProgram In frmMain.DockPanel1.Documents.OfType(Of frmProgram)().Where(Function(f) f.Fullname = "" And Not f.FileSaved).ToList()
                Select Case MessageBox.Show("Save this File (" & frm.Text.Replace("*", "") & ")?", My.Settings.cfgAppName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.Yes
                        ' A name dialog cancelled leaves the window unsaved and the project open.
                        FileEventHandler.SaveFile(frm)
                        If frm.Fullname = "" Then Return False
                    Case DialogResult.Cancel
                        Return False
                End Select
            Next
            SaveProject(False)
        End If

        m_bLoadingProject = True
        For Each sf As SourceFile In m_Source
            If sf.m_frmProgram IsNot Nothing Then
                ' The question was answered above, so the window closes without asking again.
                sf.m_frmProgram.FileSaved = True
                sf.m_frmProgram.Close()
                sf.m_frmProgram = Nothing
            End If
        Next
        For Each frm As frmProgram In frmMain.DockPanel1.Documents.OfType(Of frmProgram)().Where(Function(f) f.Fullname = "").ToList()
            frm.FileSaved = True
            frm.Close()
        Next
        m_bLoadingProject = False

        If m_fsw IsNot Nothing Then
            m_fsw.EnableRaisingEvents = False
            m_fsw = Nothing
        End If

        m_Source.Clear()
        m_cBuildList.Clear()
        m_lFolders.Clear()
        m_frmCurrentSource = Nothing
        szGitFileStatus = Nothing
        HasGitRepository = False
        m_bProjectLoaded = False

        If frmMain.ProjectExplorerForm IsNot Nothing Then
            frmMain.ProjectExplorerForm.tvProject.Nodes.Clear()
        End If

        Return True

    End Function

    ''' <summary>
    ''' Reads one value of a project file without opening the project: the element named by
    ''' szItem, or, with "", a short description for the recent projects list.
    ''' </summary>
    Public Function GetProjectInfo(ByVal szProjectFile As String, ByVal szItem As String) As String
        Try
            Dim xProject As XElement = XDocument.Load(szProjectFile).Root
            If szItem <> "" Then
                Return GetValue(xProject, szItem, "")
            End If

            Dim nFiles As Integer = 0
            If xProject.Element("Files") IsNot Nothing Then
                nFiles = xProject.Element("Files").Elements("File").Count
            End If
            Return "Name: " & GetValue(xProject, "Name", Path.GetFileNameWithoutExtension(szProjectFile)) & vbCrLf &
                   "Target: " & GetTargetName(GetTargetMachine(xProject)) & vbCrLf &
                   "Files: " & nFiles.ToString & vbCrLf &
                   "Location: " & Path.GetDirectoryName(szProjectFile) & vbCrLf &
                   "Last saved: " & File.GetLastWriteTime(szProjectFile).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetProjectTargetMachine(ByVal szProjectFile As String) As Constants.targetMachine
        Try
            Return GetTargetMachine(XDocument.Load(szProjectFile).Root)
        Catch ex As Exception
            Return Constants.targetMachine.None
        End Try
    End Function

    ''' <summary>
    ''' The target a read project file names (C64 when it names none); None when it is no number.
    ''' </summary>
    Private Shared Function GetTargetMachine(ByVal xProject As XElement) As Constants.targetMachine
        Try
            Return CType(CInt(GetValue(xProject, "TargetMachine", CStr(CInt(Constants.targetMachine.C64)))), Constants.targetMachine)
        Catch ex As Exception
            Return Constants.targetMachine.None
        End Try
    End Function

    Private Shared Function GetValue(ByVal xParent As XElement, ByVal szName As String, ByVal szDefault As String) As String
        Dim xItem As XElement = xParent.Element(szName)
        If xItem Is Nothing Then Return szDefault
        Return xItem.Value
    End Function

    ''' <summary>
    ''' The name below the project folder with a leading "\", e.g. "\src\main.asm"; a name outside
    ''' the project stays whole.
    ''' </summary>
    Private Function GetRelativeName(ByVal szFullName As String) As String
        szFullName = NormalisePath(szFullName)
        If m_Location <> "" And szFullName.StartsWith(m_Location, StringComparison.OrdinalIgnoreCase) Then
            Return "\" & szFullName.Substring(m_Location.Length)
        End If
        Return szFullName
    End Function

#End Region

#Region "Files"

    ''' <summary>
    ''' Finds a project file by its full path, or by its name alone.
    ''' </summary>
    Public Function FindSourceFile(ByVal szName As String) As SourceFile
        szName = NormalisePath(GitHubLib.RemoveFileStatus(szName))
        For Each sf As SourceFile In m_Source
            If String.Compare(NormalisePath(sf.FullName), szName, True) = 0 Then Return sf
        Next
        If Not szName.Contains("\") Then
            For Each sf As SourceFile In m_Source
                If String.Compare(Path.GetFileName(sf.FullName), szName, True) = 0 Then Return sf
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The file type from the extension. Assembly files of a Kick Assembler project are Kick
    ''' sources.
    ''' </summary>
    Public Function GetFileTypeFromName(ByVal szFile As String) As Integer
        Select Case LCase(Path.GetExtension(szFile))
            Case ".bas"
                Return Constants.sourceFileType.BASIC
            Case ".pbas"
                Return Constants.sourceFileType.PBASIC
            Case ".asm", ".s", ".a"
                If UsingKick Then Return Constants.sourceFileType.KickAssembler
                Return Constants.sourceFileType.Assembly
            Case ".spt"
                Return Constants.sourceFileType.SpriteData
            Case ".cst"
                Return Constants.sourceFileType.CharData
            Case ".sdd"
                Return Constants.sourceFileType.ScreenDesignerData
            Case ".stf"
                Return Constants.sourceFileType.SIDSettings
            Case ".txt"
                Return Constants.sourceFileType.Text
            Case ".seq"
                Return Constants.sourceFileType.SEQ
            Case ".prg", ".bin"
                Return Constants.sourceFileType.Binary
            Case ".d64", ".d71", ".d81"
                Return Constants.sourceFileType.DiskImage
            Case Else
                Return Constants.sourceFileType.Other
        End Select
    End Function

    ''' <summary>
    ''' Adds a file to the project. The name may be a full path or a name relative to the location.
    ''' A file already in the project is not added twice.
    ''' </summary>
    Public Sub AddFile(ByVal szName As String, ByVal szLocation As String, ByVal nType As Integer)

        Dim szFullName As String = NormalisePath(szName)
        If Not (szFullName.StartsWith("\") Or szFullName.Contains(":\")) Then
            szFullName = NormalisePath(szLocation & "\" & szFullName)
        End If

        If FindSourceFile(szFullName) IsNot Nothing Then Exit Sub

        Dim szRelative As String = GetRelativeName(szFullName)
        If szRelative.StartsWith("\") Then szRelative = szRelative.Substring(1)

        m_Source.Add(New SourceFile(szRelative, m_Location, nType, False))
        ProjectNeedsRebuilding = True
        SaveProject(False)

    End Sub

    ''' <summary>
    ''' Takes a file out of the project; with bDelete it goes from the disk as well.
    ''' </summary>
    Public Sub RemoveFile(ByVal szName As String, ByVal bDelete As Boolean)

        Dim szFullName As String = NormalisePath(GitHubLib.RemoveFileStatus(szName))

        Dim sf As SourceFile = FindSourceFile(szFullName)
        If sf IsNot Nothing Then RemoveSource(sf)
        Try
            If bDelete And File.Exists(szFullName) Then File.Delete(szFullName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ProjectNeedsRebuilding = True
        SaveProject(False)
        ShowInProjectTree()

    End Sub

    Private Sub RemoveSource(ByVal sf As SourceFile)
        If sf.m_frmProgram IsNot Nothing Then
            sf.m_frmProgram.FileSaved = True
            sf.m_frmProgram.Close()
            sf.m_frmProgram = Nothing
        End If
        m_cBuildList.Remove(NormalisePath(sf.FullName))
        Dim index As Integer = 1
        For Each f As SourceFile In m_Source
            If f Is sf Then
                m_Source.Remove(index)
                Exit For
            End If
            index += 1
        Next
    End Sub

    ''' <summary>
    ''' Renames or moves a file on disk and in the project; an open window follows it.
    ''' </summary>
    Public Sub RenameFile(ByVal szOldName As String, ByVal szNewName As String)

        Dim szOld As String = NormalisePath(GitHubLib.RemoveFileStatus(szOldName))
        Dim szNew As String = NormalisePath(GitHubLib.RemoveFileStatus(szNewName))
        If szOld = szNew Then Exit Sub

        Try
            If File.Exists(szOld) Then File.Move(szOld, szNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        MoveSource(szOld, szNew)

        ProjectNeedsRebuilding = True
        SaveProject(False)
        ShowInProjectTree()

    End Sub

    ''' <summary>
    ''' Renames a folder on disk; the project files below it move with it.
    ''' </summary>
    Public Sub RenameFolder(ByVal szOldName As String, ByVal szNewName As String)

        Dim szOld As String = NormalisePath(GitHubLib.RemoveFileStatus(szOldName))
        Dim szNew As String = NormalisePath(GitHubLib.RemoveFileStatus(szNewName))
        If szOld = szNew Then Exit Sub

        Try
            Directory.Move(szOld, szNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        For Each sf As SourceFile In m_Source.Cast(Of SourceFile).ToList()
            Dim szFile As String = NormalisePath(sf.FullName)
            If szFile.StartsWith(szOld & "\", StringComparison.OrdinalIgnoreCase) Then
                MoveSource(szFile, szNew & szFile.Substring(szOld.Length))
            End If
        Next

        Dim nFolder As Integer = m_lFolders.IndexOf(GetRelativeName(szOld))
        If nFolder >= 0 Then m_lFolders(nFolder) = GetRelativeName(szNew)

        ProjectNeedsRebuilding = True
        SaveProject(False)

    End Sub

    ''' <summary>
    ''' Points the project entry, the build list and an open window at a file's new path.
    ''' </summary>
    Private Sub MoveSource(ByVal szOld As String, ByVal szNew As String)
        Dim sf As SourceFile = FindSourceFile(szOld)
        If sf Is Nothing Then Exit Sub

        UpdateSourceFileLocation(sf.FullName, szNew)
        Dim nBuild As Integer = m_cBuildList.IndexOf(szOld)
        If nBuild >= 0 Then m_cBuildList(nBuild) = szNew

        If sf.m_frmProgram IsNot Nothing Then
            sf.m_frmProgram.Fullname = szNew
            sf.m_frmProgram.Text = Path.GetFileName(szNew)
        End If
    End Sub

    Public Sub CreateFolder(ByVal szFolder As String)
        szFolder = NormalisePath(szFolder)
        Directory.CreateDirectory(szFolder)
        If Not m_lFolders.Contains(GetRelativeName(szFolder)) Then
            m_lFolders.Add(GetRelativeName(szFolder))
        End If
        SaveProject(False)
    End Sub

    Public Function FileExistsinProjectAndIncludedInbuildList(ByVal szFile As String) As Boolean
        Dim sf As SourceFile = FindSourceFile(szFile)
        If sf Is Nothing Then Return False
        Return sf.IncludeInBuild
    End Function

    ''' <summary>
    ''' The program name a batch build gives a BASIC file: its own prg name, or its file name with
    ''' .prg.
    ''' </summary>
    Public Function GetPrgName(ByVal szSourceFile As String) As String
        Dim sf As SourceFile = FindSourceFile(szSourceFile)
        If sf IsNot Nothing AndAlso sf.PrgName <> "" Then Return sf.PrgName
        Return Path.GetFileNameWithoutExtension(szSourceFile) & ".prg"
    End Function

#End Region

#Region "Windows"

    ''' <summary>
    ''' Opens a project file in an editor window, or brings its open window forward.
    ''' </summary>
    Public Function OpenSourceFile(ByVal sf As SourceFile) As frmProgram

        If sf.m_frmProgram IsNot Nothing Then
            sf.m_frmProgram.Show(frmMain.DockPanel1)
            m_frmCurrentSource = sf.m_frmProgram
            Return sf.m_frmProgram
        End If

        Dim frm As New frmProgram
        frm.Fullname = NormalisePath(sf.FullName)
        frm.SourceType = sf.FileType
        frm.Text = Path.GetFileName(sf.FullName)
        frm.Breakpoints = sf.m_cBreakpoints
        frm.Bookmarks = sf.m_lBookmarks
        ' The text goes in while the window is still loading, so it does not count as a change.
        If File.Exists(sf.FullName) Then
            frm.FastColoredTextBox1.Text = File.ReadAllText(sf.FullName)
        End If
        frm.FileSaved = True
        frm.DocumentMap1.Visible = My.Settings.cfgDocMapVisible

        sf.m_frmProgram = frm
        sf.FileOpen = True
        m_frmCurrentSource = frm

        frm.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.Document
        frm.Show(frmMain.DockPanel1)

        Return frm

    End Function

    ''' <summary>
    ''' Opens the windows of the files that were open when the project was saved, the topmost last.
    ''' </summary>
    Public Sub ShowInMainIDE()

        Dim sfTop As SourceFile = Nothing
        For Each sf As SourceFile In m_Source
            If sf.FileOpen And File.Exists(sf.FullName) Then
                Select Case sf.FileType
                    Case Constants.sourceFileType.SpriteData, Constants.sourceFileType.CharData,
                         Constants.sourceFileType.ScreenDesignerData, Constants.sourceFileType.SIDSettings,
                         Constants.sourceFileType.Binary, Constants.sourceFileType.DiskImage
                        sf.FileOpen = False
                    Case Else
                        OpenSourceFile(sf)
                        If sf.Topmost Then sfTop = sf
                End Select
            Else
                sf.FileOpen = False
            End If
        Next

        If sfTop IsNot Nothing Then OpenSourceFile(sfTop)

        MiscFunctions.UpdateGUIBasedOnActiveFile()

    End Sub

    ''' <summary>
    ''' The menu state for an editor window of the given file type.
    ''' </summary>
    Public Function CurrentScreenForType(ByVal nType As Integer) As Constants.CurrentScreen
        Select Case nType
            Case Constants.sourceFileType.BASIC
                Return Constants.CurrentScreen.EditingBASICFile
            Case Constants.sourceFileType.PBASIC
                Return Constants.CurrentScreen.EditingpBASICFile
            Case Constants.sourceFileType.Assembly, Constants.sourceFileType.Assembly65816, Constants.sourceFileType.KickAssembler
                Return Constants.CurrentScreen.EditingAssemblyFile
            Case Constants.sourceFileType.SEQ
                Return Constants.CurrentScreen.EditingSEQFile
            Case Else
                Return Constants.CurrentScreen.EditingTextFile
        End Select
    End Function

    ''' <summary>
    ''' Shows the project folder in the project explorer: the root is the project's folder, and
    ''' each folder reads its contents from disk when it is expanded.
    ''' </summary>
    Public Sub ShowInProjectTree()

        If frmMain.ProjectExplorerForm Is Nothing Or Not m_bProjectLoaded Then Exit Sub

        If HasGitRepository Then
            szGitFileStatus = CStr(GitHubLib.gitStatus()).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Else
            szGitFileStatus = Nothing
        End If

        With frmMain.ProjectExplorerForm
            .tvProject.BeginUpdate()
            .tvProject.Nodes.Clear()
            Dim root As TreeNode = .tvProject.Nodes.Add(m_Location.TrimEnd("\"c))
            root.Tag = Constants.TVItemType.Folder
            root.ImageIndex = 4
            root.SelectedImageIndex = 5
            root.ToolTipText = m_szName
            root.Nodes.Add("FILLER")
            root.Expand()
            .RestoreNodes()
            .tvProject.EndUpdate()
            .ShowProps()
        End With

    End Sub

    ''' <summary>
    ''' Counts the project's files that are open in an editor window.
    ''' </summary>
    Public Function GetEditingFiles() As Integer
        Dim nCount As Integer = 0
        For Each sf As SourceFile In m_Source
            If sf.m_frmProgram IsNot Nothing Then nCount += 1
        Next
        Return nCount
    End Function

    Public Sub MarkFileAsClosed(ByVal szFullName As String)
        Dim sf As SourceFile = FindSourceFile(szFullName)
        If sf Is Nothing Then Exit Sub
        ' Breakpoints and bookmarks stay with the file for the next time it opens.
        If sf.m_frmProgram IsNot Nothing Then
            sf.SetBreakpoints(sf.m_frmProgram.Breakpoints)
            sf.m_lBookmarks = sf.m_frmProgram.Bookmarks
            If m_frmCurrentSource Is sf.m_frmProgram Then m_frmCurrentSource = Nothing
        End If
        ' While the project closes, the files keep their open state for the next load.
        If Not m_bLoadingProject Then sf.FileOpen = False
        sf.m_frmProgram = Nothing
    End Sub

    Public Sub UpdateTopmost(ByVal szFullName As String)
        Dim sfTop As SourceFile = FindSourceFile(szFullName)
        For Each sf As SourceFile In m_Source
            sf.Topmost = sf Is sfTop
        Next
    End Sub

    Public Function GetTopmostFileType() As Integer
        For Each sf As SourceFile In m_Source
            If sf.Topmost Then Return sf.FileType
        Next
        Return Constants.sourceFileType.None
    End Function

    ''' <summary>
    ''' Shows or hides the source overview beside every open editor.
    ''' </summary>
    Public Sub DocMapVisible(ByVal bVisible As Boolean)
        For Each sf As SourceFile In m_Source
            If sf.m_frmProgram IsNot Nothing Then
                sf.m_frmProgram.DocumentMap1.Visible = bVisible
            End If
        Next
    End Sub

    ''' <summary>
    ''' The source overviews take the editor's background and text colours.
    ''' </summary>
    Public Sub DocMapUpdateColours()
        For Each sf As SourceFile In m_Source
            If sf.m_frmProgram IsNot Nothing Then
                sf.m_frmProgram.DocumentMap1.BackColor = My.Settings.cfgEditBackgroundColour
                sf.m_frmProgram.DocumentMap1.ForeColor = My.Settings.cfgTextColour
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Where a BASIC program of the target starts (SetTarget sets it, the project file keeps it).
    ''' </summary>
    Public ReadOnly Property StartAddress As Integer
        Get
            Return m_nStartAddress
        End Get
    End Property

End Class
