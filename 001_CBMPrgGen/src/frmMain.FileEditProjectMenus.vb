Imports System.IO
Imports System.Text

''' <summary>
''' The main window's File, Edit, View, Project and Window menus, their tool strip buttons, the
''' print document, and the other controls of the window itself.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' The comment start of the current source: REM for BASIC, // for Kick Assembler, a semicolon for
    ''' other assembly.
    ''' </summary>
    Private Function CommentPrefix() As String
        ' Both BASIC modes comment with REM. In any other mode the current source's type decides,
        ' and with no current source the result is the semicolon.
        Select Case m_eCurrentMode
            Case CurrentScreen.EditingBASICFile, CurrentScreen.EditingpBASICFile
                Return "REM "
            Case Else
                If m_project.CurrentSource IsNot Nothing AndAlso m_project.CurrentSource.SourceType = sourceFileType.KickAssembler Then Return "// "
                Return "; "
        End Select
    End Function

    ''' <summary>
    ''' Puts lines of text above the line the cursor is on.
    ''' </summary>
    Private Sub InsertLinesAboveCursor(ByVal szLines As String)
        ' Every caller that inserts text goes through this helper, so the cursor line and a
        ' missing editor are handled in one place.
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        ' Moving the selection start to column 0 of the cursor's line makes the text go in front
        ' of that line. The CrLf added below then pushes the original line down, so callers pass
        ' text without a trailing line break.
        fctb.Selection.Start = New FastColoredTextBoxNS.Place(0, fctb.Selection.Start.iLine)
        fctb.InsertText(szLines & vbCrLf)
    End Sub

    ''' <summary>
    ''' Replaces the whole text of the current editor in one step that can be undone.
    ''' </summary>
    Private Sub ReplaceEditorText(ByVal szText As String)
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        ' Selecting everything first makes InsertText overwrite the whole content instead of
        ' adding to it.
        fctb.SelectAll()
        fctb.InsertText(szText)
    End Sub

#Region "File menu"

    ''' <summary>
    ''' With no source type given, unlike the two handlers below, this handler serves the menu items
    ''' and toolbar buttons listed after Handles.
    ''' </summary>
    Private Sub FileNewProjectMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileNewProjectMenuItem4.Click, NewProjectToolStripMenuItem.Click, tsbtnNewProject.Click, tsProjectNew.Click
        ProjectEventHandler.CreateNewProject()
    End Sub

    Private Sub FileNewAssemblerProjectMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileNewAssemblerProjectMenuItem5.Click, NewAssemblerProjectToolStripMenuItem.Click
        ProjectEventHandler.CreateNewProject(sourceFileType.Assembly)
    End Sub

    Private Sub FileNewBASICProjectMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileNewBASICProjectMenuItem6.Click, NewBASICProjectToolStripMenuItem.Click
        ProjectEventHandler.CreateNewProject(sourceFileType.BASIC)
    End Sub

    Private Sub FileOpenProjectMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileOpenProjectMenuItem7.Click, OpenProjectToolStripMenuItem.Click, tsbtnOpenProject.Click, tsProjectOpen.Click
        ProjectEventHandler.OpenProject()
    End Sub

    ''' <summary>
    ''' The start page lists the recent projects to open.
    ''' </summary>
    Private Sub ProjectBrowserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectBrowserToolStripMenuItem.Click
        ViewEventHandler.ShowStartPage()
    End Sub

    Private Sub SaveProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveProjectToolStripMenuItem.Click
        ' Passes False, where the Save All button passes True.
        m_project.SaveProject(False)
    End Sub

    Private Sub CloseProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseProjectToolStripMenuItem.Click
        ' Menus fall back to the no-project state only when CloseProject returns True. A close the
        ' user declines leaves the menus as they were.
        If m_project.CloseProject(True) Then
            UpdateMenus(CurrentScreen.NoProjectLoaded)
        End If
    End Sub

    Private Sub SaveFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFileToolStripMenuItem.Click, tsbtnSave.Click
        FileEventHandler.SaveFile()
    End Sub

    Private Sub SaveFileAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFileAsToolStripMenuItem.Click
        FileEventHandler.SaveFileAs()
    End Sub

    ''' <summary>
    ''' Saves every changed source window and the project.
    ''' </summary>
    Private Sub tsbtnSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSaveAll.Click
        m_project.SaveProject(True)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click, FileExitMenuItem9.Click
        Me.Close()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ' With no editor in front, nothing is prepared and no dialog appears.
        If Not PreparePrint() Then Exit Sub
        Dim dlg As New PrintDialog
        ' Binding the dialog to PrintDocument1 makes the printer and page choices apply to the
        ' document that is printed.
        dlg.Document = PrintDocument1
        If dlg.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        If Not PreparePrint() Then Exit Sub
        ' Preview also pages through PrintDocument1_PrintPage, which uses up m_szStringToPrint, so
        ' PreparePrint must fill it again before each preview.
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The text and font of the current editor become what PrintDocument1 prints.
    ''' </summary>
    Private Function PreparePrint() As Boolean
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Return False
        m_szStringToPrint = fctb.Text
        m_prtFont = fctb.Font
        ' Any asterisk in the window title is removed from the print job name, so "main.bas*"
        ' becomes "main.bas".
        PrintDocument1.DocumentName = m_project.CurrentSource.Text.Replace("*", "")
        Return True
    End Function

    ''' <summary>
    ''' Prints as much of the remaining text as fits the page, and asks for another page while
    ''' text is left. The text is set again before the next print or preview.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim nCharacters As Integer
        Dim nLines As Integer
        Dim oFormat As New StringFormat()
        ' The margin bounds keep the text inside the page margins the print settings give.
        Dim rcPage As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' Only whole lines go on the page.
        oFormat.Trimming = StringTrimming.Word
        ' MeasureString reports how many characters and lines of the remaining text fit the
        ' rectangle. DrawString below draws with the same font, rectangle and format, so both
        ' agree on what is on this page.
        e.Graphics.MeasureString(m_szStringToPrint, m_prtFont, rcPage.Size, oFormat, nCharacters, nLines)
        e.Graphics.DrawString(m_szStringToPrint, m_prtFont, Brushes.Black, rcPage, oFormat)
        ' The printed part is dropped. For example, 5000 characters of which 3000 fit leave 2000
        ' for the next page, so a second PrintPage call follows.
        m_szStringToPrint = m_szStringToPrint.Substring(nCharacters)
        e.HasMorePages = m_szStringToPrint.Length > 0
    End Sub

#End Region

#Region "Import"

    ''' <summary>
    ''' Opens the text in a new editor window that belongs to no file yet; saving it asks for a name
    ''' and adds it to the project.
    ''' </summary>
    Private Sub ShowImportedText(ByVal szName As String, ByVal szText As String, ByVal nType As Integer)
        ' An empty Fullname is what marks the window as having no file behind it.
        Dim frm As New frmProgram
        frm.Fullname = ""
        frm.SourceType = nType
        frm.Text = szName
        frm.FastColoredTextBox1.Text = szText
        frm.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.Document
        ' The window docks into DockPanel1 in the document area set by ShowHint.
        frm.Show(DockPanel1)
        ' The text is not in any file yet.
        frm.FileSaved = False
        ' The new window becomes the current source before the menus are rebuilt for its type, so
        ' the menus match it.
        m_project.CurrentSource = frm
        UpdateMenus(m_project.CurrentScreenForType(nType))
    End Sub

    Private Function AskImportFile(ByVal szTitle As String, ByVal szFilter As String) As String
        ' Callers treat an empty result as a cancel, so every import stops there without reading
        ' anything.
        Dim dlg As New OpenFileDialog
        dlg.Title = szTitle
        dlg.Filter = szFilter
        ' The dialog starts in the project's folder.
        dlg.InitialDirectory = m_project.Location
        If dlg.ShowDialog() <> DialogResult.OK Then Return ""
        Return dlg.FileName
    End Function

    Private Sub BASICFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BASICFileToolStripMenuItem.Click, tsbtnImportBASIC.Click

        Dim szFile As String = AskImportFile("Import BASIC File", "Program Files (*.prg)|*.prg|Disk Images (*.d64;*.d71;*.d81)|*.d64;*.d71;*.d81|All Files (*.*)|*.*")
        If szFile = "" Then Exit Sub
        ImportBASICFile(szFile)

    End Sub

    ''' <summary>
    ''' A tokenised BASIC program (.prg) as BASIC text for the project's target. Keywords come
    ''' from the target's token table; two-byte tokens are read through their prefix byte. Text in
    ''' quotes and after REM is written as characters, with control codes in braces. From a disk
    ''' image, the program picked from its directory is imported.
    ''' </summary>
    Friend Sub ImportBASICFile(ByVal szFile As String)

        ' The extension is lower-cased, so ".D64" counts as a disk image too.
        If {".d64", ".d71", ".d81"}.Contains(Path.GetExtension(szFile).ToLower) Then
            Dim dlg As New dlgD64Image(szFile)
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' After the user picks a program from the image, the path the dialog returns is read
            ' in place of the image.
            szFile = dlg.GetImportFileName()
        End If

        Dim byPrg() As Byte = File.ReadAllBytes(szFile)
        ' The token tables come from the project's target machine, so the same bytes can give
        ' different keywords on different targets.
        Dim oBasic As New CBasic(CInt(m_project.TargetMachineType))
        Dim sbText As New StringBuilder
        ' The first two bytes are the load address. Each line then holds the address of the next
        ' line, its number and its tokens up to a zero byte; a next address of zero ends the
        ' program.
        Dim p As Integer = 2
        ' Four bytes are needed for the link and the line number. The loop stops at a link of two
        ' zero bytes or when fewer than four bytes are left. The link's value is never followed;
        ' lines are read one after another.
        While p + 3 < byPrg.Length AndAlso (byPrg(p) <> 0 Or byPrg(p + 1) <> 0)
            ' Little-endian line number: bytes 16 and 39 give 16 + 39 * 256 = 10000.
            Dim nLineNumber As Integer = byPrg(p + 2) + byPrg(p + 3) * 256
            sbText.Append(nLineNumber.ToString & " ")
            ' Skips the link and line number, leaving p on the first token of the line.
            p += 4
            ' Quote and REM state start fresh on every line, so an unclosed quote does not carry
            ' over.
            Dim bQuote As Boolean = False
            Dim bRem As Boolean = False
            While p < byPrg.Length AndAlso byPrg(p) <> 0
                Dim byCode As Byte = byPrg(p)
                ' Code 34 is the double quote. It flips quote mode and is still written below as a
                ' character, through GetScreenCodeString.
                If byCode = 34 Then bQuote = Not bQuote
                ' Bytes of 128 and up are keywords only outside quotes and before a REM. Elsewhere
                ' they fall to the character branch.
                If byCode >= 128 And Not bQuote And Not bRem Then
                    Dim szKeyword As String = oBasic.GetTokenString(byCode, 0)
                    ' The "LAST_TOKEN" result marks a prefix byte. The following byte is then
                    ' looked up with this one as its prefix, and p stays on it so the shared step
                    ' below moves past both bytes.
                    If szKeyword = "LAST_TOKEN" And p + 1 < byPrg.Length Then
                        p += 1
                        szKeyword = oBasic.GetTokenString(byPrg(p), byCode)
                    End If
                    If My.Settings.cfgImportAsUppercase Then
                        szKeyword = szKeyword.ToUpper
                    Else
                        szKeyword = szKeyword.ToLower
                    End If
                    sbText.Append(szKeyword)
                    ' The keyword may have been lower-cased above, so it is compared in upper
                    ' case. After REM the rest of the line is kept as characters.
                    If szKeyword.ToUpper = "REM" Then bRem = True
                ElseIf byCode = 32 And My.Settings.cfgImportConvertSpaces AndAlso p + 1 < byPrg.Length AndAlso byPrg(p + 1) = 32 Then
                    ' A run of spaces becomes one {space*n} code, which the build reads back to n spaces.
                    Dim nSpaces As Integer = 0
                    ' Three spaces in a row give {space*3}, and p ends on the first byte after
                    ' them.
                    While p < byPrg.Length AndAlso byPrg(p) = 32
                        nSpaces += 1
                        p += 1
                    End While
                    sbText.Append("{space*" & nSpaces & "}")
                    ' The inner loop has already moved p past the spaces, so the shared step at
                    ' the end of the loop is skipped.
                    Continue While
                Else
                    sbText.Append(oBasic.GetScreenCodeString(byCode))
                End If
                p += 1
            End While
            sbText.Append(vbCrLf)
            ' Steps over the zero byte that ended the line, onto the next line's link.
            p += 1
        End While

        ShowImportedText(Path.GetFileNameWithoutExtension(szFile) & ".bas", sbText.ToString, sourceFileType.BASIC)

    End Sub

    ''' <summary>
    ''' A binary file as data, laid out by the import settings: BASIC DATA statements when
    ''' cfgImportDestination is 0, otherwise assembly BYTE lines. cfgImportSkip bytes are skipped,
    ''' and with cfgImportHasStart the first two bytes are taken as the load address.
    ''' </summary>
    Private Sub BinaryFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BinaryFileToolStripMenuItem.Click, tsbtnImportBinary.Click

        Dim szFile As String = AskImportFile("Import Binary File", "Binary Files (*.bin;*.prg)|*.bin;*.prg|All Files (*.*)|*.*")
        If szFile = "" Then Exit Sub

        Dim byData() As Byte = File.ReadAllBytes(szFile)
        ' Val turns a setting that is not a number into 0, so nothing is skipped.
        Dim nStart As Integer = CInt(Val(My.Settings.cfgImportSkip))
        Dim szAddress As String = My.Settings.cfgImportAssyStartAddress
        ' The load address is read only when two bytes exist at the skip offset. Bytes 0 and 192
        ' there give "$C000", which replaces the configured start address.
        If My.Settings.cfgImportHasStart And byData.Length >= nStart + 2 Then
            szAddress = "$" & (byData(nStart) + byData(nStart + 1) * 256).ToString("X4")
            nStart += 2
        End If
        ' The number of values per line is never below 1, so the loop below always moves forward.
        Dim nPerLine As Integer = Math.Max(1, CInt(Val(My.Settings.cfgImportData)))
        Dim bBASIC As Boolean = My.Settings.cfgImportDestination = 0
        Dim nLineNumber As Integer = CInt(Val(My.Settings.cfgImportBASStart))
        Dim nIncrement As Integer = CInt(Val(My.Settings.cfgImportBASInc))

        Dim sbText As New StringBuilder
        ' Only assembly output gets an origin line. BASIC DATA lines carry no address.
        If Not bBASIC Then sbText.Append("*=" & szAddress & vbCrLf)

        For p As Integer = nStart To byData.Length - 1 Step nPerLine
            Dim aszValues As New List(Of String)
            ' The last line takes what is left. With 10 bytes and 8 per line, the lines hold 8 and
            ' then 2 values.
            For q As Integer = p To Math.Min(p + nPerLine, byData.Length) - 1
                aszValues.Add(FormatImportValue(byData(q), bBASIC))
            Next
            If bBASIC Then
                sbText.Append(nLineNumber.ToString & " DATA " & String.Join(",", aszValues) & vbCrLf)
                ' With start 1000 and increment 10, the DATA lines are numbered 1000, 1010, 1020
                ' and so on.
                nLineNumber += nIncrement
            Else
                sbText.Append(" BYTE " & String.Join(",", aszValues) & vbCrLf)
            End If
        Next

        If bBASIC Then
            ShowImportedText(Path.GetFileNameWithoutExtension(szFile) & ".bas", sbText.ToString, sourceFileType.BASIC)
        Else
            ' The project maps the ".asm" extension to its assembly type, so the import fits the
            ' assembler the project uses.
            ShowImportedText(Path.GetFileNameWithoutExtension(szFile) & ".asm", sbText.ToString, m_project.GetFileTypeFromName(".asm"))
        End If

    End Sub

    ''' <summary>
    ''' One byte in the number base of cfgImportBase; BASIC DATA is always decimal.
    ''' </summary>
    Private Function FormatImportValue(ByVal byValue As Byte, ByVal bBASIC As Boolean) As String
        ' BASIC DATA gets plain decimal whatever the base setting is.
        If bBASIC Then Return byValue.ToString
        Select Case CType(My.Settings.cfgImportBase, ImportBase)
            Case ImportBase.BaseDecimal
                Return byValue.ToString
            Case ImportBase.BaseBinary
                ' Prefixes and widths per base: 10 gives %00001010 in binary, @012 in octal and
                ' $0A in hex.
                Return "%" & Convert.ToString(byValue, 2).PadLeft(8, "0"c)
            Case ImportBase.BaseOctal
                Return "@" & Convert.ToString(byValue, 8).PadLeft(3, "0"c)
            ' Hex, and any setting value the other cases do not name, end up here.
            Case Else
                Return "$" & byValue.ToString("X2")
        End Select
    End Function

    ''' <summary>
    ''' A sequential file as text: each carriage return ends a line, and every other byte is the
    ''' character or brace code the target's BASIC gives it.
    ''' </summary>
    Private Sub SEQFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SEQFileToolStripMenuItem.Click, tsbtnImportSEQ.Click

        Dim szFile As String = AskImportFile("Import SEQ File", "SEQ Files (*.seq)|*.seq|All Files (*.*)|*.*")
        If szFile = "" Then Exit Sub

        Dim oBasic As New CBasic(CInt(m_project.TargetMachineType))
        Dim sbText As New StringBuilder
        For Each byCode As Byte In File.ReadAllBytes(szFile)
            ' Code 13, carriage return, becomes a Windows line break. There is no line numbering
            ' here, unlike the BASIC import.
            If byCode = 13 Then
                sbText.Append(vbCrLf)
            Else
                sbText.Append(oBasic.GetScreenCodeString(byCode))
            End If
        Next

        ShowImportedText(Path.GetFileNameWithoutExtension(szFile) & ".seq", sbText.ToString, sourceFileType.SEQ)

    End Sub

#End Region

#Region "Edit menu"

    ''' <summary>
    ''' The states are worked out each time the menu opens. With no editor in front, the items keep
    ''' whatever state they had.
    ''' </summary>
    Private Sub EditToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.DropDownOpening
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        ' Undo and redo follow the editor's history. Cut and copy need a selection of at least one
        ' character.
        UndoToolStripMenuItem.Enabled = fctb.UndoEnabled
        RedoToolStripMenuItem.Enabled = fctb.RedoEnabled
        CutToolStripMenuItem.Enabled = fctb.SelectionLength > 0
        CopyToolStripMenuItem.Enabled = fctb.SelectionLength > 0
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().Undo()
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().Redo()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click, tsbtnCut.Click
        EditEventHandler.EditCut()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click, tsbtnCopy.Click
        EditEventHandler.EditCopy()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click, tsbtnPaste.Click
        EditEventHandler.EditPaste()
    End Sub

    Private Sub CommentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommentToolStripMenuItem.Click, tsbtnComment.Click
        EditEventHandler.EditComment()
    End Sub

    Private Sub UncommentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UncommentToolStripMenuItem.Click, tsbtnUnComment.Click
        EditEventHandler.EditUnComment()
    End Sub

    Private Sub AllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().SelectAll()
    End Sub

    ''' <summary>
    ''' Selects the lines shown in the window.
    ''' </summary>
    Private Sub ScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim rVisible As FastColoredTextBoxNS.Range = fctb.VisibleRange
        ' From column 0 of the first visible line to the end of the last visible line, so partly
        ' shown lines are taken whole.
        fctb.Selection = New FastColoredTextBoxNS.Range(fctb, 0, rVisible.Start.iLine, fctb.Lines(rVisible.End.iLine).Length, rVisible.End.iLine)
    End Sub

    ''' <summary>
    ''' Selects from the cursor to the given line and column.
    ''' </summary>
    Private Sub SelectFromCursor(ByVal nChar As Integer, ByVal nLine As Integer)
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim pCursor As FastColoredTextBoxNS.Place = fctb.Selection.Start
        ' The selection is anchored at the cursor. When the target lies above the cursor, the
        ' range runs backwards.
        fctb.Selection = New FastColoredTextBoxNS.Range(fctb, pCursor.iChar, pCursor.iLine, nChar, nLine)
    End Sub

    Private Sub ToTopOfScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToTopOfScreenToolStripMenuItem.Click
        If CurrentEditor() Is Nothing Then Exit Sub
        ' Column 0 of the first visible line.
        SelectFromCursor(0, CurrentEditor().VisibleRange.Start.iLine)
    End Sub

    Private Sub ToTopOfFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToTopOfFileToolStripMenuItem.Click
        SelectFromCursor(0, 0)
    End Sub

    Private Sub ToBottomOfScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToBottomOfScreenToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim nLine As Integer = fctb.VisibleRange.End.iLine
        ' The end of the last visible line, so that line is selected to its end.
        SelectFromCursor(fctb.Lines(nLine).Length, nLine)
    End Sub

    Private Sub ToEndOfFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToEndOfFileToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        ' LinesCount - 1 is the last line. Its length puts the end after its last character.
        SelectFromCursor(fctb.Lines(fctb.LinesCount - 1).Length, fctb.LinesCount - 1)
    End Sub

    ''' <summary>
    ''' A TODO note above the cursor's line, which the task list then shows. In BASIC a line that
    ''' starts with "todo" is left out of the build.
    ''' </summary>
    Private Sub AddTODOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTODOToolStripMenuItem.Click, tsbtnTODO.Click
        If CurrentEditor() Is Nothing Then Exit Sub
        If m_eCurrentMode = CurrentScreen.EditingBASICFile Then
            InsertLinesAboveCursor("TODO: ")
        Else
            InsertLinesAboveCursor("; TODO: ")
        End If
        ShowTaskList()
    End Sub

    Private Sub AddCommentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCommentToolStripMenuItem.Click
        ' An empty comment line in the syntax of the current source, for the user to type into.
        InsertLinesAboveCursor(CommentPrefix())
    End Sub

    ''' <summary>
    ''' A framed block of comment lines. cfgCommentBlockParams gives the frame character, then
    ''' the width of the frame (three digits) and the number of lines inside it.
    ''' </summary>
    Private Sub CommentBlockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommentBlockToolStripMenuItem.Click
        Dim szParams As String = My.Settings.cfgCommentBlockParams
        Dim szFrameChar As String = "-"
        Dim nWidth As Integer = 40
        Dim nLines As Integer = 1
        ' Each part is read only when the setting is long enough, else the default stays. "*0603"
        ' gives frame "*", width 60 and 3 inner lines.
        If szParams.Length >= 1 Then szFrameChar = szParams.Substring(0, 1)
        If szParams.Length >= 4 Then nWidth = CInt(Val(szParams.Substring(1, 3)))
        ' Everything after the fifth character is the line count, so more than one digit is
        ' allowed.
        If szParams.Length >= 5 Then nLines = CInt(Val(szParams.Substring(4)))

        ' The frame counts the comment prefix in its width. With "; " and width 60 there are 58
        ' frame characters, and at least one when the prefix is as wide as the width.
        Dim szFrame As String = CommentPrefix() & New String(szFrameChar(0), Math.Max(1, nWidth - CommentPrefix().Length))
        Dim sbBlock As New StringBuilder(szFrame & vbCrLf)
        For i As Integer = 1 To nLines
            sbBlock.Append(CommentPrefix() & vbCrLf)
        Next
        ' The bottom frame has no line break because InsertLinesAboveCursor adds one.
        sbBlock.Append(szFrame)
        InsertLinesAboveCursor(sbBlock.ToString)
    End Sub

    ''' <summary>
    ''' Comment lines naming the project, its target, the file, the author and the date.
    ''' </summary>
    Private Sub AddProjectInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddProjectInfoToolStripMenuItem.Click
        If CurrentEditor() Is Nothing Then Exit Sub
        Dim szPrefix As String = CommentPrefix()
        ' Every line gets the comment prefix of the current source. The date is today's, in the
        ' short form of the current culture.
        InsertLinesAboveCursor(szPrefix & "Project: " & m_project.Name & vbCrLf &
                               szPrefix & "Target: " & m_project.TargetMachineName & vbCrLf &
                               szPrefix & "File: " & m_project.CurrentSource.Text.Replace("*", "") & vbCrLf &
                               szPrefix & "Author: " & m_project.Author & vbCrLf &
                               szPrefix & "Date: " & Now.ToShortDateString)
    End Sub

    Private Sub InsertCodeSnippetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertCodeSnippetToolStripMenuItem.Click
        ' Clicks the open editor window's own menu item, so the snippet logic runs in that window
        ' as if used there.
        If m_project.CurrentSource IsNot Nothing Then m_project.CurrentSource.InsertCodeSnippetToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' An empty macro definition above the cursor.
    ''' </summary>
    Private Sub AddMacroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMacroToolStripMenuItem.Click
        If CurrentEditor() Is Nothing Then Exit Sub
        ' InputBox gives an empty string on cancel, and a name of only spaces trims to empty, so
        ' both stop here.
        Dim szName As String = Trim(InputBox("Macro name:", My.Settings.cfgAppName))
        If szName = "" Then Exit Sub
        ' A defm header, one tab-indented empty line for the body and a tab-indented endm.
        InsertLinesAboveCursor("defm " & szName & vbCrLf & vbTab & vbCrLf & vbTab & "endm")
    End Sub

    ''' <summary>
    ''' Compress and Uncompress are offered only for the C64 and the VIC20 variants, as in the
    ''' editor's own menu.
    ''' </summary>
    Private Sub AdvancedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedToolStripMenuItem.Click
        ' Runs on each click of the Advanced item, so the two sub-items follow the target of the
        ' project loaded at that moment.
        Select Case m_project.TargetMachineType
            Case targetMachine.C64, targetMachine.VIC20, targetMachine.VIC20_3K, targetMachine.VIC20_8K
                CompressToolStripMenuItem.Enabled = True
                UncompressToolStripMenuItem.Enabled = True
            Case Else
                CompressToolStripMenuItem.Enabled = False
                UncompressToolStripMenuItem.Enabled = False
        End Select
    End Sub

    Private Sub CompressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompressToolStripMenuItem.Click
        ' Passed on to the editor window's own item, like the indent and outdent items below.
        If m_project.CurrentSource IsNot Nothing Then m_project.CurrentSource.CompressToolStripMenuItem.PerformClick()
    End Sub

    Private Sub UncompressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UncompressToolStripMenuItem.Click
        If m_project.CurrentSource IsNot Nothing Then m_project.CurrentSource.UncompressToolStripMenuItem.PerformClick()
    End Sub

    Private Sub IndentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndentToolStripMenuItem.Click, tsbtnIncreaseIndent.Click
        If m_project.CurrentSource IsNot Nothing Then m_project.CurrentSource.IndentToolStripMenuItem.PerformClick()
    End Sub

    Private Sub OutdentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutdentToolStripMenuItem.Click, tsbtnDecreaseIndent.Click
        If m_project.CurrentSource IsNot Nothing Then m_project.CurrentSource.OutdentToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Rewrites the selected text through a function, leaving it selected.
    ''' </summary>
    Private Sub ChangeSelection(ByVal fnChange As Func(Of String, String))
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        ' With nothing selected the function is not called and the text stays as it is.
        If fctb Is Nothing OrElse fctb.SelectionLength = 0 Then Exit Sub
        ' The start is kept so the replacement can be selected again once SelectedText has been
        ' assigned.
        Dim nStart As Integer = fctb.SelectionStart
        Dim szText As String = fnChange(fctb.SelectedText)
        fctb.SelectedText = szText
        fctb.SelectionStart = nStart
        ' The new selection takes the length of the changed text, not of the old selection.
        fctb.SelectionLength = szText.Length
    End Sub

    Private Sub MakeUppercaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeUppercaseToolStripMenuItem.Click
        ChangeSelection(Function(s) s.ToUpper)
    End Sub

    Private Sub MakeowercaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeowercaseToolStripMenuItem.Click
        ChangeSelection(Function(s) s.ToLower)
    End Sub

    Private Sub InvertCaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvertCaseToolStripMenuItem.Click
        ' Letters swap case. Other characters pass ToUpper unchanged, so "aB1" becomes "Ab1".
        ChangeSelection(Function(s) New String(s.Select(Function(c) If(Char.IsUpper(c), Char.ToLower(c), Char.ToUpper(c))).ToArray()))
    End Sub

    ''' <summary>
    ''' The first letter of each word upper case, the rest lower case.
    ''' </summary>
    Private Sub CapitaliseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CapitaliseToolStripMenuItem.Click
        ' ProperCase: "hello WORLD" becomes "Hello World".
        ChangeSelection(Function(s) StrConv(s, VbStrConv.ProperCase))
    End Sub

    ''' <summary>
    ''' Folds the selected lines into one.
    ''' </summary>
    Private Sub FoldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FoldToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        ' The selection can run upwards, so the lines are put in order. A selection within one
        ' line folds nothing.
        Dim nFrom As Integer = Math.Min(fctb.Selection.Start.iLine, fctb.Selection.End.iLine)
        Dim nTo As Integer = Math.Max(fctb.Selection.Start.iLine, fctb.Selection.End.iLine)
        If nTo > nFrom Then fctb.CollapseBlock(nFrom, nTo)
    End Sub

    ''' <summary>
    ''' A new file made of the selected text: Create File From the selection, Create List with one
    ''' selected line per entry of a BASIC DATA or assembly TEXT list, Create Hash Table with the
    ''' lines and their hash values.
    ''' </summary>
    Private Sub CreateFileFromToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateFileFromToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing OrElse fctb.SelectionLength = 0 Then Exit Sub
        ' The name takes the current file's extension, so "prog.asm" gives "Selection.asm". A
        ' source with no file name yet gives plain "Selection".
        ShowImportedText("Selection" & IO.Path.GetExtension(m_project.CurrentSource.Fullname), fctb.SelectedText, m_project.CurrentSource.SourceType)
    End Sub

    Private Sub CreateListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateListToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing OrElse fctb.SelectionLength = 0 Then Exit Sub
        Dim sbList As New StringBuilder
        Dim nLine As Integer = My.Settings.cfgLineNumber
        ' Lines are split on CRLF or LF, and empty lines are dropped, so they produce no entries.
        For Each szLine As String In fctb.SelectedText.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If m_eCurrentMode = CurrentScreen.EditingBASICFile Then
                sbList.Append(nLine.ToString & " DATA """ & Trim(szLine) & """" & vbCrLf)
                nLine += My.Settings.cfgLineInc
            Else
                sbList.Append(" TEXT """ & Trim(szLine) & """" & vbCrLf)
            End If
        Next
        ShowImportedText("List" & IO.Path.GetExtension(m_project.CurrentSource.Fullname), sbList.ToString, m_project.CurrentSource.SourceType)
    End Sub

    Private Sub CreateHashTableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateHashTableToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing OrElse fctb.SelectionLength = 0 Then Exit Sub
        Dim sbTable As New StringBuilder
        Dim nLine As Integer = My.Settings.cfgLineNumber
        For Each szLine As String In fctb.SelectedText.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            ' An 8-bit hash: the sum of the character codes, low byte.
            Dim nHash As Integer = 0
            For Each c As Char In Trim(szLine)
                ' Keeping the low byte holds the sum between 0 and 255. "AB" gives 65 + 66 = 131,
                ' written as DATA 131 or BYTE $83.
                nHash = (nHash + AscW(c)) And &HFF
            Next
            If m_eCurrentMode = CurrentScreen.EditingBASICFile Then
                ' BASIC lines are numbered as the data generator numbers them.
                sbTable.Append(nLine.ToString & " " & CommentPrefix() & Trim(szLine) & vbCrLf)
                sbTable.Append((nLine + My.Settings.cfgLineInc).ToString & " DATA " & nHash.ToString & vbCrLf)
                ' Each entry takes two line numbers. Start 100 with step 10 gives 100 REM AB, 110
                ' DATA 131, and the next entry starts at 120.
                nLine += 2 * My.Settings.cfgLineInc
            Else
                sbTable.Append(CommentPrefix() & Trim(szLine) & vbCrLf)
                sbTable.Append(" BYTE $" & nHash.ToString("X2") & vbCrLf)
            End If
        Next
        ShowImportedText("HashTable" & IO.Path.GetExtension(m_project.CurrentSource.Fullname), sbTable.ToString, m_project.CurrentSource.SourceType)
    End Sub

    Private Sub CollapseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollapseAllToolStripMenuItem.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().CollapseAllFoldingBlocks()
    End Sub

    Private Sub ExpandAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpandAllToolStripMenuItem.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().ExpandAllFoldingBlocks()
    End Sub

    ''' <summary>
    ''' Folds the lines below each label up to the next label.
    ''' </summary>
    Private Sub CollapseLabelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollapseLabelsToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim lLabels As New List(Of Integer)
        For nLine As Integer = 0 To fctb.LinesCount - 1
            Dim szLine As String = fctb.Lines(nLine)
            ' A label line is not empty, does not start with white space, is not a semicolon
            ' comment and holds no "=", so assignments do not count.
            If szLine <> "" AndAlso Not Char.IsWhiteSpace(szLine(0)) AndAlso Not szLine.StartsWith(";") AndAlso Not szLine.Contains("=") Then
                lLabels.Add(nLine)
            End If
        Next
        ' The line count acts as a sentinel label after the last line, so the last label folds to
        ' the end of the file.
        lLabels.Add(fctb.LinesCount)
        ' From the last label up, so the line numbers above stay as they are.
        For i As Integer = lLabels.Count - 2 To 0 Step -1
            If lLabels(i + 1) - 1 > lLabels(i) Then fctb.CollapseBlock(lLabels(i), lLabels(i + 1) - 1)
        Next
    End Sub

    Private Sub ToggleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToggleToolStripMenuItem.Click, tsbtnBookmark.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim nLine As Integer = fctb.Selection.Start.iLine
        ' The editor's bookmarks and the source window's Bookmarks list change together, so the
        ' two stay in step.
        If fctb.Bookmarks.Contains(nLine) Then
            fctb.UnbookmarkLine(nLine)
            m_project.CurrentSource.Bookmarks.Remove(nLine)
        Else
            fctb.BookmarkLine(nLine)
            m_project.CurrentSource.Bookmarks.Add(nLine)
        End If
    End Sub

    Private Sub NextBookmarkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextBookmarkToolStripMenuItem.Click, tsbtnNextBookmark.Click
        ' The search starts from the cursor's line.
        If CurrentEditor() IsNot Nothing Then CurrentEditor().GotoNextBookmark(CurrentEditor().Selection.Start.iLine)
    End Sub

    Private Sub PreviousBookmarkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousBookmarkToolStripMenuItem.Click, tsbtnPreviousBookmark.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().GotoPrevBookmark(CurrentEditor().Selection.Start.iLine)
    End Sub

    Private Sub RemoveBookmarksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBookmarksToolStripMenuItem.Click, tsbtnRemoveBookmarks.Click
        If CurrentEditor() Is Nothing Then Exit Sub
        CurrentEditor().Bookmarks.Clear()
        m_project.CurrentSource.Bookmarks.Clear()
        ' The editor is redrawn so the cleared bookmark marks disappear at once.
        CurrentEditor().Invalidate()
    End Sub

    Private Sub FindToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolStripMenuItem.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().ShowFindDialog()
    End Sub

    Private Sub ReplaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceToolStripMenuItem.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().ShowReplaceDialog()
    End Sub

    Private Sub FindInFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindInFilesToolStripMenuItem.Click, tsbtnFindInFiles.Click
        If m_project.CurrentSource IsNot Nothing Then m_project.CurrentSource.FindInFilesToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' BASIC: one space after each line number and no blank lines. Assembly: labels, instructions
    ''' and comments put in their columns.
    ''' </summary>
    Private Sub ReformatCodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReformatCodeToolStripMenuItem.Click, tsbtnReformatCode.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim oTools As New BasicV2Tools
        ' A copy of the lines is tidied, and the editor text is replaced only at the end.
        Dim aszLines() As String = fctb.Lines.ToArray()
        If m_eCurrentMode = CurrentScreen.EditingBASICFile Then
            ' Blank-line removal returns one string, which is split on CRLF back into lines for
            ' the spacing step. That step works on the array, and the array is used afterwards.
            aszLines = oTools.TidyCodeRemoveBlankLines(aszLines).Split(New String() {vbCrLf}, StringSplitOptions.None)
            oTools.TidyCodeInsertSpace(aszLines)
        Else
            ' Assembly columns use the label column width from the settings.
            oTools.TidyCodeAdjustColumnWidth(aszLines, My.Settings.cfgAutoLabelColumnWidth)
        End If
        ' The tidied lines go back through the single whole-text replacement.
        ReplaceEditorText(String.Join(vbCrLf, aszLines))
    End Sub

    ''' <summary>
    ''' Renumbers the BASIC lines and their jump targets from a start number and step, which are
    ''' kept for the next time.
    ''' </summary>
    Private Sub RenumberToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenumberToolStripMenuItem.Click, tsbtnRenumber.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub

        ' The last start and step are offered as defaults. An empty answer, also given on cancel,
        ' stops the renumbering.
        Dim szStart As String = InputBox("Start line number:", "Renumber", My.Settings.cfgRenumberStart)
        If szStart = "" Then Exit Sub
        Dim szIncrement As String = InputBox("Increment:", "Renumber", My.Settings.cfgRenumberInc)
        ' Both answers must be numbers, and nothing is saved or changed otherwise.
        If szIncrement = "" Or Not IsNumeric(szStart) Or Not IsNumeric(szIncrement) Then Exit Sub
        ' Only answers that passed the check are stored for the next time.
        My.Settings.cfgRenumberStart = szStart
        My.Settings.cfgRenumberInc = szIncrement

        Dim szResult As String = New BasicV2Tools().Renumber(CLng(szStart), CInt(szIncrement), fctb.Lines.ToArray(), m_project.CurrentSource.Fullname)
        ' "##INVALID##" is the result that leaves the editor text as it was.
        If szResult <> "##INVALID##" Then ReplaceEditorText(szResult)
    End Sub

    ''' <summary>
    ''' Switches automatic line numbers of BASIC editing on or off.
    ''' </summary>
    Private Sub tsbtnAutoLineNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnAutoLineNumber.Click
        ' The new state is saved at once and shown in the status bar.
        My.Settings.cfgAutoLineNumber = Not My.Settings.cfgAutoLineNumber
        My.Settings.Save()
        ToolStripStatusLabelAutoLineNum.Text = "Auto Line Num : " + IIf(My.Settings.cfgAutoLineNumber, "On", "Off")
    End Sub

    Private Sub tsbtnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnZoomIn.Click
        ' Zoom moves in steps of 10 percent.
        If CurrentEditor() IsNot Nothing Then CurrentEditor().Zoom += 10
    End Sub

    Private Sub tsbtnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnZoomOut.Click
        ' At 10 or below the button does nothing, so zoom never drops to 0.
        If CurrentEditor() IsNot Nothing AndAlso CurrentEditor().Zoom > 10 Then CurrentEditor().Zoom -= 10
    End Sub

    ''' <summary>
    ''' Starts or stops recording keystrokes; the recording is kept in cfgKeymacro, which every
    ''' editor loads.
    ''' </summary>
    Private Sub StartstopRecordingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartstopRecordingToolStripMenuItem.Click
        Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        ' One item both starts and stops. The recorded macros are stored only when a recording
        ' stops.
        fctb.MacrosManager.IsRecording = Not fctb.MacrosManager.IsRecording
        If Not fctb.MacrosManager.IsRecording Then
            My.Settings.cfgKeymacro = fctb.MacrosManager.Macros
            My.Settings.Save()
        End If
    End Sub

    Private Sub PlayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayToolStripMenuItem.Click
        If CurrentEditor() IsNot Nothing Then CurrentEditor().MacrosManager.ExecuteMacros()
    End Sub

#End Region

#Region "View menu"

    ''' <summary>
    ''' The panels of the View menu, in either menu; the same item of the other menu follows.
    ''' </summary>
    Private Sub ViewOutputMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewOutputMenuItem11.Click, ViewProjectExplorerMenuItem12.Click, ViewProjectInfoMenuItem13.Click, ViewSourceOverviewMenuItem14.Click, OutputToolStripMenuItem.Click, ProjectExplorerToolStripMenuItem.Click, ProjectInformationToolStripMenuItem.Click, SourceOverviewToolStripMenuItem.Click
        ' The view handler acts on the clicked item first. The loop below then copies its checked
        ' state to the item with the same caption in the other menu.
        ViewEventHandler.ViewMenu(sender, e)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        For Each twin As ToolStripMenuItem In New ToolStripMenuItem() {ViewOutputMenuItem11, ViewProjectExplorerMenuItem12, ViewProjectInfoMenuItem13, ViewSourceOverviewMenuItem14, OutputToolStripMenuItem, ProjectExplorerToolStripMenuItem, ProjectInformationToolStripMenuItem, SourceOverviewToolStripMenuItem}
            ' Items are matched by caption, so the twins must keep identical captions. The clicked
            ' item matches itself.
            If twin.Text = item.Text Then twin.Checked = item.Checked
        Next
        ' A panel shown again shows the open project.
        If item.Checked And item.Text = "Project Explorer" Then m_project.ShowInProjectTree()
    End Sub

    Private Sub ViewStartPageMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewStartPageMenuItem15.Click, StartPageToolStripMenuItem.Click
        ViewEventHandler.ShowStartPage()
    End Sub

#End Region

#Region "Project menu"

    Private Sub ViewToolStripMenuItem1_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewToolStripMenuItem1.DropDownOpening
        ' Offered only while the project is not yet using Kick Assembler.
        ConvertToKickAssemblerToolStripMenuItem.Enabled = Not m_project.UsingKick
        ' Rename needs a file node selected in the project explorer.
        RenameToolStripMenuItem1.Enabled = SelectedExplorerNode(TVItemType.File) IsNot Nothing
    End Sub

    ''' <summary>
    ''' The node selected in the project explorer when it is of the given kind, else Nothing.
    ''' </summary>
    Private Function SelectedExplorerNode(ByVal eKind As TVItemType) As TreeNode
        If ProjectExplorerForm Is Nothing Then Return Nothing
        Dim N As TreeNode = ProjectExplorerForm.tvProject.SelectedNode
        ' A node without a Tag, or with a Tag of another kind, gives Nothing. The Tag is tested
        ' before the cast.
        If N Is Nothing OrElse N.Tag Is Nothing OrElse CType(N.Tag, TVItemType) <> eKind Then Return Nothing
        Return N
    End Function

    Private Sub AddNewItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewItemToolStripMenuItem.Click, AddNewItemToolStripMenuItem1.Click
        FileEventHandler.AddNewFile()
    End Sub

    Private Sub AddExistingItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddExistingItemToolStripMenuItem.Click, AddExistingItemToolStripMenuItem1.Click, ToolStripMenuItem1.Click
        FileEventHandler.AddExistingFile()
    End Sub

    ''' <summary>
    ''' The properties of the item selected in the project explorer.
    ''' </summary>
    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        ' Opens the explorer and fills its tree when the explorer is not shown, so ShowProps has a
        ' form to act on.
        If ProjectExplorerForm Is Nothing Then
            My.Settings.cfgProjectVisible = True
            ViewEventHandler.ShowProject()
            m_project.ShowInProjectTree()
        End If
        ProjectExplorerForm.ShowProps()
    End Sub

    ''' <summary>
    ''' Renames the file selected in the project explorer.
    ''' </summary>
    Private Sub RenameToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem1.Click
        ' Passed on to the explorer's own Rename item, which acts on the same selected node.
        If SelectedExplorerNode(TVItemType.File) IsNot Nothing Then ProjectExplorerForm.RenameToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Removes the file in front from the git repository, with a commit, as the project explorer's
    ''' git Remove does for its file.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem1.Click
        ' An empty result means no file to remove, and the dialog is not shown.
        If GitCurrentFile() = "" Then Exit Sub
        Dim dlg As New dlgCommit
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' The commit text, author and e-mail come from the dialog. Author and e-mail are then
            ' stored on the project, and the tree is redrawn.
            ShowGitOutput(GitHubLib.gitRemove(dlg.m_szComment, dlg.m_szAuthor, dlg.m_szEmail, m_project.CurrentSource.Fullname))
            m_project.Author = dlg.m_szAuthor
            m_project.Email = dlg.m_szEmail
            m_project.ShowInProjectTree()
        End If
    End Sub

    ''' <summary>
    ''' The project's assembly files become Kick Assembler sources and its builds use Kick
    ''' Assembler.
    ''' </summary>
    Private Sub ConvertToKickAssemblerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConvertToKickAssemblerToolStripMenuItem.Click
        ' Nothing changes unless the user answers Yes.
        If MessageBox.Show("Convert this project to Kick Assembler?", My.Settings.cfgAppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        m_project.UsingKick = True
        For Each sf As SourceFile In m_project.m_Source
            ' Only files of the plain Assembly type change. BASIC and other files keep their
            ' types.
            If sf.FileType = sourceFileType.Assembly Then sf.FileType = sourceFileType.KickAssembler
        Next
        ' The project is marked for rebuilding and saved straight away, so the change of assembler
        ' is kept.
        m_project.ProjectNeedsRebuilding = True
        m_project.SaveProject(False)
        m_project.ShowInProjectTree()
    End Sub

    Private Sub OpenContainingFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenContainingFolderToolStripMenuItem.Click
        ExtrasEventHandler.OpenExplorer()
    End Sub

    Private Sub OpenOutputFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenOutputFolderToolStripMenuItem.Click
        ExtrasEventHandler.OpenExplorerForOutput()
    End Sub

    Private Sub CopyFullPathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyFullPathToolStripMenuItem.Click
        ExtrasEventHandler.CopyFullPath()
    End Sub

    Private Sub OpenCommandLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenCommandLineToolStripMenuItem.Click
        ProjectEventHandler.OpenCMD()
    End Sub

#End Region

#Region "Window and Extras menus"

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        ' The flag is cleared before each close command, so a value left from an earlier close
        ' does not carry over.
        m_bCancelConfirmSave = False
        ' Closing is asked for only when a pane is active.
        If DockPanel1.ActivePane IsNot Nothing Then WindowEventHandler.Close()
    End Sub

    Private Sub CloseAllButCurrentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllButCurrentToolStripMenuItem.Click
        m_bCancelConfirmSave = False
        WindowEventHandler.CloseAllButThis()
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        m_bCancelConfirmSave = False
        WindowEventHandler.CloseAll()
    End Sub

    Private Sub ExtrasPuzzleMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtrasPuzzleMenuItem20.Click, PuzzleToolStripMenuItem.Click
        ExtrasEventHandler.ExtrasPuzzle()
    End Sub

#End Region

#Region "Window"

    ''' <summary>
    ''' The source window in front of the documents is the one the menus and the editing jobs act
    ''' on.
    ''' </summary>
    Private Sub DockPanel1_ActiveDocumentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DockPanel1.ActiveDocumentChanged
        ' Document changes are ignored while no project is loaded or a project is still loading.
        If m_project Is Nothing OrElse Not m_project.ProjectLoaded OrElse m_project.LoadingProject Then Exit Sub
        ' Only source windows become the current source. Other documents give Nothing here.
        Dim frm As frmProgram = TryCast(DockPanel1.ActiveDocument, frmProgram)
        If frm IsNot Nothing Then
            m_project.CurrentSource = frm
            m_project.UpdateTopmost(frm.Fullname)
            UpdateMenus(m_project.CurrentScreenForType(frm.SourceType))
        ElseIf TypeOf DockPanel1.ActiveDocument Is frmStartPage Then
            MenuConstruction.ShowStartPageMenu()
            ToolBarConstruction.ShowMainStartPageToolStrip()
        End If
    End Sub

    ''' <summary>
    ''' A click on the empty panel makes sure it lies behind the menus and tool strips.
    ''' </summary>
    Private Sub DockPanel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DockPanel1.Click
        ' The flag makes only the first click bring the panel to the front.
        If Not m_bDockPanelToFront Then
            DockPanel1.BringToFront()
            m_bDockPanelToFront = True
        End If
    End Sub

    ''' <summary>
    ''' The new version link leads to the homepage.
    ''' </summary>
    Private Sub ToolStripStatusLabel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel2.Click
        ' The click is passed on to the Homepage menu item.
        HomepageToolStripMenuItem.PerformClick()
    End Sub

#End Region

End Class
