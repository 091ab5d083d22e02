' Supplies the editor form's right-click menu, drag-and-drop, status-bar caret details and hover
' tooltips for BASIC constants and assembler values, variables and directives. The menu state
' depends on the project's current source and target machine, and a click in the editor makes this
' form that current source. Tooltip code goes through m_szLastToolTip so that ToolTip1 is only set
' again when the text changes. A click clears that cache, so the next hover sets the tooltip again
' even if its text is unchanged.
Imports AutocompleteMenuNS
Imports System.ComponentModel
Imports Be.Windows.Forms
Imports WeifenLuo.WinFormsUI.Docking
Imports System.Text
Imports System.IO

Partial Public Class frmProgram
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Sets menu items from the project's current source, not from Me, so the click handler must
    ''' already have made this form current. Cut, Copy and Jump need a non-empty selection. Compress
    ''' and Uncompress are enabled only for C64 and the three VIC20 targets. For source types other
    ''' than BASIC and Assembly, Create Label and Remove Line Numbers keep whatever state they were
    ''' last given.
    ''' </summary>
    Private Sub ContextMenuStripSource_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CMSSourceBasic.Opening

        If frmMain.m_project.CurrentSource.FastColoredTextBox1.SelectionLength > 0 Then
            CutToolStripMenuItem.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            JumpToDestinationToolStripMenuItem.Enabled = True
        Else
            CutToolStripMenuItem.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            JumpToDestinationToolStripMenuItem.Enabled = False
        End If

        If frmMain.m_project.TargetMachineType = Constants.targetMachine.C64 Or frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20 Or
            frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20_3K Or frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20_8K Then
            CompressToolStripMenuItem.Enabled = True
            UncompressToolStripMenuItem.Enabled = True
        Else
            CompressToolStripMenuItem.Enabled = False
            UncompressToolStripMenuItem.Enabled = False
        End If

        Select Case frmMain.m_project.CurrentSource.SourceType

            Case Constants.sourceFileType.BASIC

                CreateLabelToolStripMenuItem.Enabled = False
                RemoveLineNumbersToolStripMenuItem.Enabled = False

            ' In assembly, Create Label needs selected text to work from, while removing line
            ' numbers works on the whole source.
            Case Constants.sourceFileType.Assembly
                If frmMain.m_project.CurrentSource.FastColoredTextBox1.SelectionLength > 0 Then
                    CreateLabelToolStripMenuItem.Enabled = True
                Else
                    CreateLabelToolStripMenuItem.Enabled = False
                End If
                RemoveLineNumbersToolStripMenuItem.Enabled = True

        End Select
    End Sub
#Region "Drag n Drop"
    ''' <summary>
    ''' Accepts every drag as a copy whatever its data format, so the drop handler must sort out
    ''' what was actually dragged.
    ''' </summary>
    Private Sub frmProgram_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter

        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub frmProgram_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        Dim oNode As System.Windows.Forms.TreeNode
        Dim szFullname As String

        ' A file drop opens only the first path in the array, and any other dropped files are
        ' ignored.
        If e.Data.GetData(DataFormats.FileDrop) IsNot Nothing Then
            szFullname = CType(e.Data.GetData(DataFormats.FileDrop), Array).GetValue(0).ToString
            frmMain.OpenFileAfterDragDrop(szFullname)
        ElseIf e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
            oNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), System.Windows.Forms.TreeNode)
            FastColoredTextBox1.InsertText(oNode.Text)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Refreshes the main form's status bar with Caps Lock and Insert state, caret position and the
    ''' word-wrap, auto line number and tooltip settings. Any exception is swallowed, so the status
    ''' bar may be only partly updated.
    ''' </summary>
    Private Sub ShowCaratInfo()
        frmMain.ToolStripStatusLabelCaps.Enabled = Control.IsKeyLocked(Keys.CapsLock)
        GetInsertKeyState()
        Try
            ' iChar is shown as it is, zero-based, while iLine gets 1 added, so the first
            ' character of the first line shows as "Col: 0" and "Line: 1".
            Dim c As Integer = Me.FastColoredTextBox1.Selection.Start.iChar
            Dim l As Integer = Me.FastColoredTextBox1.Selection.Start.iLine + 1
            frmMain.ToolStripStatusLabelColumn.Text = "Col: " & c.ToString
            frmMain.ToolStripStatusLabelLine.Text = "Line: " & l.ToString

            If My.Settings.cfgWordWrap = True Then
                frmMain.ToolStripStatusLabelWrap.Text = "Word Wrap: ON"
            Else
                frmMain.ToolStripStatusLabelWrap.Text = "Word Wrap: OFF"
            End If

            frmMain.ToolStripStatusLabelAutoLineNum.Text = "Auto Line Num : " + IIf(My.Settings.cfgAutoLineNumber, "On", "Off")
            frmMain.ToolStripStatusLabelToolTips.Text = "Tooltips : " + IIf(My.Settings.cfgShowAssyTooltip, "On", "Off")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Collapses every run of whitespace outside quoted text into one space, drops leading and
    ''' trailing whitespace, and copies quoted text unchanged. For example, "  A   B  " becomes "A
    ''' B".
    ''' </summary>
    Public Function StripWhitespaces(ByVal szLine As String) As String
        Dim nStartQuote As Long
        Dim nEndQuote As Long
        Dim bIsWhitespace As Boolean
        Dim bWasWhitespace As Boolean
        Dim bIgnore As Boolean
        Dim szRet As StringBuilder = New StringBuilder(szLine.Length)
        bIgnore = False
        nStartQuote = InStr(szLine, ControlChars.Quote)
        nEndQuote = InStrRev(szLine, ControlChars.Quote)

        For i = 0 To szLine.Length - 1
            ' Either a double quote or an apostrophe flips verbatim mode, so everything after an
            ' apostrophe is also copied as it is until the next quote character.
            If szLine(i) = ControlChars.Quote Or szLine(i) = "'" Then
                bIgnore = Not (bIgnore)
            End If

            If bIgnore Then
                szRet.Append(szLine(i))

            Else
                ' bIsWhitespace is only updated outside verbatim mode, so it still holds the state
                ' from before the most recent quoted section.
                bWasWhitespace = bIsWhitespace
                bIsWhitespace = Char.IsWhiteSpace(szLine(i))

                If Not (bIsWhitespace) Then
                    ' The length check stops a leading space. Because a space is only added just
                    ' before the next non-white character, trailing whitespace is never emitted.
                    If bWasWhitespace AndAlso szRet.Length > 0 Then
                        szRet.Append(Space(1))
                    End If
                    szRet.Append(szLine(i))
                End If
            End If
        Next

        Return szRet.ToString
    End Function

    ''' <summary>
    ''' Does a linear search of the assembler variable list for an exact name match and returns the
    ''' first match's value through szValue. If the list is Nothing or no name matches, it returns
    ''' False and leaves szValue untouched.
    ''' </summary>
    Private Function FindVariableValue(ByVal szVariable As String, ByRef szValue As String) As Boolean
        Dim bRet As Boolean = False
        Dim oVar As cAsmVar
        If frmMain.m_cVars Is Nothing Then
            Return False
        End If
        For Each oVar In frmMain.m_cVars
            If szVariable = oVar.GetVarname Then
                szValue = oVar.Value
                bRet = True
                Exit For
            End If
        Next
        Return bRet
    End Function

    ''' <summary>
    ''' Shows "name = value" for a BASIC constant. Names and values come from two settings
    ''' collections that must stay in step by index, because the value is read from cfgCstValues at
    ''' the same position as the matching name.
    ''' </summary>
    Private Sub ProcessBASICMouseMove(ByVal szConstCandidate As String)
        Dim i As Integer
        Dim szToolTip As String

        Try
            If szConstCandidate.Length >= 1 Then
                szToolTip = ""
                For i = 0 To My.Settings.cfgCstNames.Count - 1
                    If My.Settings.cfgCstNames(i) = szConstCandidate Then
                        szToolTip = szConstCandidate & " = " & My.Settings.cfgCstValues(i)
                        ' If the same text is already showing, the tooltip and its title are left
                        ' alone so it is not reset while the mouse moves over one word.
                        If m_szLastToolTip <> szToolTip Then
                            ToolTip1.ToolTipTitle = "Constant"
                            ToolTip1.SetToolTip(Me.FastColoredTextBox1, szToolTip)
                            m_szLastToolTip = szToolTip
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Formats a value as grouped binary: 8 digits in two nibbles for 0 to 255, otherwise at least
    ''' 16 digits with spaces at positions 4, 9 and 14. For example, 5 gives "Bin : 0000 0101" and
    ''' $D020 (53280) gives "Bin : 1101 0000 0010 0000".
    ''' </summary>
    Private Function GetBinaryString(ByVal nVal As Integer) As String
        Dim szConvBin As String = ""
        If nVal > 255 Then
            szConvBin = Convert.ToString(nVal, 2).PadLeft(16, "0")
            szConvBin = szConvBin.Insert(4, " ")
            szConvBin = szConvBin.Insert(9, " ")
            szConvBin = szConvBin.Insert(14, " ")
        Else
            szConvBin = Convert.ToString(nVal, 2).PadLeft(8, "0")
            szConvBin = szConvBin.Insert(4, " ")
        End If
        Return "Bin : " & szConvBin
    End Function
    ''' <summary>
    ''' Builds the assembler hover tooltip for a word. A number with a $ (hex), % (binary) or @
    ''' (octal) prefix, or a leading digit (decimal), is shown in bin, oct, dec, hex and screen-code
    ''' character form. Other words are first looked up as variables and then as directives. Any
    ''' parse failure falls into the empty catch and leaves the current tooltip unchanged.
    ''' </summary>
    Private Sub ProcessASSYMouseMove(ByVal szValue As String)
        Dim szToolTip As String = ""
        Dim bDirective As Boolean = False
        Dim szDirectiveToolTip As String = "---"
        Dim szBinStr As String = "---"
        Dim szOctStr As String = "---"
        Dim szDecStr As String = "---"
        Dim szHexStr As String = "---"
        Dim szCharStr As String = "---"
        Dim nValue As Integer = 0
        Dim szOctPrefix As String = "Oct : "
        Dim szDecPrefix As String = "Dec : "
        Dim szHexPrefix As String = "Hex : "

        Dim szToolTipTitle As String
        Dim szCombinedTooltip As String
        Dim szTempValue As String

        Try
            szValue = szValue.Replace(vbLf, "")
            ' A bare "$" or "@" leaves nothing to parse, so the method exits before any conversion
            ' and the previous tooltip stays as it is.
            If Trim(szValue) = "" Or szValue = "@" Or szValue = "$" Then
                Exit Sub
            End If
            szToolTipTitle = ""
            szTempValue = ""

            Select Case szValue(0)
                Case "$"
                    ' Replace removes every "$" in the word, not only the leading one, before the
                    ' text is parsed as base 16. The hex line then shows the digits as typed, so
                    ' "$D020" gives Dec 53280, Oct 150040 and Hex D020.
                    szValue = szValue.Replace("$", "")
                    nValue = Convert.ToInt32(szValue, 16)
                    szBinStr = GetBinaryString(nValue)
                    szOctStr = szOctPrefix & Convert.ToString(nValue, 8)
                    szDecStr = szDecPrefix & Convert.ToString(nValue, 10)
                    szHexStr = szHexPrefix & szValue
                    szCharStr = GetCharVal(nValue)
                    szToolTipTitle = "Value"

                Case "%"
                    szValue = szValue.Replace("%", "")
                    nValue = Convert.ToInt32(szValue, 2)
                    szBinStr = GetBinaryString(nValue)
                    szOctStr = szOctPrefix & Convert.ToString(nValue, 8)
                    szDecStr = szDecPrefix & Convert.ToString(nValue, 10)
                    ' Hex and octal text made by Convert.ToString is lower-case and not padded,
                    ' unlike the typed hex shown in the "$" case.
                    szHexStr = szHexPrefix & Convert.ToString(nValue, 16)
                    szCharStr = GetCharVal(nValue)
                    szToolTipTitle = "Value"

                Case "@"
                    szValue = szValue.Replace("@", "")
                    nValue = Convert.ToInt32(szValue, 8)
                    szBinStr = GetBinaryString(nValue)
                    szOctStr = szOctPrefix & szValue
                    szDecStr = szDecPrefix & Convert.ToString(nValue, 10)
                    szHexStr = szHexPrefix & Convert.ToString(nValue, 16)
                    szCharStr = GetCharVal(nValue)
                    szToolTipTitle = "Value"

                ' A leading digit means decimal, so a word such as "1abc" reaches Convert.ToInt32
                ' and throws into the catch.
                Case "0" To "9"
                    nValue = Convert.ToInt32(szValue, 10)
                    szBinStr = GetBinaryString(nValue)
                    szOctStr = szOctPrefix & Convert.ToString(nValue, 8)
                    szDecStr = szDecPrefix & szValue
                    szHexStr = szHexPrefix & Convert.ToString(nValue, 16)
                    szCharStr = GetCharVal(nValue)
                    szToolTipTitle = "Value"

                Case Else
                    ' We need to process variable check first!
                    Dim szNameCheck As String = ""
                    ' A variable's stored value is decoded by its own prefix, using the same rules
                    ' as a literal. A value that starts with anything else leaves every field at
                    ' "---", so the tooltip is removed below.
                    If FindVariableValue(szValue, szNameCheck) Then
                        Select Case szNameCheck(0)
                            Case "$"
                                szNameCheck = szNameCheck.Replace("$", "")
                                nValue = Convert.ToInt32(szNameCheck, 16)
                                szBinStr = GetBinaryString(nValue)
                                szOctStr = szOctPrefix & Convert.ToString(nValue, 8)
                                szDecStr = szDecPrefix & Convert.ToString(nValue, 10)
                                szHexStr = szHexPrefix & szNameCheck
                                szCharStr = GetCharVal(nValue)
                                szToolTipTitle = "Value"

                            Case "%"
                                szNameCheck = szNameCheck.Replace("%", "")
                                nValue = Convert.ToInt32(szNameCheck, 2)
                                szBinStr = GetBinaryString(nValue)
                                szOctStr = szOctPrefix & Convert.ToString(nValue, 8)
                                szDecStr = szDecPrefix & Convert.ToString(nValue, 10)
                                szHexStr = szHexPrefix & Convert.ToString(nValue, 16)
                                szCharStr = GetCharVal(nValue)
                                szToolTipTitle = "Value"

                            Case "@"
                                szNameCheck = szNameCheck.Replace("@", "")
                                nValue = Convert.ToInt32(szNameCheck, 8)
                                szBinStr = GetBinaryString(nValue)
                                szOctStr = szOctPrefix & szNameCheck
                                szDecStr = szDecPrefix & Convert.ToString(nValue, 10)
                                szHexStr = szHexPrefix & Convert.ToString(nValue, 16)
                                szCharStr = GetCharVal(nValue)
                                szToolTipTitle = "Value"

                            Case "0" To "9"
                                nValue = Convert.ToInt32(szNameCheck, 10)
                                szBinStr = GetBinaryString(nValue)
                                szOctStr = szOctPrefix & Convert.ToString(nValue, 8)
                                szDecStr = szDecPrefix & szNameCheck
                                szHexStr = szHexPrefix & Convert.ToString(nValue, 16)
                                szCharStr = GetCharVal(nValue)
                                szToolTipTitle = "Value"
                        End Select
                        ' Overwrites the "Value" title set in the inner cases, so a variable's
                        ' tooltip is always titled with its name.
                        szToolTipTitle = "Variable : " & szValue
                    Else
                        ' The directive match ignores case because the word is upper-cased first.
                        ' An unknown word leaves bDirective False and all fields at "---".
                        Select Case szValue.ToUpper
                            Case "TARGET"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "target <target name>" & vbCrLf & "Specify the target machine type, e.g. TGT_C64"

                            Case "RELOCATE"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "relocate <address> | off>" & vbCrLf & "Change the memory address of where code is assembled."

                            Case "CHARMAP"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "charmap <on | off> | <character>, <PETSCII value>, <screen code value>" & vbCrLf & "Override the character map created with character map tool in the assembler configuration."

                            Case "WATCH"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "watch <label>" & vbCrLf & "Automatically add label to the debugger's watch list when the debugger starts."

                            Case "EXPORT"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "export <label>" & vbCrLf & "Export a label so that it can be used by BASIC programs."

                            Case "DEBUG"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "debug <pass number>, ""text message"" | label | variable" & vbCrLf & "Output a message or dump the value of a label or variable to the 'output' window whilst the source is being assembled."

                            Case "OPERATOR"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "Operator Calc | HiLo" & vbCrLf & "Set the operator precedence."

                            Case "WARNING"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "Warning on | off" & vbCrLf & "Set whether warnings are shown or not."

                            Case "NOLOADADDR"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "noloadaddr" & vbCrLf & "Don't add a load address to the start of the generated binary file."

                            Case "INCASM"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "Incasm <assembly file>" & vbCrLf & "Include other assembly files."

                            Case "INCBIN"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "incbin <file>[,skip[,count]]" & vbCrLf & "incbin <editor file>,start,end[,data options]" & vbCrLf & "Include other binary or editor files."

                            Case "ALIGN"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "align <pagesize>" & vbCrLf & "Set the program counter to the next <pagesize> byte boundary."

                            Case "ZPOPT"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "ZPOpt on | off" & vbCrLf & "Set the zero page optimisation."

                            Case "CHARSET"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "Charset [ 1 | 2 ]" & vbCrLf & "Set which character set is used when assembing double-quoted text."

                            Case "GENERATETO"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "GenerateTo <Exename>[,p00 name]" & vbCrLf & "GenerateTo <prgName>, <diskFileName>, <diskName> [,append]" & vbCrLf & "GenerateTo NULL" & vbCrLf & "Generate the file directly without the 'save as' dialog."

                            Case "SAVEBLOCK"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "SaveBlock startaddress, endaddress" & vbCrLf & "Only save the block defined by startaddress to endaddress."

                            Case "REPEAT"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "Repeat (options)" & vbCrLf & "Repeat count, index" & vbCrLf & "Repeat start, end" & vbCrLf & "Repeat start, end, index" & vbCrLf & "Repeat start, end, skip" & vbCrLf & "Repeat start, end, skip, index" & vbCrLf & "Skip and start default to 1"

                            Case "ENDREPEAT"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "Marks the end of a 'Repeat' block"

                            Case "PADBYTE"
                                bDirective = True
                                szToolTipTitle = "Directive"
                                szDirectiveToolTip = "Padbyte byte value" & vbCrLf & "Pad memory between programs with this byte."

                        End Select
                    End If
            End Select
            ' Nothing was recognised, so every tooltip on the form is cleared rather than left
            ' showing an earlier value.
            If szBinStr = "---" And szOctStr = "---" And szHexStr = "---" And szDecStr = "---" And bDirective = False And szCharStr = "---" Then
                ToolTip1.RemoveAll()
                Exit Sub
            End If

            szCombinedTooltip = ""
            ' A directive shows only its syntax and help text. Otherwise the five formatted lines
            ' are joined in bin, oct, dec, hex, char order.
            If bDirective = True Then
                szCombinedTooltip = szDirectiveToolTip
            Else
                szCombinedTooltip = szBinStr & vbCrLf & szOctStr & vbCrLf & szDecStr & vbCrLf & szHexStr & vbCrLf & szCharStr
            End If

            ' Setting the tooltip only when its text changes keeps it from flickering or
            ' restarting as the mouse moves within one token.
            If m_szLastToolTip <> szCombinedTooltip Then
                ToolTip1.ToolTipTitle = szToolTipTitle
                ToolTip1.SetToolTip(Me.FastColoredTextBox1, szCombinedTooltip)
                m_szLastToolTip = szCombinedTooltip
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Values above 255 have no single character and return "Char : ---". A negative value, which
    ''' base-16 parsing of eight hex digits such as FFFFFFFF can give, makes CByte throw, and the
    ''' caller's catch absorbs it.
    ''' </summary>
    Private Function GetCharVal(ByVal nVal As Integer) As String
        Dim szRet As String = "Char : ---"
        Dim szChr As String
        Dim nCharCode As Byte

        If nVal > 255 Then
            Return szRet
        End If
        nCharCode = CByte(nVal)
        ' Looks up the byte through m_oBasic's screen-code conversion, so the character shown is
        ' the screen-code interpretation of the value.
        szChr = m_oBasic.GetScreenCodeString(nCharCode, False)
        szRet = "Char : " & szChr
        Return szRet
    End Function

    ''' <summary>
    ''' Clearing m_szLastToolTip makes the next hover set the tooltip again even if its text is the
    ''' same. Making this form the current source is what the context menu handler relies on.
    ''' </summary>
    Private Sub FastColoredTextBox1_Click(sender As Object, e As System.EventArgs) Handles FastColoredTextBox1.Click
        ShowCaratInfo()
        m_szLastToolTip = ""
        frmMain.m_project.CurrentSource = Me
        ' While a project is loading, clicks do not change which source the project records as
        ' topmost.
        If frmMain.m_project.LoadingProject = False Then
            frmMain.m_project.UpdateTopmost(Fullname)
        End If
    End Sub

End Class
