Option Explicit On

Imports System.IO

''' <summary>
''' File jobs of the project: new and existing files, cloning, sample programs and saving the
''' editor windows.
''' </summary>
Module FileEventHandler

    ''' <summary>
    ''' The file dialog filter for one file type; None offers every type.
    ''' </summary>
    Private Function GetFileFilter(ByVal nType As Integer) As String
        Select Case nType
            Case sourceFileType.BASIC
                Return "BASIC Files (*.bas)|*.bas"
            Case sourceFileType.PBASIC
                Return "Structured BASIC Files (*.pbas)|*.pbas"
            Case sourceFileType.Assembly, sourceFileType.Assembly65816, sourceFileType.KickAssembler
                Return "Assembly Files (*.asm)|*.asm"
            Case sourceFileType.CharData
                Return "Character Data Files (*.cst)|*.cst"
            Case sourceFileType.SpriteData
                Return "Sprite Data Files (*.spt)|*.spt"
            Case sourceFileType.ScreenDesignerData
                Return "Screen Designs (*.sdd)|*.sdd"
            Case sourceFileType.SIDSettings
                Return "SID Settings (*.stf)|*.stf"
            Case sourceFileType.Text
                Return "Text Files (*.txt)|*.txt"
            Case sourceFileType.SEQ
                Return "SEQ Files (*.seq)|*.seq"
            Case sourceFileType.Other
                Return "All Files (*.*)|*.*"
            Case Else
                Return "BASIC Files (*.bas)|*.bas|Assembly Files (*.asm)|*.asm|Structured BASIC Files (*.pbas)|*.pbas|Text Files (*.txt)|*.txt|SEQ Files (*.seq)|*.seq|All Files (*.*)|*.*"
        End Select
    End Function

    ''' <summary>
    ''' Sprites, characters, screens and SID settings are made in their own editors, which add the
    ''' file to the project when it is saved. True when nType is one of them and its editor opened.
    ''' An editor that was not open yet opens on szFile when one is given.
    ''' </summary>
    Public Function OpenDataEditor(ByVal nType As Integer, Optional ByVal szFile As String = "") As Boolean
        Select Case nType
            Case sourceFileType.SpriteData
                Dim bOpen As Boolean = frmMain.m_bDisplayingSpriteEditor
                frmMain.SpriteEditorToolStripMenuItem.PerformClick()
                If szFile <> "" And Not bOpen Then frmMain.m_frmSpriteEditor.LoadSpriteFile(szFile)
            Case sourceFileType.CharData
                Dim bOpen As Boolean = frmMain.m_bDisplayingCharEditor
                frmMain.CharacterEditorToolStripMenuItem.PerformClick()
                If szFile <> "" And Not bOpen Then frmMain.m_frmCharacterEditor.LoadCharSetFile(szFile)
            Case sourceFileType.ScreenDesignerData
                If szFile <> "" And Not frmMain.m_bDisplayingScreenDesigner Then
                    frmMain.m_frmScreenDesigner = New frmScreenDesigner(szFile)
                    frmMain.m_frmScreenDesigner.Show(frmMain)
                Else
                    frmMain.ScreenEditorToolStripMenuItem.PerformClick()
                End If
            Case sourceFileType.SIDSettings
                Dim bOpen As Boolean = frmMain.m_bDisplayingSIDTool
                frmMain.SIDToolStripMenuItem.PerformClick()
                If szFile <> "" And Not bOpen Then frmMain.m_frmSIDTool.LoadSIDFile(szFile)
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Asks for the name of a new file, creates it in the project (empty, or a new sheet for a
    ''' sprite, character, screen or SID settings file) and opens it.
    ''' </summary>
    Public Sub AddNewFile(Optional ByVal nType As sourceFileType = sourceFileType.None)

        If OpenDataEditor(nType) Then Exit Sub

        Dim dlg As New SaveFileDialog
        dlg.Title = "Add New File"
        dlg.Filter = GetFileFilter(nType)
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.OverwritePrompt = True
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim szFile As String = Project.NormalisePath(dlg.FileName)
        ' With no type given, the extension chosen decides it; 65816 sources keep their own type.
        If nType = sourceFileType.None Or nType = sourceFileType.Other Then
            nType = frmMain.m_project.GetFileTypeFromName(szFile)
        End If
        Try
            ' A sprite sheet, character set, screen design or SID settings file is written as its
            ' editor writes a new one, so that the editor can read it: a screen design is saved by a
            ' screen editor opened on the file, SID settings by the SID tool, which then holds it.
            Select Case nType
                Case sourceFileType.SpriteData
                    Dim oSprites As New CSprites
                    oSprites.AddSprite(oSprites.NewSprite())
                    oSprites.SaveSprites(szFile, Nothing)
                Case sourceFileType.CharData
                    Dim oCharSet As New CCharSet
                    oCharSet.SaveCharSetAsXML(szFile)
                Case sourceFileType.ScreenDesignerData
                    frmMain.m_frmScreenDesigner = New frmScreenDesigner(szFile)
                    frmMain.m_frmScreenDesigner.Show(frmMain)
                    frmMain.m_frmScreenDesigner.SaveToolStripMenuItem.PerformClick()
                Case sourceFileType.SIDSettings
                    OpenDataEditor(nType)
                    frmMain.m_frmSIDTool.SaveSIDFile(szFile)
                Case Else
                    File.WriteAllText(szFile, "")
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        AddAndOpen(szFile, nType)

    End Sub

    Public Sub AddExistingFile()
        OpenAndAddFile(AddFile.ExistingFile, sourceFileType.None)
    End Sub

    ''' <summary>
    ''' Adds an existing file (copied into the project folder when it lies outside it) or a new
    ''' one, and opens it.
    ''' </summary>
    Public Sub OpenAndAddFile(ByVal eAdd As AddFile, ByVal nType As sourceFileType)

        If eAdd = AddFile.NewFile Then
            AddNewFile(nType)
            Exit Sub
        End If

        Dim dlg As New OpenFileDialog
        dlg.Title = "Add Existing File"
        dlg.Filter = GetFileFilter(nType)
        dlg.InitialDirectory = frmMain.m_project.Location
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim szFile As String = Project.NormalisePath(dlg.FileName)
        If Not szFile.StartsWith(frmMain.m_project.Location, StringComparison.OrdinalIgnoreCase) Then
            Dim szCopy As String = frmMain.m_project.Location & Path.GetFileName(szFile)
            Try
                File.Copy(szFile, szCopy, False)
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            szFile = szCopy
        End If

        If nType = sourceFileType.None Or nType = sourceFileType.Other Then
            nType = frmMain.m_project.GetFileTypeFromName(szFile)
        End If
        AddAndOpen(szFile, nType)

    End Sub

    ''' <summary>
    ''' Adds the file to the project, shows it in the tree and opens the editable ones.
    ''' </summary>
    Private Sub AddAndOpen(ByVal szFile As String, ByVal nType As Integer)

        frmMain.m_project.AddFile(szFile, frmMain.m_project.Location, nType)
        frmMain.m_project.ShowInProjectTree()

        Select Case nType
            Case sourceFileType.BASIC, sourceFileType.PBASIC, sourceFileType.Assembly, sourceFileType.Assembly65816,
                 sourceFileType.KickAssembler, sourceFileType.Text, sourceFileType.SEQ, sourceFileType.Other,
                 sourceFileType.SpriteData, sourceFileType.CharData, sourceFileType.ScreenDesignerData, sourceFileType.SIDSettings
                frmMain.OpenFileFromProjectView(szFile)
        End Select

    End Sub

    ''' <summary>
    ''' Copies a project file under a new name in the same folder and adds the copy.
    ''' </summary>
    Public Sub CloneFile(ByVal szSource As String, ByVal szDestination As String)

        szSource = Project.NormalisePath(GitHubLib.RemoveFileStatus(szSource))
        szDestination = Project.NormalisePath(szDestination)
        If Not szDestination.Contains("\") Then
            szDestination = szSource.Substring(0, szSource.LastIndexOf("\") + 1) & szDestination
        End If

        Try
            File.Copy(szSource, szDestination, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim sf As SourceFile = frmMain.m_project.FindSourceFile(szSource)
        Dim nType As Integer
        If sf IsNot Nothing Then
            nType = sf.FileType
        Else
            nType = frmMain.m_project.GetFileTypeFromName(szDestination)
        End If
        frmMain.m_project.AddFile(szDestination, frmMain.m_project.Location, nType)
        frmMain.m_project.ShowInProjectTree()

    End Sub

    ''' <summary>
    ''' Writes a program text (a sample program) as a file of the project folder and opens it.
    ''' </summary>
    Public Sub NewBASICSource(ByVal szFileName As String, ByVal szText As String, ByVal bAddToProject As Boolean)
        NewSource(szFileName, szText, bAddToProject, sourceFileType.BASIC)
    End Sub

    Public Sub NewAssemblySource(ByVal szFileName As String, ByVal szText As String, ByVal bAddToProject As Boolean)
        NewSource(szFileName, szText, bAddToProject, frmMain.m_project.GetFileTypeFromName(szFileName))
    End Sub

    Private Sub NewSource(ByVal szFileName As String, ByVal szText As String, ByVal bAddToProject As Boolean, ByVal nType As Integer)

        Dim szFile As String = Project.NormalisePath(frmMain.m_project.Location & szFileName)
        Try
            File.WriteAllText(szFile, szText)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        If bAddToProject Then
            frmMain.m_project.AddFile(szFile, frmMain.m_project.Location, nType)
            frmMain.m_project.ShowInProjectTree()
        End If
        frmMain.OpenFileFromProjectView(szFile)

    End Sub

    ''' <summary>
    ''' Saves an editor window (the current one when none is given) to its file. A window without a
    ''' file yet, such as an import, asks for a name.
    ''' </summary>
    Public Sub SaveFile(Optional ByVal frm As frmProgram = Nothing)

        If frm Is Nothing Then frm = frmMain.m_project.CurrentSource
        If frm Is Nothing Then Exit Sub

        If frm.Fullname = "" Then
            SaveFileAs(frm)
            Exit Sub
        End If

        Try
            File.WriteAllText(frm.Fullname, frm.FastColoredTextBox1.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        frm.FileSaved = True
        frm.FileEdited = False
        frm.Text = frm.Text.Replace("*", "")

        Dim sf As SourceFile = frmMain.m_project.FindSourceFile(frm.Fullname)
        If sf IsNot Nothing Then sf.FileSaved = True
        frmMain.m_project.ProjectNeedsRebuilding = True

    End Sub

    ''' <summary>
    ''' Saves an editor window under a new name; the window then edits the new file, which joins
    ''' the project.
    ''' </summary>
    Public Sub SaveFileAs(Optional ByVal frm As frmProgram = Nothing)

        If frm Is Nothing Then frm = frmMain.m_project.CurrentSource
        If frm Is Nothing Then Exit Sub

        Dim dlg As New SaveFileDialog
        dlg.Title = "Save File As"
        dlg.Filter = GetFileFilter(frm.SourceType)
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.FileName = frm.Text.Replace("*", "")
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim szFile As String = Project.NormalisePath(dlg.FileName)

        ' The old file keeps its place in the project, closed; the window stays the current source.
        Dim bCurrent As Boolean = frm Is frmMain.m_project.CurrentSource
        If frm.Fullname <> "" Then frmMain.m_project.MarkFileAsClosed(frm.Fullname)
        If bCurrent Then frmMain.m_project.CurrentSource = frm

        frm.Fullname = szFile
        frm.Text = Path.GetFileName(szFile)
        SaveFile(frm)

        frmMain.m_project.AddFile(szFile, frmMain.m_project.Location, frm.SourceType)
        Dim sf As SourceFile = frmMain.m_project.FindSourceFile(szFile)
        If sf IsNot Nothing Then
            sf.m_frmProgram = frm
            sf.FileOpen = True
        End If
        frmMain.m_project.ShowInProjectTree()

    End Sub

End Module
