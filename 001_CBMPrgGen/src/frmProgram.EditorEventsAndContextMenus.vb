Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports FastColoredTextBoxNS

Partial Public Class frmProgram
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' The file types a source window may hold, for adding it to a project. Each carries the
    ''' sourceFileType value of the same kind, which is what Project.AddFile stores.
    ''' </summary>
    Public Enum SOURCE_TYPE
        BASICV2 = Constants.sourceFileType.BASIC
        BASICV7 = Constants.sourceFileType.BASIC
        Assembler = Constants.sourceFileType.Assembly
        Cpp65Asm = Constants.sourceFileType.Assembly65816
        XMLTextFile = Constants.sourceFileType.Text
    End Enum

    ''' <summary>
    ''' The number bases the Convert menu turns a selected value into.
    ''' </summary>
    Public Enum ConversionMode
        BaseDecimal
        BaseHex
        BaseOctal
        BaseBinary
    End Enum

    Private Const VK_INSERT As Integer = &H2D

    ''' <summary>
    ''' Stands in for user32's GetKeyState for the Insert key: the low bit is set while this editor
    ''' inserts, clear while it types over.
    ''' </summary>
    Private Function GetKeyState(ByVal nVirtKey As Integer) As Short
        Return If(FastColoredTextBox1.IsReplaceMode, 0S, 1S)
    End Function

#Region "Breakpoints"

    ''' <summary>
    ''' A build of this file alone takes its breakpoints from frmMain, so they are handed over
    ''' whenever the window loads, gains focus or its breakpoints change.
    ''' </summary>
    Private Sub UpdateBreakpointList()
        frmMain.m_cBreakpoints = m_cBreakpoints
        FastColoredTextBox1.Invalidate()
    End Sub

    ''' <summary>
    ''' The breakpoint on an editor line, or Nothing.
    ''' </summary>
    Private Function FindBreakpoint(ByVal nLine As Integer) As cBreakpoint
        For Each oBP As cBreakpoint In m_cBreakpoints
            If oBP.nSourceLine = nLine Then Return oBP
        Next
        Return Nothing
    End Function

    Private Sub ToggleBreakpointToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToggleBreakpointToolStripMenuItem.Click
        Dim nLine As Integer = FastColoredTextBox1.Selection.Start.iLine
        Dim oBP As cBreakpoint = FindBreakpoint(nLine)
        If oBP IsNot Nothing Then
            For i As Integer = 1 To m_cBreakpoints.Count
                If m_cBreakpoints(i) Is oBP Then
                    m_cBreakpoints.Remove(i)
                    Exit For
                End If
            Next
        Else
            oBP = New cBreakpoint
            oBP.eSource = cBreakpoint.BreakPointSource.BPPC
            oBP.eType = cBreakpoint.BreakPointType.EqualTo
            oBP.bEnabled = True
            oBP.nSourceLine = nLine
            m_cBreakpoints.Add(oBP)
        End If
        UpdateBreakpointList()
    End Sub

    Private Sub EnabledisableBreakpointToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnabledisableBreakpointToolStripMenuItem.Click
        Dim oBP As cBreakpoint = FindBreakpoint(FastColoredTextBox1.Selection.Start.iLine)
        If oBP IsNot Nothing Then oBP.bEnabled = Not oBP.bEnabled
        UpdateBreakpointList()
    End Sub

    Private Sub DeleteAllBreakpointsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllBreakpointsToolStripMenuItem.Click
        DebugEventHandler.DebugDeleteAll()
        UpdateBreakpointList()
    End Sub

    Private Sub DisableAllBreakpointsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisableAllBreakpointsToolStripMenuItem.Click
        DebugEventHandler.DebugDisableAll()
        UpdateBreakpointList()
    End Sub

    ''' <summary>
    ''' A red ball left of a line with an enabled breakpoint, a red ring for a disabled one, and a
    ''' bookmark-coloured bar for a bookmarked line (drawn as the debugger draws its breakpoints).
    ''' </summary>
    Private Sub FastColoredTextBox1_PaintLine(sender As Object, e As PaintLineEventArgs) Handles FastColoredTextBox1.PaintLine
        Try
            If m_lBookmarks IsNot Nothing AndAlso m_lBookmarks.Contains(e.LineIndex) Then
                e.Graphics.FillRectangle(New SolidBrush(FastColoredTextBox1.BookmarkColor), 0, e.LineRect.Top, 4, e.LineRect.Height)
            End If

            Dim oBP As cBreakpoint = FindBreakpoint(e.LineIndex)
            If oBP IsNot Nothing Then
                If oBP.bEnabled = True Then
                    e.Graphics.FillEllipse(New Drawing2D.LinearGradientBrush(New Rectangle(0, e.LineRect.Top, 12, 12), Color.LightPink, Color.Red, 45.0F), 4, e.LineRect.Top, 12, 12)
                Else
                    e.Graphics.DrawEllipse(New Pen(Color.Red, 2.0F), 5, e.LineRect.Top, 12, 12)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Editor events"

    ''' <summary>
    ''' Colours the changed text (HighlightSyntax); any edit once the window has loaded marks
    ''' the file unsaved (an asterisk in the caption) and its program out of date.
    ''' </summary>
    Private Sub FastColoredTextBox1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles FastColoredTextBox1.TextChanged

        HighlightSyntax(e)

        If m_bLoading Then Exit Sub

        FileSaved = False
        FileEdited = True
        PrgNeedsRebuild = True
        If Not Me.Text.EndsWith("*") Then Me.Text &= "*"
        ' A window with no file yet (an import) has no project entry.
        Dim sf As SourceFile = If(Fullname = "", Nothing, frmMain.m_project.FindSourceFile(Fullname))
        If sf IsNot Nothing Then sf.FileSaved = False
    End Sub

    ''' <summary>
    ''' Colours the text of the range in the file's dialect; the options dialog has the whole text
    ''' coloured again in the new styles.
    ''' </summary>
    Friend Sub HighlightSyntax(ByVal e As TextChangedEventArgs)

        Select Case m_nSourceType
            Case Constants.sourceFileType.BASIC, Constants.sourceFileType.PBASIC
                If m_lConsts IsNot Nothing Then ScanForConsts()
                Select Case frmMain.m_project.TargetMachineType
                    Case Constants.targetMachine.PETBV4
                        CBMBASICV4SyntaxHighlight(e)
                    Case Constants.targetMachine.C128
                        CBMBASICV7SyntaxHighlight(e)
                    Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                        CBMBASICV35SyntaxHighlight(e)
                    Case Constants.targetMachine.Mega65
                        CBMBMega65SyntaxHighlight(e)
                    Case Constants.targetMachine.X16
                        CBMX16SyntaxHighlight(e)
                    Case Else
                        CBMBASICV2SyntaxHighlight(e)
                End Select
            Case Constants.sourceFileType.Assembly
                CBMAssemblySyntaxHighlight(e)
            Case Constants.sourceFileType.Assembly65816
                CBMAssembly65816SyntaxHighlight(e)
            Case Constants.sourceFileType.KickAssembler
                KickAssemblySyntaxHighlight(e)
            Case Constants.sourceFileType.SEQ
                CBMSEQSyntaxHighlight(e)
        End Select
    End Sub

    ''' <summary>
    ''' With automatic line numbers on, a new BASIC line gets the number of the line above plus
    ''' the increment set in Options (cfgAutoLineNumberInc).
    ''' </summary>
    Private Sub FastColoredTextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles FastColoredTextBox1.KeyUp
        If e.KeyCode = Keys.Enter AndAlso m_nSourceType = Constants.sourceFileType.BASIC AndAlso My.Settings.cfgAutoLineNumber Then
            Dim nLine As Integer = FastColoredTextBox1.Selection.Start.iLine
            If nLine > 0 AndAlso Trim(FastColoredTextBox1.Lines(nLine)) = "" Then
                Dim mPrev As Match = Regex.Match(FastColoredTextBox1.Lines(nLine - 1), "^\s*(\d+)")
                If mPrev.Success Then
                    m_nAutolineNumberStart = CInt(mPrev.Groups(1).Value) + My.Settings.cfgAutoLineNumberInc
                    FastColoredTextBox1.InsertText(m_nAutolineNumberStart.ToString & " ")
                End If
            End If
        End If
        ShowCaratInfo()
    End Sub

    Private Sub FastColoredTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles FastColoredTextBox1.KeyDown
        ' Typing hides the tooltip of the last word looked at.
        If m_szLastToolTip <> "" Then
            ToolTip1.RemoveAll()
            m_szLastToolTip = ""
        End If
    End Sub

    Private Sub FastColoredTextBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles FastColoredTextBox1.MouseUp
        m_MousePos = e.Location
        ShowCaratInfo()
    End Sub

    ''' <summary>
    ''' A double click selects a word; its value (a number in every base, a variable, a constant)
    ''' is shown as a tooltip when tooltips are on.
    ''' </summary>
    Private Sub FastColoredTextBox1_DoubleClick(sender As Object, e As EventArgs) Handles FastColoredTextBox1.DoubleClick
        If Not My.Settings.cfgShowAssyTooltip Then Exit Sub
        Dim szWord As String = Trim(FastColoredTextBox1.SelectedText)
        If szWord = "" Then Exit Sub
        Select Case m_nSourceType
            Case Constants.sourceFileType.BASIC, Constants.sourceFileType.PBASIC
                ProcessBASICMouseMove(szWord)
            Case Else
                ProcessASSYMouseMove(szWord)
        End Select
    End Sub

    Private Sub FastColoredTextBox1_Enter(sender As Object, e As EventArgs) Handles FastColoredTextBox1.Enter
        frmMain.m_project.CurrentSource = Me
        Select Case m_nSourceType
            Case Constants.sourceFileType.Assembly, Constants.sourceFileType.Assembly65816, Constants.sourceFileType.KickAssembler
                UpdateBreakpointList()
        End Select
        ShowCaratInfo()
    End Sub

    ''' <summary>
    ''' The editor fills the window; a visible document map takes a sixth of its width.
    ''' </summary>
    Private Sub frmProgram_Resize(sender As Object, e As EventArgs) Handles Me.Resize, DocumentMap1.VisibleChanged
        If DocumentMap1.Visible Then
            DocumentMap1.Width = Me.ClientSize.Width \ 6
            FastColoredTextBox1.Width = Me.ClientSize.Width - DocumentMap1.Width
        Else
            FastColoredTextBox1.Width = Me.ClientSize.Width
        End If
    End Sub

    ''' <summary>
    ''' While this is the window being edited, the main window's status bar follows it, and its
    ''' menus are set up once after loading.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If frmMain.m_project.CurrentSource IsNot Me Then Exit Sub
        ShowCaratInfo()
        If m_bUpdateGUI Then
            m_bUpdateGUI = False
            MiscFunctions.UpdateGUIBasedOnActiveFile()
        End If
    End Sub

#End Region

#Region "Context menus"

    ''' <summary>
    ''' Items that act on a selection need one; the breakpoint items need a breakpoint to act on.
    ''' </summary>
    Private Sub CMSAssy_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CMSAssy.Opening
        Dim bSelection As Boolean = FastColoredTextBox1.SelectionLength > 0
        ToolStripMenuItem2.Enabled = bSelection
        ToolStripMenuItem3.Enabled = bSelection
        AssembleFragmentToolStripMenuItem.Enabled = bSelection
        ExportToolStripMenuItem.Enabled = bSelection
        WatchToolStripMenuItem.Enabled = bSelection
        AddStubToolStripMenuItem.Enabled = bSelection
        AddStubFunctionToolStripMenuItem.Enabled = bSelection
        RenameToolStripMenuItem.Enabled = bSelection
        ConvertToolStripMenuItem.Enabled = bSelection
        EnabledisableBreakpointToolStripMenuItem.Enabled = FindBreakpoint(FastColoredTextBox1.Selection.Start.iLine) IsNot Nothing
        DeleteAllBreakpointsToolStripMenuItem.Enabled = m_cBreakpoints.Count > 0
        DisableAllBreakpointsToolStripMenuItem.Enabled = m_cBreakpoints.Count > 0
    End Sub

    ''' <summary>
    ''' Selects whole lines from the first to the last line the selection touches.
    ''' </summary>
    Private Sub SelectWholeLines()
        Dim nFirst As Integer = Math.Min(FastColoredTextBox1.Selection.Start.iLine, FastColoredTextBox1.Selection.End.iLine)
        Dim nLast As Integer = Math.Max(FastColoredTextBox1.Selection.Start.iLine, FastColoredTextBox1.Selection.End.iLine)
        FastColoredTextBox1.Selection = New Range(FastColoredTextBox1, 0, nFirst, FastColoredTextBox1.Lines(nLast).Length, nLast)
    End Sub

    Private Sub IndentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IndentToolStripMenuItem.Click
        Dim szIndent As New String(" "c, FastColoredTextBox1.TabLength)
        ChangeSelectedLines(FastColoredTextBox1, Function(s) szIndent & s)
    End Sub

    Private Sub OutdentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutdentToolStripMenuItem.Click
        Dim nTab As Integer = FastColoredTextBox1.TabLength
        ChangeSelectedLines(FastColoredTextBox1, Function(s) s.Substring(Math.Min(s.Length - s.TrimStart(" "c).Length, nTab)))
    End Sub

    ''' <summary>
    ''' The selected line number (a GOTO or GOSUB target) is found and shown; Return from jump goes
    ''' back to the numbered line the jump was made from.
    ''' </summary>
    Private Sub JumpToDestinationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JumpToDestinationToolStripMenuItem.Click
        Dim szTarget As String = Trim(FastColoredTextBox1.SelectedText)
        Dim mFrom As Match = Regex.Match(FastColoredTextBox1.Lines(FastColoredTextBox1.Selection.Start.iLine), "^\s*(\d+)")
        If GotoBASICLine(szTarget) AndAlso mFrom.Success Then
            m_szReturnLineNumber = mFrom.Groups(1).Value
        End If
    End Sub

    Private Sub ReturnFromJumpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReturnFromJumpToolStripMenuItem.Click
        If m_szReturnLineNumber <> "" Then GotoBASICLine(m_szReturnLineNumber)
    End Sub

    Private Function GotoBASICLine(ByVal szLineNumber As String) As Boolean
        If szLineNumber = "" OrElse Not IsNumeric(szLineNumber) Then Return False
        For nLine As Integer = 0 To FastColoredTextBox1.LinesCount - 1
            Dim mNumber As Match = Regex.Match(FastColoredTextBox1.Lines(nLine), "^\s*(\d+)")
            If mNumber.Success AndAlso CLng(mNumber.Groups(1).Value) = CLng(szLineNumber) Then
                FastColoredTextBox1.Selection.Start = New Place(0, nLine)
                FastColoredTextBox1.DoCaretVisible()
                FastColoredTextBox1.Focus()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The keyword snippets of the target's BASIC (the autocomplete items) in a list at the
    ''' cursor; the one picked goes into the text.
    ''' </summary>
    Private Sub InsertCodeSnippetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertCodeSnippetToolStripMenuItem.Click
        Dim list As List(Of AutocompleteItem)
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.PETBV4
                list = CreateBASICV4KeywordList()
            Case Constants.targetMachine.C128
                list = CreateBASICV7KeywordList()
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                list = CreateBASICV35KeywordList()
            Case Constants.targetMachine.Mega65
                list = CreateMega65KeywordList()
            Case Constants.targetMachine.X16
                list = CreateX16KeywordList()
            Case Else
                list = CreateBASICV2KeywordList()
        End Select

        Dim cmsSnippets As New ContextMenuStrip
        For Each oItem As AutocompleteItem In list
            cmsSnippets.Items.Add(oItem.ToString, Nothing, Sub(s, a) FastColoredTextBox1.InsertText(CType(s, ToolStripItem).Text))
        Next
        cmsSnippets.Show(FastColoredTextBox1, m_MousePos)
    End Sub

    ''' <summary>
    ''' BASIC V2 keywords turned into their shifted abbreviations (PRINT becomes ?), outside
    ''' strings and REM text, over the selection or the whole file.
    ''' </summary>
    Private Sub CompressToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompressToolStripMenuItem.Click
        ReplaceBASICKeywords(True)
    End Sub

    ''' <summary>
    ''' Abbreviations written out as whole keywords, in lower case when cfgUncompressLowercase is
    ''' set.
    ''' </summary>
    Private Sub UncompressToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UncompressToolStripMenuItem.Click
        ReplaceBASICKeywords(False)
    End Sub

    Private Sub ReplaceBASICKeywords(ByVal bCompress As Boolean)
        ' Compress uses the entries that carry a shorter abbreviation; uncompress the abbreviation
        ' entries, which carry their longer keyword.
        Dim lPairs As New List(Of KeyValuePair(Of String, String))
        For Each oKey As cKeyWord In m_oBasic.m_cKeywords
            If bCompress AndAlso oKey.m_szAbbreviation <> "" AndAlso oKey.m_szAbbreviation.Length < oKey.m_szKeyword.Length Then
                lPairs.Add(New KeyValuePair(Of String, String)(oKey.m_szKeyword, oKey.m_szAbbreviation))
            ElseIf Not bCompress AndAlso oKey.m_szAbbreviation.Length > oKey.m_szKeyword.Length Then
                Dim szFull As String = If(My.Settings.cfgUncompressLowercase, oKey.m_szAbbreviation.ToLower, oKey.m_szAbbreviation.ToUpper)
                lPairs.Add(New KeyValuePair(Of String, String)(oKey.m_szKeyword, szFull))
            End If
        Next
        ' Longest first, so INPUT# is taken before INPUT.
        lPairs.Sort(Function(a, b) b.Key.Length.CompareTo(a.Key.Length))

        If FastColoredTextBox1.SelectionLength = 0 Then FastColoredTextBox1.SelectAll()
        ChangeSelectedLines(FastColoredTextBox1,
            Function(szLine As String)
                Dim sbLine As New StringBuilder
                Dim bInString As Boolean = False
                Dim i As Integer = 0
                While i < szLine.Length
                    Dim bReplaced As Boolean = False
                    If szLine(i) = """"c Then
                        bInString = Not bInString
                    ElseIf Not bInString AndAlso String.Compare(szLine, i, "rem", 0, 3, True) = 0 Then
                        ' The rest of a REM line is comment text.
                        sbLine.Append(szLine.Substring(i))
                        i = szLine.Length
                        bReplaced = True
                    ElseIf Not bInString Then
                        For Each kvp As KeyValuePair(Of String, String) In lPairs
                            If String.CompareOrdinal(szLine, i, kvp.Key, 0, kvp.Key.Length) = 0 Then
                                sbLine.Append(kvp.Value)
                                i += kvp.Key.Length
                                bReplaced = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not bReplaced Then
                        sbLine.Append(szLine(i))
                        i += 1
                    End If
                End While
                Return sbLine.ToString
            End Function)
    End Sub

    ''' <summary>
    ''' Every project file (or the current file without a project) is searched for a text, the
    ''' selected text by default; each line found goes to the output window.
    ''' </summary>
    Private Sub FindInFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindInFilesToolStripMenuItem.Click
        Dim szFind As String = InputBox("Find in files:", My.Settings.cfgAppName, Trim(FastColoredTextBox1.SelectedText))
        If szFind = "" Then Exit Sub

        Dim lFiles As New List(Of String)
        For Each sf As SourceFile In frmMain.m_project.m_Source
            Select Case sf.FileType
                Case Constants.sourceFileType.BASIC, Constants.sourceFileType.PBASIC, Constants.sourceFileType.Assembly,
                     Constants.sourceFileType.Assembly65816, Constants.sourceFileType.KickAssembler, Constants.sourceFileType.Text,
                     Constants.sourceFileType.SEQ, Constants.sourceFileType.Other
                    lFiles.Add(sf.FullName)
            End Select
        Next
        If lFiles.Count = 0 AndAlso Fullname <> "" Then lFiles.Add(Fullname)

        Dim nFound As Integer = 0
        frmMain.m_Logger.LogOutput("", False)
        frmMain.m_Logger.LogOutput("*** Find """ & szFind & """ ***", False)
        For Each szFile As String In lFiles
            Dim sf As SourceFile = frmMain.m_project.FindSourceFile(szFile)
            ' An open window holds the newest text.
            Dim aszLines() As String = If(sf IsNot Nothing, sf.GetLines(), If(File.Exists(szFile), File.ReadAllLines(szFile), Nothing))
            If aszLines Is Nothing Then Continue For
            For nLine As Integer = 0 To aszLines.Length - 1
                If aszLines(nLine).IndexOf(szFind, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    frmMain.m_Logger.LogOutput(szFile & "(" & (nLine + 1).ToString & "): " & Trim(aszLines(nLine)), False)
                    nFound += 1
                End If
            Next
        Next
        frmMain.m_Logger.LogOutput("*** " & nFound.ToString & " match(es) ***", False)
    End Sub

    ''' <summary>
    ''' Puts a directive line for the selected label under the line the cursor is on, indented
    ''' like an instruction.
    ''' </summary>
    Private Sub InsertDirectiveLine(ByVal szDirective As String)
        Dim szName As String = Trim(FastColoredTextBox1.SelectedText)
        If szName = "" Then Exit Sub
        Dim nLine As Integer = Math.Max(FastColoredTextBox1.Selection.Start.iLine, FastColoredTextBox1.Selection.End.iLine)
        FastColoredTextBox1.Selection.Start = New Place(FastColoredTextBox1.Lines(nLine).Length, nLine)
        FastColoredTextBox1.InsertText(vbCrLf & New String(" "c, FastColoredTextBox1.TabLength) & szDirective & " " & szName)
    End Sub

    Private Sub ExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToolStripMenuItem.Click
        InsertDirectiveLine("export")
    End Sub

    Private Sub WatchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WatchToolStripMenuItem.Click
        InsertDirectiveLine("watch")
    End Sub

    ''' <summary>
    ''' The selected name (a subroutine not written yet) added at the end of the file as a label
    ''' with an RTS.
    ''' </summary>
    Private Sub AddStubToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddStubToolStripMenuItem.Click
        AddStub(False)
    End Sub

    ''' <summary>
    ''' As Add Stub, with a comment block naming the subroutine above it.
    ''' </summary>
    Private Sub AddStubFunctionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddStubFunctionToolStripMenuItem.Click
        AddStub(True)
    End Sub

    Private Sub AddStub(ByVal bFunction As Boolean)
        Dim szName As String = Trim(FastColoredTextBox1.SelectedText)
        If szName = "" Then Exit Sub
        Dim szComment As String = If(m_nSourceType = Constants.sourceFileType.KickAssembler, "//", ";")
        Dim sbStub As New StringBuilder(vbCrLf)
        If bFunction Then
            sbStub.Append(szComment & New String("-"c, 40) & vbCrLf)
            sbStub.Append(szComment & " " & szName & vbCrLf)
            sbStub.Append(szComment & New String("-"c, 40) & vbCrLf)
        End If
        sbStub.Append(szName & If(m_nSourceType = Constants.sourceFileType.KickAssembler, ":", "") & vbCrLf)
        sbStub.Append(New String(" "c, FastColoredTextBox1.TabLength) & "rts")
        Dim nLast As Integer = FastColoredTextBox1.LinesCount - 1
        FastColoredTextBox1.Selection.Start = New Place(FastColoredTextBox1.Lines(nLast).Length, nLast)
        FastColoredTextBox1.InsertText(sbStub.ToString)
        FastColoredTextBox1.DoCaretVisible()
    End Sub

    ''' <summary>
    ''' The selected name (a label or variable) renamed as a whole word throughout the file.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameToolStripMenuItem.Click
        Dim szOld As String = Trim(FastColoredTextBox1.SelectedText)
        If szOld = "" Then Exit Sub
        Dim szNew As String = Trim(InputBox("Rename '" & szOld & "' to:", My.Settings.cfgAppName, szOld))
        If szNew = "" Or szNew = szOld Then Exit Sub
        Dim nLine As Integer = FastColoredTextBox1.Selection.Start.iLine
        FastColoredTextBox1.SelectAll()
        FastColoredTextBox1.InsertText(Regex.Replace(FastColoredTextBox1.Text, "(?<![\w.])" & Regex.Escape(szOld) & "(?!\w)", szNew))
        FastColoredTextBox1.Selection.Start = New Place(0, Math.Min(nLine, FastColoredTextBox1.LinesCount - 1))
        FastColoredTextBox1.DoCaretVisible()
    End Sub

    ''' <summary>
    ''' The selected lines are assembled alone, from cfgFragmentStartAddress, into memory; errors
    ''' name the lines of this file.
    ''' </summary>
    Private Sub AssembleFragmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AssembleFragmentToolStripMenuItem.Click
        SelectWholeLines()
        If Trim(FastColoredTextBox1.SelectedText) = "" Then Exit Sub

        Dim szFragment As String = frmMain.m_project.Location & My.Settings.cfgTempAssyFragmentFile
        File.WriteAllText(szFragment, "*=$" & My.Settings.cfgFragmentStartAddress & vbCrLf & FastColoredTextBox1.SelectedText & vbCrLf)

        frmMain.m_bAssemblingFragment = True
        frmMain.m_nFragmentStartLine = FastColoredTextBox1.Selection.Start.iLine
        frmMain.m_Logger.ClearErrorLog()
        frmMain.m_Logger.LogOutput("", False)
        frmMain.m_Logger.LogOutput("*** Assembling fragment ***", False)
        Try
            Dim cFiles As New List(Of String)
            cFiles.Add(szFragment)
            Dim clsPreProcess As New cPreProcessor
            If clsPreProcess.PreProcessFiles(cFiles) = 0 Then
                Dim cPrgGen As New cPrgGenerator(cFiles, New List(Of String))
                cPrgGen.GeneratePrgFromAssembly(False, frmMain.m_project.Location & My.Settings.cfgTempAssyFile, Constants.BuildDestination.ToMemory, clsPreProcess.m_bSuperCPU, False)
            Else
                frmMain.m_Logger.LogOutput("*** Pre-processor error(s) ***", False)
            End If
        Catch ex As Exception
            frmMain.m_Logger.LogOutput("*** Build error: " & ex.Message & " ***", False)
        Finally
            frmMain.m_bAssemblingFragment = False
            If File.Exists(szFragment) Then File.Delete(szFragment)
        End Try
    End Sub

#End Region

#Region "SEQ files"

    ''' <summary>
    ''' Every brace code must close on its own line before the next one opens. The result names
    ''' the first line that breaks this; it is empty when the text is sound.
    ''' </summary>
    Private Function ValidSEQFileBrackets(ByVal szText As String) As String
        Dim aszLines() As String = szText.Split(New String() {vbCrLf}, StringSplitOptions.None)
        For nLine As Integer = 0 To aszLines.Length - 1
            Dim bOpen As Boolean = False
            For Each c As Char In aszLines(nLine)
                If c = "{"c Then
                    If bOpen Then Return "line " & (nLine + 1).ToString & ": '{' inside a code"
                    bOpen = True
                ElseIf c = "}"c Then
                    If Not bOpen Then Return "line " & (nLine + 1).ToString & ": '}' without '{'"
                    bOpen = False
                End If
            Next
            If bOpen Then Return "line " & (nLine + 1).ToString & ": '{' without '}'"
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Number codes shown in decimal ({147}, three digits) or hex ({$93}); named codes such as
    ''' {clr} stay as they are.
    ''' </summary>
    Private Function FormatSEQFile(ByVal szText As String, ByVal bDecimal As Boolean) As String
        Return Regex.Replace(szText, "\{(\$[0-9a-fA-F]+|\d+)\}",
            Function(m As Match)
                Dim szCode As String = m.Groups(1).Value
                Dim nCode As Integer = If(szCode.StartsWith("$"), Convert.ToInt32(szCode.Substring(1), 16), CInt(szCode))
                If bDecimal Then Return "{" & nCode.ToString.PadLeft(3, "0"c) & "}"
                Return "{$" & nCode.ToString("X2") & "}"
            End Function)
    End Function

#End Region

End Class
