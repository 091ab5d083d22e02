Imports System.IO
Imports System.Text

''' <summary>
''' The main window's Build, Debug, Tools, Git, Options and Help menus and their tool strip
''' buttons.
''' </summary>
Partial Public Class frmMain

#Region "Build menu"

    ''' <summary>
    ''' The menu item and the tool strip button run the same code. The current file's builds go
    ''' through ProgramEventHandler, while the project's builds below go through m_project.
    ''' </summary>
    Private Sub ToFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToFileToolStripMenuItem.Click, tsbtnGenerate.Click
        ProgramEventHandler.GeneratePrgToFile()
    End Sub

    Private Sub AndRunToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AndRunToolStripMenuItem.Click, tsbtnGenAndLaunch.Click
        ProgramEventHandler.GenerateAndLoad()
    End Sub

    Private Sub ToMemoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToMemoryToolStripMenuItem.Click
        ProgramEventHandler.GenerateToMemory()
    End Sub

    Private Sub tsbtnGenerateP00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnGenerateP00.Click
        ProgramEventHandler.GenerateP00()
    End Sub

    ''' <summary>
    ''' Project builds are bound to both the menu item and a tool strip button, like the per-file
    ''' builds above.
    ''' </summary>
    Private Sub BuildToFileMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuildToFileMenuItem4.Click, tsbtnGenerateProject.Click
        m_project.BuildToFile()
    End Sub

    Private Sub AndRunToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AndRunToolStripMenuItem1.Click, tsbtnGenerateAndGoProject.Click
        m_project.BuildAndLoad()
    End Sub

    Private Sub ToMemoryToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToMemoryToolStripMenuItem1.Click
        m_project.BuildToMemory()
    End Sub

    Private Sub CleanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanToolStripMenuItem.Click
        ProgramEventHandler.Clean()
    End Sub

    Private Sub BuildEventsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuildEventsToolStripMenuItem.Click
        m_project.BuildEvents()
    End Sub

    ''' <summary>
    ''' The current file's builds need a BASIC or assembly file in front, the project's builds a
    ''' project, and nothing builds while a build runs.
    ''' </summary>
    Private Sub BuildToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles BuildToolStripMenuItem.DropDownOpening
        ' The states are worked out each time the menu opens, so they match the moment of opening.
        ' Build Events stays available during a build, because it does not test bIdle.
        Dim bIdle As Boolean = Not m_project.BuildingProject
        Dim bProgram As Boolean = m_eCurrentMode = CurrentScreen.EditingBASICFile Or m_eCurrentMode = CurrentScreen.EditingAssemblyFile
        ' Disabling the parent Program and Project items also blocks their submenus (file, run,
        ' memory).
        ProgramToolStripMenuItem.Enabled = bIdle And bProgram And m_project.CurrentSource IsNot Nothing
        ProjectToolStripMenuItem.Enabled = bIdle And m_project.ProjectLoaded
        CleanToolStripMenuItem.Enabled = bIdle And m_project.ProjectLoaded
        BuildEventsToolStripMenuItem.Enabled = m_project.ProjectLoaded
    End Sub

    ''' <summary>
    ''' A target picked in the tool strip becomes the project's target; the next build is a full
    ''' one and the sample programs follow the target.
    ''' </summary>
    Private Sub tsCboTarget_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCboTarget.DropDownClosed
        ' An empty text or the target already set does nothing. Picking the same machine again
        ' therefore does not force a full rebuild.
        If tsCboTarget.Text = "" Or tsCboTarget.Text = m_project.TargetMachineName Then Exit Sub
        m_project.SetTarget(tsCboTarget.Text)
        m_project.ProjectNeedsRebuilding = True
        ' The sample menus are rebuilt after SetTarget, so they are made for the new target.
        ProjectEventHandler.ShowSampleMenus()
    End Sub

    Private Sub tsbtnCancelBuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCancelBuild.Click
        ' Nothing is stopped here; the flag is only set, for the running build to read.
        m_bCancelBuild = True
    End Sub

    Private Sub GenerateBASICLoaderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateBASICLoaderToolStripMenuItem.Click, tsbtnGenerateBASICLoader.Click
        ProgramEventHandler.GenerateBASICLoader()
    End Sub

    Private Sub GenerateSYSCallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateSYSCallToolStripMenuItem.Click, tsbtnGenerateSYSCall.Click
        ProgramEventHandler.GenerateSYSCall()
    End Sub

    ''' <summary>
    ''' Builds the current file and shows where the program lies in memory.
    ''' </summary>
    Private Sub CalcMemoryUsageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcMemoryUsageToolStripMenuItem.Click
        ' The build runs before the stats are shown, so the figures belong to a fresh build of the
        ' current file.
        If m_project.CurrentSource Is Nothing Then Exit Sub
        ProgramEventHandler.GeneratePrgToFile()
        ProgramEventHandler.ShowProgramStats()
    End Sub

#End Region

#Region "Debug menu"

    ''' <summary>
    ''' The menu item and the tool strip button share this handler.
    ''' </summary>
    Private Sub DebugProgramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugProgramToolStripMenuItem.Click, tsbtnDebug.Click
        DebugEventHandler.DebugProgram()
    End Sub

    Private Sub DebugProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugProjectToolStripMenuItem.Click
        DebugEventHandler.DebugProject()
    End Sub

    Private Sub OpenDebuggerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDebuggerToolStripMenuItem.Click
        DebugEventHandler.DebugOpen()
    End Sub

    Private Sub OpenDebugger65816ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDebugger65816ToolStripMenuItem.Click
        DebugEventHandler.Debug65816Open()
    End Sub

    Private Sub DisableAllBreakpointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableAllBreakpointsToolStripMenuItem.Click
        DebugEventHandler.DebugDisableAll()
    End Sub

    Private Sub DeleteAllBreakpointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllBreakpointsToolStripMenuItem.Click
        DebugEventHandler.DebugDeleteAll()
    End Sub

    ''' <summary>
    ''' Debugging the program needs an assembly file in front, debugging the project a project;
    ''' nothing starts while a build runs.
    ''' </summary>
    Private Sub DebuggerToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles DebuggerToolStripMenuItem.DropDownOpening
        Dim bIdle As Boolean = Not m_project.BuildingProject
        ' Unlike the Build menu, a BASIC file in front does not enable program debugging; only an
        ' assembly file does.
        DebugProgramToolStripMenuItem.Enabled = bIdle And m_eCurrentMode = CurrentScreen.EditingAssemblyFile
        DebugProjectToolStripMenuItem.Enabled = bIdle And m_project.ProjectLoaded
        ' The breakpoint commands stay available during a build; they need only a loaded project.
        DisableAllBreakpointsToolStripMenuItem.Enabled = m_project.ProjectLoaded
        DeleteAllBreakpointsToolStripMenuItem.Enabled = m_project.ProjectLoaded
    End Sub

#End Region

#Region "Tools menu"

    ''' <summary>
    ''' Brings a tool window forward when it is already open; True when it was.
    ''' </summary>
    Private Function ToolWindowOpen(ByVal frm As Form, ByVal bDisplaying As Boolean) As Boolean
        ' Both the flag and a live form are needed. A form that was closed and disposed without
        ' its field being cleared counts as not open, so the caller builds a new one.
        If bDisplaying AndAlso frm IsNot Nothing AndAlso Not frm.IsDisposed Then
            ' A minimized window is restored first; otherwise Show and BringToFront would leave it
            ' on the taskbar.
            If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
            frm.Show()
            frm.BringToFront()
            Return True
        End If
        Return False
    End Function

    Private Sub SpriteEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpriteEditorToolStripMenuItem.Click, tsbtnSpriteEditor.Click
        If ToolWindowOpen(m_frmSpriteEditor, m_bDisplayingSpriteEditor) Then Exit Sub
        m_frmSpriteEditor = New dlgSpriteEdit
        m_bDisplayingSpriteEditor = True
        ' On closing, the flag and the field are reset together, so the next click takes the
        ' create path rather than reaching a disposed form.
        AddHandler m_frmSpriteEditor.FormClosed, Sub()
                                                     m_bDisplayingSpriteEditor = False
                                                     m_frmSpriteEditor = Nothing
                                                 End Sub
        ' Show(Me) makes the main window the owner, so the editor stays above it and minimizes
        ' with it.
        m_frmSpriteEditor.Show(Me)
    End Sub

    Private Sub CharacterEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CharacterEditorToolStripMenuItem.Click, tsbtnCharacterEditor.Click
        If ToolWindowOpen(m_frmCharacterEditor, m_bDisplayingCharEditor) Then Exit Sub
        m_frmCharacterEditor = New dlgCharEdit
        m_bDisplayingCharEditor = True
        AddHandler m_frmCharacterEditor.FormClosed, Sub()
                                                        m_bDisplayingCharEditor = False
                                                        m_frmCharacterEditor = Nothing
                                                    End Sub
        m_frmCharacterEditor.Show(Me)
    End Sub

    Private Sub ScreenEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenEditorToolStripMenuItem.Click, tsbtnScreenEditor.Click
        If ToolWindowOpen(m_frmScreenDesigner, m_bDisplayingScreenDesigner) Then Exit Sub
        ' The editor clears the field and the flag itself when it closes.
        m_frmScreenDesigner = New frmScreenDesigner
        m_bDisplayingScreenDesigner = True
        m_frmScreenDesigner.Show(Me)
    End Sub

    Private Sub SIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SIDToolStripMenuItem.Click
        If ToolWindowOpen(m_frmSIDTool, m_bDisplayingSIDTool) Then Exit Sub
        m_frmSIDTool = New dlgSIDToolBase
        m_bDisplayingSIDTool = True
        AddHandler m_frmSIDTool.FormClosed, Sub()
                                                m_bDisplayingSIDTool = False
                                                m_frmSIDTool = Nothing
                                            End Sub
        m_frmSIDTool.Show(Me)
    End Sub

    Private Sub ScreenCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenCalculatorToolStripMenuItem.Click
        ' The calculator is modal and lives only for this call, so no field or flag tracks it.
        Dim dlg As New dlgVIC20ScreenCalc
        dlg.ShowDialog(Me)
    End Sub

    Private Sub StatisticsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatisticsToolStripMenuItem.Click
        ' Unlike Calc Memory Usage, this shows the stats without building first.
        ProgramEventHandler.ShowProgramStats()
    End Sub

    Private Sub MemoryViewerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemoryViewerToolStripMenuItem.Click
        If ToolWindowOpen(m_frmMemory, m_bDisplayingMemory) Then Exit Sub
        ' MemoryShow creates and shows the window; this handler only brings an open one forward.
        MemoryEventHandler.MemoryShow()
    End Sub

    Private Sub HexEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HexEditorToolStripMenuItem.Click
        If ToolWindowOpen(m_frmBinaryEditor, m_bDisplayingBinEditTool) Then Exit Sub
        ' No FormClosed handler is attached here. After a close, ToolWindowOpen's IsDisposed test
        ' still leads to a new window.
        m_frmBinaryEditor = New frmBinaryEditor
        m_bDisplayingBinEditTool = True
        m_frmBinaryEditor.Show(Me)
    End Sub

    Private Sub ScreenCodeBuilderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenCodeBuilderToolStripMenuItem.Click
        If ToolWindowOpen(m_frmScreenCodes, m_bDisplayingCodeBuilderTool) Then Exit Sub
        m_frmScreenCodes = New frmTools
        m_bDisplayingCodeBuilderTool = True
        AddHandler m_frmScreenCodes.FormClosed, Sub()
                                                    m_bDisplayingCodeBuilderTool = False
                                                    m_frmScreenCodes = Nothing
                                                End Sub
        m_frmScreenCodes.Show(Me)
    End Sub

    ''' <summary>
    ''' Values of a function of x (dlgFunction) for x from the start to the end value in steps,
    ''' written at the cursor as DATA lines in BASIC or BYTE (WORD past 255) lines in assembly.
    ''' </summary>
    Private Sub DataGeneratorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGeneratorToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim dlg As New dlgFunction
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Dim lValues As New List(Of Integer)
        ' Val turns an unreadable setting into 0. A step of 0 is replaced by 1, because the loop
        ' below would never end on 0.
        Dim dTo As Double = Val(My.Settings.cfgpgXTo)
        Dim dStep As Double = Val(My.Settings.cfgpgXStep)
        If dStep = 0 Then dStep = 1
        Dim mp As New MathParserNet.Parser()
        Try
            Dim dX As Double = My.Settings.cfgpgXFrom
            ' The sign of the step chooses the direction. From 0 to 10 in steps of 2.5 gives x =
            ' 0, 2.5, 5, 7.5, 10, which is five values. With From above To and a positive step
            ' nothing runs, and the method ends at the Count test.
            Do While (dStep > 0 And dX <= dTo) Or (dStep < 0 And dX >= dTo)
                ' x is set afresh for each value and removed after the evaluation, so the next
                ' AddVariable starts without an x.
                mp.AddVariable("x", dX)
                ' Each result is rounded to an integer by SimplifyInt. Any exception, such as a
                ' bad expression, ends the whole command before anything is written.
                lValues.Add(mp.SimplifyInt(dlg.m_szFunction, MathParserNet.Parser.RoundingMethods.Round))
                mp.RemoveVariable("x")
                dX += dStep
            Loop
        Catch ex As Exception
            MessageBox.Show("The function can't be worked out: " & ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
        If lValues.Count = 0 Then Exit Sub

        Dim bBASIC As Boolean = m_eCurrentMode = CurrentScreen.EditingBASICFile
        ' A single value below 0 or above 255 makes every line WORD, so the values all keep the
        ' same width.
        Dim bWords As Boolean = lValues.Any(Function(n) n < 0 Or n > 255)
        ' Math.Max keeps the loop step at 1 or more, because a per-line setting of 0 would make
        ' the For loop below never advance.
        Dim nPerLine As Integer = Math.Max(1, My.Settings.cfgDATAValsPerLine)
        Dim nLine As Integer = My.Settings.cfgLineNumber
        Dim sb As New StringBuilder
        ' The first line holds the function as a comment. In BASIC it takes the starting line
        ' number. For example, with start 10, increment 10, 12 values and 8 per line, the output
        ' is 10 comment, 20 DATA with eight values, and 30 DATA with four.
        sb.AppendLine(If(bBASIC, nLine.ToString & " ", "") & CommentPrefix() & "f(x) = " & dlg.m_szFunction)
        If bBASIC Then nLine += My.Settings.cfgLineInc
        For nIdx As Integer = 0 To lValues.Count - 1 Step nPerLine
            ' BASIC keeps signed decimals. In assembly, n And &HFFFF gives the 16-bit pattern, so
            ' -1 becomes $FFFF and 300 becomes $012C. In byte mode, 200 becomes $C8.
            Dim aszValues As IEnumerable(Of String) = lValues.Skip(nIdx).Take(nPerLine).Select(Function(n) If(bBASIC, n.ToString, If(bWords, "$" & (n And &HFFFF).ToString("X4"), "$" & n.ToString("X2"))))
            If bBASIC Then
                sb.AppendLine(nLine.ToString & " DATA " & String.Join(",", aszValues))
                nLine += My.Settings.cfgLineInc
            Else
                sb.AppendLine(vbTab & If(bWords, "WORD", "BYTE") & vbTab & String.Join(", ", aszValues))
            End If
        Next
        fctb.InsertText(sb.ToString)
    End Sub

    ''' <summary>
    ''' Makes an empty disk image; its kind (D64, D71, D81) follows the file's extension.
    ''' </summary>
    Private Sub CreateDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateDToolStripMenuItem.Click
        Dim dlg As New SaveFileDialog
        dlg.Title = "Create Disk Image"
        dlg.Filter = "D64 Disk Image (*.d64)|*.d64|D71 Disk Image (*.d71)|*.d71|D81 Disk Image (*.d81)|*.d81"
        If m_project.ProjectLoaded Then
            dlg.InitialDirectory = m_project.Location
            ' The default name always ends in .d64. A D71 or D81 image needs that extension chosen
            ' in the dialog.
            dlg.FileName = m_project.Name & ".d64"
        End If
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        ' The proposed disk name is the file name in upper case. Cancelling the InputBox returns
        ' "", which stops here.
        Dim szDiskName As String = InputBox("Disk name:", My.Settings.cfgAppName, Path.GetFileNameWithoutExtension(dlg.FileName).ToUpper)
        If szDiskName = "" Then Exit Sub
        ' ToUpper is applied again because the user may have typed lower case. The log line is
        ' written only when CreateEmptyDisk reports success.
        If DiskModule.CreateEmptyDisk(dlg.FileName, szDiskName.ToUpper) Then
            m_Logger.LogOutput("Created disk image """ & dlg.FileName & """", False)
        End If
    End Sub

    ''' <summary>
    ''' Joins files, one after the other in the order chosen, into a new file.
    ''' </summary>
    Private Sub CombineFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombineFilesToolStripMenuItem.Click
        Dim dlgOpen As New OpenFileDialog
        dlgOpen.Title = "Files to combine"
        dlgOpen.Filter = "All Files (*.*)|*.*"
        dlgOpen.Multiselect = True
        If m_project.ProjectLoaded Then dlgOpen.InitialDirectory = m_project.Location
        If dlgOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Dim dlgSave As New SaveFileDialog
        dlgSave.Title = "Combined file"
        dlgSave.Filter = dlgOpen.Filter
        ' The save dialog starts in the folder of the first selected file.
        dlgSave.InitialDirectory = Path.GetDirectoryName(dlgOpen.FileNames(0))
        If dlgSave.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Try
            Dim lBytes As New List(Of Byte)
            For Each szFile As String In dlgOpen.FileNames
                ' Files are appended in the order of the FileNames array, with nothing between
                ' them, and all of them are held in memory. A failed read jumps to the Catch
                ' before WriteAllBytes, so no output file is written.
                lBytes.AddRange(File.ReadAllBytes(szFile))
            Next
            File.WriteAllBytes(dlgSave.FileName, lBytes.ToArray)
            m_Logger.LogOutput("Combined " & dlgOpen.FileNames.Length.ToString & " files into """ & dlgSave.FileName & """ (" & lBytes.Count.ToString & " bytes)", False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A text (the selection, or one typed) cut into lines of a given width, written at the cursor
    ''' as PRINT lines in BASIC or TEXT lines in assembly.
    ''' </summary>
    Private Sub StringFormatterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StringFormatterToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        ' In a selection, CR is dropped and LF becomes a space, so each CRLF line break becomes
        ' one space.
        Dim szText As String = fctb.SelectedText.Replace(vbCr, "").Replace(vbLf, " ")
        If szText = "" Then szText = InputBox("Text:", My.Settings.cfgAppName)
        If szText = "" Then Exit Sub
        ' Val gives 0 for a cancel or a non-number, which stops the method at the next test. CInt
        ' rounds, so "40.6" becomes 41.
        Dim nWidth As Integer = CInt(Val(InputBox("Characters a line:", My.Settings.cfgAppName, "40")))
        If nWidth < 1 Then Exit Sub

        Dim bBASIC As Boolean = m_eCurrentMode = CurrentScreen.EditingBASICFile
        Dim bKick As Boolean = m_project.CurrentSource.SourceType = sourceFileType.KickAssembler
        Dim nLine As Integer = My.Settings.cfgLineNumber
        Dim sb As New StringBuilder
        ' A quote ends a string in both languages, so it becomes an apostrophe.
        szText = szText.Replace("""", "'")
        ' The text is cut at fixed widths, even in the middle of a word. Ninety-five characters at
        ' width 40 give parts of 40, 40 and 15. Unlike the data generator, no header line is
        ' added.
        For nIdx As Integer = 0 To szText.Length - 1 Step nWidth
            Dim szPart As String = szText.Substring(nIdx, Math.Min(nWidth, szText.Length - nIdx))
            If bBASIC Then
                sb.AppendLine(nLine.ToString & " PRINT """ & szPart & """")
                nLine += My.Settings.cfgLineInc
            Else
                ' Kick Assembler gets ".text"; the other assemblers get "TEXT".
                sb.AppendLine(vbTab & If(bKick, ".text", "TEXT") & vbTab & """" & szPart & """")
            End If
        Next
        fctb.InsertText(sb.ToString)
    End Sub

    ''' <summary>
    ''' The assembly source in front in Kick Assembler's syntax, in a new window: comments with
    ''' "//", labels with a colon, the data and include directives in their Kick form, and
    ''' assignments as constants.
    ''' </summary>
    Private Sub StudioToKickConversionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StudioToKickConversionToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        ' Only plain Assembly sources are converted, not 65816 or sources already in Kick form.
        ' OrElse skips the type test when there is no editor.
        If fctb Is Nothing OrElse m_project.CurrentSource.SourceType <> sourceFileType.Assembly Then Exit Sub

        Dim sb As New StringBuilder
        For Each szLine As String In fctb.Lines
            ' The comment starts at the first semicolon outside quotes.
            Dim szComment As String = ""
            Dim bInQuotes As Boolean = False
            For nIdx As Integer = 0 To szLine.Length - 1
                ' A semicolon inside quotes is text, not a comment. For example, TEXT "a;b" ; note
                ' keeps TEXT "a;b" as code and makes "// note" the comment.
                If szLine(nIdx) = """"c Then bInQuotes = Not bInQuotes
                If szLine(nIdx) = ";"c And Not bInQuotes Then
                    szComment = "//" & szLine.Substring(nIdx + 1)
                    szLine = szLine.Substring(0, nIdx)
                    Exit For
                End If
            Next

            Dim szCode As String = szLine.TrimEnd
            ' The leading whitespace is kept as the indent, and it decides below whether the first
            ' word is a label.
            Dim szIndent As String = szCode.Substring(0, szCode.Length - szCode.TrimStart.Length)
            ' The line is split into at most two parts: the first word and the rest of the line.
            Dim aszWords() As String = szCode.Trim.Split(New Char() {" "c, vbTab(0)}, 2, StringSplitOptions.RemoveEmptyEntries)
            If aszWords.Length > 0 Then
                Dim szRest As String = If(aszWords.Length > 1, aszWords(1).Trim, "")
                ' "SCREEN = $0400" becomes ".const SCREEN = $0400". A line whose first word starts
                ' with "*", such as "* = $C000", is not made a constant. It falls to the last
                ' branch and KickLine returns it unchanged.
                If szRest.StartsWith("=") And Not aszWords(0).StartsWith("*") Then
                    szCode = szIndent & ".const " & aszWords(0) & " " & szRest
                ElseIf szIndent = "" And Not aszWords(0).StartsWith("*") And Not KickDirective(aszWords(0)) And aszWords(0) <> "" Then
                    ' A word in the first column is a label.
                    szCode = aszWords(0).TrimEnd(":"c) & ":" & If(szRest <> "", vbTab & KickLine(szRest), "")
                Else
                    ' Indented lines are converted as an instruction or directive with their
                    ' indent kept, so a tab then "WORD $1000" becomes a tab then ".word $1000".
                    szCode = szIndent & KickLine(szCode.Trim)
                End If
            End If
            ' A space separates the code and the comment only when both are present. A
            ' comment-only line becomes "//..." and an empty line stays empty.
            sb.AppendLine(szCode & If(szCode <> "" And szComment <> "", " ", "") & szComment)
        Next
        ' Any "*" is removed from the editor's title before the name is made, so "game.asm*" gives
        ' "game_kick.asm".
        ShowImportedText(Path.GetFileNameWithoutExtension(m_project.CurrentSource.Text.Replace("*", "")) & "_kick.asm", sb.ToString, sourceFileType.KickAssembler)
    End Sub

    Private Function KickDirective(ByVal szWord As String) As Boolean
        ' The test ignores case through ToUpper. The words must match the cases of KickLine, or a
        ' directive in the first column would be turned into a label.
        Select Case szWord.ToUpper
            Case "BYTE", "BYT", "DCB", "WORD", "DCW", "TEXT", "INCASM", "INCBIN"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' One instruction or directive (no label) in Kick Assembler's form.
    ''' </summary>
    Private Function KickLine(ByVal szCode As String) As String
        Dim aszWords() As String = szCode.Split(New Char() {" "c, vbTab(0)}, 2, StringSplitOptions.RemoveEmptyEntries)
        If aszWords.Length = 0 Then Return szCode
        Dim szRest As String = If(aszWords.Length > 1, aszWords(1).Trim, "")
        ' Words not in the list, including every 6502 mnemonic, are returned exactly as given.
        Select Case aszWords(0).ToUpper
            Case "BYTE", "BYT", "DCB"
                Return ".byte " & szRest
            Case "WORD", "DCW"
                Return ".word " & szRest
            Case "TEXT"
                Return ".text " & szRest
            Case "INCASM"
                Return "#import " & szRest
            Case "INCBIN"
                Return ".import binary " & szRest
        End Select
        Return szCode
    End Function

    ''' <summary>
    ''' The user's tools (cfgTools, run as cfgExes with cfgParams) in the Tools menus.
    ''' </summary>
    Private Sub ToolsToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsToolStripMenuItem.DropDownOpening, ToolStripMenuItem16.DropDownOpening
        ' Both user menus are rebuilt whenever either parent opens. Clear comes first so that
        ' items do not pile up on each opening.
        For Each mnuUser As ToolStripMenuItem In {UserToolStripMenuItem, ToolsUserMenuItem17}
            mnuUser.DropDownItems.Clear()
            If My.Settings.cfgTools IsNot Nothing Then
                For nTool As Integer = 0 To My.Settings.cfgTools.Count - 1
                    Dim mnuTool As New ToolStripMenuItem(My.Settings.cfgTools(nTool))
                    ' The Tag holds the tool's index, which UserTool_Click uses to look up the
                    ' program and parameters in cfgExes and cfgParams.
                    mnuTool.Tag = nTool
                    AddHandler mnuTool.Click, AddressOf UserTool_Click
                    mnuUser.DropDownItems.Add(mnuTool)
                Next
            End If
            ' With no tools configured, the user menu is disabled rather than left empty.
            mnuUser.Enabled = mnuUser.DropDownItems.Count > 0
        Next
    End Sub

    Private Sub UserTool_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nTool As Integer = CInt(CType(sender, ToolStripMenuItem).Tag)
        ' An index past the end of cfgExes does nothing. A missing cfgParams entry means no
        ' parameters.
        If My.Settings.cfgExes Is Nothing OrElse nTool >= My.Settings.cfgExes.Count Then Exit Sub
        Dim szParams As String = ""
        ' "<NULL>" stands for no parameters.
        If My.Settings.cfgParams IsNot Nothing AndAlso nTool < My.Settings.cfgParams.Count AndAlso My.Settings.cfgParams(nTool) <> "<NULL>" Then
            szParams = My.Settings.cfgParams(nTool)
        End If
        Try
            ' Process.Start failures, such as a missing program, end in the message below rather
            ' than an exception.
            Process.Start(My.Settings.cfgExes(nTool), szParams)
        Catch ex As Exception
            MessageBox.Show("Can't start " & My.Settings.cfgExes(nTool) & ": " & ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#End Region

#Region "Options"

    ''' <summary>
    ''' The options dialog; on OK the open editors take the new colours and fonts.
    ''' </summary>
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click, ToolsOptionsMenuItem18.Click, tsbtnOptions.Click, tsProjectOptions.Click
        Dim dlg As New DlgConfig
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' Only sources that have an editor window are updated. Without a loaded project, none
            ' are.
            If m_project.ProjectLoaded Then
                For Each sf As SourceFile In m_project.m_Source
                    If sf.m_frmProgram IsNot Nothing Then
                        sf.m_frmProgram.UpdateFCTBStyles()
                        ' HighlightSyntax gets the editor's whole Range, so every line is coloured
                        ' again with the new styles, not only changed text.
                        sf.m_frmProgram.HighlightSyntax(New FastColoredTextBoxNS.TextChangedEventArgs(sf.m_frmProgram.FastColoredTextBox1.Range))
                    End If
                Next
                m_project.DocMapUpdateColours()
            End If
        End If
    End Sub

#End Region

#Region "Git menu"

    ''' <summary>
    ''' The file in front, as git names it (relative to the project folder); empty when none.
    ''' </summary>
    Private Function GitCurrentFile() As String
        ' A source with an empty Fullname also gives "", which the Git menu treats as no file.
        If m_project.CurrentSource Is Nothing OrElse m_project.CurrentSource.Fullname = "" Then Return ""
        Return MiscFunctions.GetFileMinusLocation(m_project.CurrentSource.Fullname)
    End Function

    ''' <summary>
    ''' Git commands work once the project has a repository; Init only before.
    ''' </summary>
    Private Sub GitToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles GitToolStripMenuItem.DropDownOpening
        Dim bRepository As Boolean = m_project.HasGitRepository
        ' Add and Diff need a repository and a named file in front. The other commands need only
        ' the repository.
        Dim bFile As Boolean = bRepository And GitCurrentFile() <> ""
        ' Init is offered only for a loaded project that has no repository yet.
        InitToolStripMenuItem.Enabled = Not bRepository And m_project.ProjectLoaded
        CommitToolStripMenuItem.Enabled = bRepository
        AddToolStripMenuItem.Enabled = bFile
        AddAllToolStripMenuItem.Enabled = bRepository
        ShowLogToolStripMenuItem.Enabled = bRepository
        ShowStatusToolStripMenuItem.Enabled = bRepository
        DiffToolStripMenuItem.Enabled = bFile
        ManageIgnoreListToolStripMenuItem.Enabled = bRepository
        BranchesToolStripMenuItem.Enabled = bRepository
    End Sub

    Private Sub InitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitToolStripMenuItem.Click
        ShowGitOutput(GitHubLib.gitInit(m_project.Location, m_project.Name, "", m_project.Author, False))
        ' The project tree is redrawn after commands that change what git tracks. Diff, Log and
        ' Status leave it alone.
        m_project.ShowInProjectTree()
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        If GitCurrentFile() = "" Then Exit Sub
        ShowGitOutput(GitHubLib.gitAdd(GitCurrentFile()))
        m_project.ShowInProjectTree()
    End Sub

    Private Sub AddAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddAllToolStripMenuItem.Click
        ShowGitOutput(GitHubLib.gitAddAll())
        m_project.ShowInProjectTree()
    End Sub

    Private Sub CommitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommitToolStripMenuItem.Click
        Dim dlg As New dlgCommit
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' GitCurrentFile may be "" here. The author and email typed are kept on the project,
            ' where Merge reads them.
            ShowGitOutput(GitHubLib.gitCommit(dlg.m_szComment, dlg.m_szAuthor, dlg.m_szEmail, GitCurrentFile()))
            m_project.Author = dlg.m_szAuthor
            m_project.Email = dlg.m_szEmail
            m_project.ShowInProjectTree()
        End If
    End Sub

    Private Sub DiffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiffToolStripMenuItem.Click
        If GitCurrentFile() = "" Then Exit Sub
        ShowGitOutput(GitHubLib.gitDiff(GitCurrentFile()))
    End Sub

    Private Sub ShowLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowLogToolStripMenuItem.Click
        ShowGitOutput(GitHubLib.gitLog())
    End Sub

    Private Sub ShowStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowStatusToolStripMenuItem.Click
        ShowGitOutput(GitHubLib.gitStatus())
    End Sub

    Private Sub ManageIgnoreListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageIgnoreListToolStripMenuItem.Click
        Dim dlg As New dlgGitIgnoreList
        dlg.ShowDialog(Me)
    End Sub

    Private Sub CreateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateToolStripMenuItem.Click
        Dim dlg As New dlgBranchName
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' Create, Switch and Merge all ask for the branch name through the same dlgBranchName
            ' dialog.
            ShowGitOutput(GitHubLib.GitCreateBranch(dlg.m_szBranchName))
        End If
    End Sub

    Private Sub ListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListToolStripMenuItem.Click
        ShowGitOutput(GitHubLib.GitListBranches())
    End Sub

    Private Sub SwitchToToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwitchToToolStripMenuItem.Click
        Dim dlg As New dlgBranchName
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ShowGitOutput(GitHubLib.GitSwitchBranch(dlg.m_szBranchName))
            m_project.ShowInProjectTree()
        End If
    End Sub

    ''' <summary>
    ''' Merges a branch into the current one, signed with the project's author and email (asked
    ''' for when the project has none).
    ''' </summary>
    Private Sub MergeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MergeToolStripMenuItem.Click
        Dim dlg As New dlgBranchName
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' Missing either value opens the commit dialog with "Merge <branch>" filled in, but only
        ' its author and email are used. Cancelling it cancels the merge.
        If m_project.Author = "" Or m_project.Email = "" Then
            Dim dlgSign As New dlgCommit
            dlgSign.txtComment.Text = "Merge " & dlg.m_szBranchName
            If dlgSign.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            m_project.Author = dlgSign.m_szAuthor
            m_project.Email = dlgSign.m_szEmail
        End If
        ShowGitOutput(GitHubLib.gitMerge(m_project.Author, m_project.Email, dlg.m_szBranchName))
        m_project.ShowInProjectTree()
    End Sub

#End Region

#Region "Help menu"

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click, HelpContentsMenuItem22.Click, tsbtnHelp.Click, tsProjectHelp.Click
        HelpEventHandler.HelpShow()
    End Sub

    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click, HelpSearchMenuItem23.Click
        HelpEventHandler.HelpSearch()
    End Sub

    ''' <summary>
    ''' The Links menus hold the links of cfgHelpLinks.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.DropDownOpening, ToolStripMenuItem21.DropDownOpening
        ' Both Links menus are refilled whenever either Help menu opens.
        HelpEventHandler.FillLinksMenu(LinksToolStripMenuItem)
        HelpEventHandler.FillLinksMenu(HelpLinksMenuItem24)
    End Sub

    Private Sub HomepageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomepageToolStripMenuItem.Click, HelpHomepageMenuItem25.Click
        ' The address comes from settings. The second argument is the text describing what the
        ' address is for.
        HelpEventHandler.OpenAddress(My.Settings.cfgHomepageAddress, "the homepage")
    End Sub

    Private Sub BugReportCommentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BugReportCommentToolStripMenuItem.Click, HelpBugreportMenuItem26.Click
        HelpEventHandler.OpenAddress(My.Settings.cfgBugReportAddress, "bug reports and comments")
    End Sub

    Private Sub DonateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DonateToolStripMenuItem.Click, HelpDonateMenuItem27.Click
        HelpEventHandler.OpenAddress(My.Settings.cfgDonateAddress, "donations")
    End Sub

    Private Sub BuyMeACoffeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyMeACoffeeToolStripMenuItem.Click
        HelpEventHandler.OpenAddress(My.Settings.cfgCoffeeAddress, "buying a coffee")
    End Sub

    Private Sub AboutCBMPrgStudioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutCBMPrgStudioToolStripMenuItem.Click, HelpAboutMenuItem28.Click
        ' The menu item and its counterpart in the second menu share this handler.
        HelpEventHandler.About()
    End Sub

#End Region

End Class
