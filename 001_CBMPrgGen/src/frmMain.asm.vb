' Assembler65816 helpers that turn source lines into what the assembler passes consume and turn
' the results back into listings. ExpandMacro swaps a macro call for its expansion one line per
' call. RestoreAssemblyStack resumes an including file after an included one ends, and FormatLine
' rebuilds a line into label, instruction and comment columns. The IFDEF pre-scan checks keyword
' balance, and three small helpers then drive the single m_bParseLine flag. After assembly,
' m_cPrograms feeds overlap detection, the disassembly dialogs and the BASIC loader, while cLabels
' and cVars feed the label and variable dumps.
Option Compare Text
Imports System.IO
Imports CBMPrgGen.Constants

Partial Public Class Assembler65816
#Region "Private Class Members"

    ''' <summary>
    ''' Opcode table searched by GetInstructionDetails. The first entry whose opcode matches decides
    ''' the mnemonic, addressing mode and operand byte count.
    ''' </summary>
    Private cInsts As List(Of cInstruction)
    Private cLabels As List(Of cLabel)
    Private cVars As List(Of cAsmVar)

    ''' <summary>
    ''' Saved state of each including file (source, scope, file name, line reached), pushed when an
    ''' include starts and popped by RestoreAssemblyStack.
    ''' </summary>
    Private m_lAssemblyStack As Stack(Of cAssemblyFile)
    Private m_oCurrentAssemblySource As cAssemblyFile

    ''' <summary>
    ''' Assembled programs as cPrg objects, each with a start address, a size and a byte buffer. It
    ''' is read by DetectOverwrites, ShowDisassembly and the BASIC loader.
    ''' </summary>
    Private m_cPrograms As Collection

    ''' <summary>
    ''' Current assembler pass. ExpandMacro passes it to the macro and raises m_bInMacroExpansion
    ''' only in pass 1.
    ''' </summary>
    Private m_nPass As Integer
    ''' <summary>
    ''' Whether the current line is assembled. SetConditionalFlagForIF sets it, ELSE inverts it and
    ''' ENDIF sets it back to True, so only one level of conditional is tracked.
    ''' </summary>
    Private m_bParseLine As Boolean
    Private m_nErrLineNo As Integer


    ''' <summary>
    ''' Running total of lines injected by macro expansions. GetErrorLine subtracts it so reported
    ''' numbers match the user's source and not the expanded stream.
    ''' </summary>
    Private m_nExpandedMacroLines As Integer
    Private m_szCurrentScope As String
    ''' <summary>
    ''' Index of the next expansion line ExpandMacro hands out while m_bMacroExpanded is True. It
    ''' resets to 0 after the last one.
    ''' </summary>
    Private m_nMacroLineIndex As Integer
    Private m_bMacroExpanded As Boolean
    ''' <summary>
    ''' Lines of the current macro expansion, refilled on each new macro call.
    ''' </summary>
    Private m_lMacroLines As Generic.List(Of String)
    Private m_bInMacroExpansion As Boolean
    ''' <summary>
    ''' File and name line of the macro being expanded, copied from the cMacro at expansion time.
    ''' </summary>
    Private m_szMacroFile As String
    Private m_nMacronameLineNo As Integer


#End Region

#Region "Private Functions"
    Private Function GetErrorLine() As Integer
        If frmMain.m_project.BuildingProject Then
            Return m_nErrLineNo - m_nExpandedMacroLines - 1
        Else
            If frmMain.m_bAssemblingFragment Then
                Return (m_nErrLineNo - m_nExpandedMacroLines - 2) + frmMain.m_nFragmentStartLine ' (-1 as coming from parent, -1 as starting at line 0)
            Else
                Return m_nErrLineNo - m_nExpandedMacroLines - 1
            End If
        End If
    End Function
    ''' <summary>
    ''' Called once per source line and keeps state across calls. On a macro call it stores the
    ''' expansion, returns "" for the call line itself and sets m_bMacroExpanded. The following
    ''' calls then ignore their input and return the stored lines in order until the list is used
    ''' up. An empty input is returned at once in either mode, without advancing the expansion
    ''' index.
    ''' </summary>
    Private Function ExpandMacro(ByVal szLine As String, ByRef nErrCode As Integer) As String

        Dim szRet As String = szLine
        nErrCode = 0

        Dim cM As New cMacro
        Dim szLabel As String = ""

        If szLine = "" Then
            Return szLine
        End If
        If m_bMacroExpanded Then
            ' Only the first expansion line in pass 1 raises this flag. It stays set while the
            ' rest of the expansion is handed out and is cleared on the next call that reads real
            ' source.
            If m_nMacroLineIndex = 0 And m_nPass = 1 Then
                m_bInMacroExpansion = True
            End If

            szRet = m_lMacroLines(m_nMacroLineIndex)
            m_nMacroLineIndex += 1
            ' Once the last stored line has been returned, the next call goes back to reading the
            ' caller's lines.
            If m_nMacroLineIndex > m_lMacroLines.Count - 1 Then
                m_bMacroExpanded = False
                m_nMacroLineIndex = 0
            End If
        Else
            Dim szMacroname As String = ""
            Dim chunks As String()
            m_bInMacroExpansion = False

            ' An indented line has no label, so the first word is the macro name. Otherwise the
            ' first word is the label and is cut off before the name is looked for.
            If szLine.StartsWith(" ") Then
                szLine = Trim(szLine)
                ' There is no label, walk straight to macroname

            Else
                chunks = szLine.Trim.Split(New Char() {CChar(" ")})
                szLabel = Trim(chunks(0))
                ' Example: "loop  mymac 1, 2" gives label "loop" and leaves "mymac 1, 2".
                ' Splitting that on single spaces gives "mymac", "1," and "2".
                szLine = Trim(szLine.Trim.Substring(chunks(0).Length))
                ' There is a label

            End If

            chunks = szLine.Trim.Split(New Char() {CChar(" ")})
            szMacroname = chunks(0)

            If MacroExists(szMacroname, cM) Then
                If m_bMacroExpanded = False Then
                    Dim nChunk As Integer = 0


                    Dim szParameters As String = ""
                    ' Every word after the macro name is trimmed and joined with no separator. In
                    ' the example above the parameter string becomes "1,2".
                    For Each elem In chunks
                        If nChunk <> 0 Then
                            szParameters += Trim(elem)
                        End If
                        nChunk += 1
                    Next

                    m_lMacroLines.Clear()
                    ' The incoming nErrCode is passed in, and the return value replaces it.
                    nErrCode = cM.GetExpandedCode(szParameters, m_lMacroLines, nErrCode, szLabel, m_nPass)
                    If szLabel <> "" Then
                        ' The caller's label is put in front of the second expanded line (index
                        ' 1), padded to the label column width. This needs GetExpandedCode to
                        ' produce at least two lines.
                        m_lMacroLines(1) = szLabel.PadRight(My.Settings.cfgAutoLabelColumnWidth) + m_lMacroLines(1)
                    End If
                    m_szMacroFile = cM.FileDefinedIn
                    m_nMacronameLineNo = cM.NameLineNumber
                    szRet = ""
                    m_bMacroExpanded = True
                    ' Added once per expansion so GetErrorLine can subtract every injected line.
                    m_nExpandedMacroLines += m_lMacroLines.Count
                End If
            End If
        End If
        Return szRet
    End Function
    ''' <summary>
    ''' Runs when a source ends. If an including file is waiting, its source, scope and file name
    ''' are copied back into the current source object. Assembly then resumes on the line after the
    ''' one that started the include, and the method returns True. With nothing stacked it resets
    ''' the line to 0, lowers m_nCurrentFileLevel and returns False.
    ''' </summary>
    Private Function RestoreAssemblyStack() As Boolean
        If m_lAssemblyStack.Count > 0 Then
            Dim temp As cAssemblyFile = m_lAssemblyStack.Pop

            ' The size of the source that just finished is taken before its contents are replaced
            ' by the restored file.
            m_nBreakpointOffset = m_oCurrentAssemblySource.Size
            m_oCurrentAssemblySource.Source = temp.Source
            m_szCurrentScope = temp.Scope
            m_oCurrentAssemblySource.Scope = temp.Scope
            m_nErrLineNo = temp.LastLineNumber
            If m_lAssemblyStack.Count = 0 Then
                m_oCurrentAssemblySource.CurrentLine = temp.LastLineNumber + 1
            Else
                m_oCurrentAssemblySource.CurrentLine = temp.LastLineNumber + 1
            End If

            m_oCurrentAssemblySource.FileName = temp.FileName
            Return True
        Else
            m_oCurrentAssemblySource.CurrentLine = 0
            m_nCurrentFileLevel -= 1
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rebuilds a line as a label column of width 10, an instruction padded to 20 when a comment
    ''' follows, and the comment. It returns whether the line looks like data or a directive. Lines
    ''' beginning "##{" give "" and False.
    ''' </summary>
    Private Function FormatLine(ByVal szLine As String, ByRef szFormattedLine As String) As Boolean
        Dim nFirstSpace As Integer
        Dim szBlankLabel As String = New String(" ", 10)
        Dim szLabel As String = ""
        Dim szInst As String = ""
        Dim bIsData As Boolean = False

        If szLine.StartsWith("##{") Then
            szFormattedLine = ""
            Return False
        End If

        If szLine <> "" Then
            ' An indented line gets a blank label column. A line starting with ";" gets no label
            ' column, so comment lines stay at the left margin.
            If szLine.StartsWith(" ") Then
                szLabel = szBlankLabel
                szInst = Trim(szLine)
            ElseIf szLine.StartsWith(";") Then
                szLabel = ""
                szInst = Trim(szLine)
            Else
                nFirstSpace = szLine.IndexOf(" ")
                ' A line with no space is treated as a bare label with no instruction.
                If nFirstSpace = -1 Then
                    szLabel = szLine
                Else
                    szLabel = Trim(Left(szLine, nFirstSpace))
                    szInst = Trim(Right(szLine, szLine.Length - nFirstSpace))
                    szLabel = szLabel.PadRight(10, CChar(" "))
                End If
            End If
            Dim szTemp As String = ""

            nFirstSpace = szInst.IndexOf(";")
            If nFirstSpace <> -1 Then
                ' The text StripComments places in szTemp is treated as the comment. It is removed
                ' from the instruction and appended after the padded instruction.
                AssemblerFunction.StripComments(szInst, szTemp)
                If Trim(szTemp) <> "" Then
                    szInst = Trim(szInst.Replace(szTemp, ""))
                    If szInst <> "" Then
                        szInst = szInst.PadRight(20, " ")
                    End If
                End If
            End If



            ' A label containing "##" is split on '#' and the third piece is shown with an "@"
            ' prefix. For example, "##loop" splits into "", "" and "loop", giving "@loop".
            If szLabel.Contains("##") Then
                Dim temp As String() = szLabel.Split(CChar("#"))
                szLabel = "@" + temp(2)
                szLabel = szLabel.PadRight(10, CChar(" "))
            End If

            ' The same rewrite for operands keeps the first four characters before the marker. For
            ' example, "BNE ##loop" becomes "BNE @loop".
            If szInst.Contains("##") Then
                Dim temp As String() = szInst.Split(CChar("#"))
                szInst = Left(temp(0), 4) + "@" + temp(2)
                szInst = szInst.PadRight(20, CChar(" "))
            End If

            ' A label that fills the label column gets one extra space so it never runs into the
            ' instruction.
            If szLabel.Length >= My.Settings.cfgAutoLabelColumnWidth Then
                szLabel += " "
            End If

            szFormattedLine = szLabel + szInst + szTemp

            Dim szLC As String = Trim(szFormattedLine).ToLower

            ' A plain substring search over the whole formatted line, comment included. For
            ' example, "LDA $D400" counts as data because it contains "$".
            If szLC.IndexOf("byte") >= 0 Or szLC.IndexOf("bytes") >= 0 Or szLC.IndexOf("word") >= 0 Or szLC.IndexOf("words") >= 0 Or szLC.IndexOf("dcw") >= 0 Or szLC.IndexOf("dcb") >= 0 Or szLC.IndexOf("long") >= 0 Or szLC.IndexOf("longs") >= 0 Or szLC.IndexOf("text") >= 0 Or szLC.IndexOf("fltp") >= 0 Or szLC.IndexOf("null") >= 0 Or szLC.IndexOf("ptext") >= 0 Or szLC.IndexOf("#region") >= 0 Or szLC.IndexOf("#endregion") >= 0 Or szLC.IndexOf("todo") >= 0 Or szLC.IndexOf("$") >= 0 Or szLC.IndexOf("bits") >= 0 Then
                bIsData = True
            End If
        End If

        Return bIsData
    End Function
    ''' <summary>
    ''' Reports the first pair of programs whose byte ranges overlap, or "" when there are fewer
    ''' than two programs or no pair overlaps. Sorting works on copies, so the order of m_cPrograms
    ''' is left unchanged.
    ''' </summary>
    Private Function DetectOverwrites() As String
        If m_cPrograms.Count <= 1 Then
            Return ""
        End If

        Dim cPrgs As New List(Of cPrg)
        For Each aPrg As cPrg In m_cPrograms
            Dim tmp As New cPrg(aPrg.m_nStartAddress)
            tmp.m_nSize = aPrg.m_nSize
            cPrgs.Add(tmp)
        Next

        cPrgs.Sort(New prgComparer)

        Dim i As Integer
        For i = 0 To m_cPrograms.Count - 2
            ' After sorting with prgComparer, each entry is compared with the next. For example,
            ' $C000 with length 256 ends at $C100, so a following program at $C0F0 is reported as
            ' "*=$C000 Length 256 overlaps with *=$C0F0".
            If cPrgs.Item(i).m_nStartAddress + cPrgs.Item(i).m_nSize > cPrgs.Item(i + 1).m_nStartAddress Then
                Return "*=$" + cPrgs.Item(i).m_nStartAddress.ToString("X4") + " Length " + cPrgs.Item(i).m_nSize.ToString + " overlaps with *=$" + cPrgs.Item(i + 1).m_nStartAddress.ToString("X4")
            End If
        Next
        Return ""
    End Function
    Public Sub ShowFullDisassembly(sbDump As Text.StringBuilder)

        ' The dump is shown at once unless both batch mode and project building are on. In that
        ' case each file's dump is appended to dump.dmp in the project folder. Only the last file
        ' to build shows the combined text and then deletes the file.
        If frmMain.m_project.BatchMode = False Or frmMain.m_project.BuildingProject = False Then
            Dim frm As frmDisAss
            frm = New frmDisAss(True, True) With {
                .m_szBuffer = sbDump.ToString
            }
            frm.ShowDialog()
        Else
            Dim szDumpFilename As String = frmMain.m_project.Location & "dump.dmp"
            File.AppendAllText(szDumpFilename, sbDump.ToString)
            If frmMain.m_project.LastFileToBuild Then
                Dim frm As frmDisAss
                frm = New frmDisAss(True, True) With {
                    .m_szBuffer = File.ReadAllText(szDumpFilename)
                }
                frm.ShowDialog()
                If File.Exists(szDumpFilename) Then
                    File.Delete(szDumpFilename)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs only when cfgShowDisAss is on. For each program it prints an "*=$address" header and
    ''' then decodes the byte buffer one instruction at a time, from the program's start address.
    ''' Each line shows the address, up to three raw bytes and the decoded text, and the result is
    ''' shown in a frmDisAss dialog.
    ''' </summary>
    Public Sub ShowDisassembly()


        If My.Settings.cfgShowDisAss = True Then

            Dim szLine As String

            Dim nAddr As Integer = CInt(GetNumPrgs())
            Dim sbDump As New Text.StringBuilder

            For Each prg As cPrg In m_cPrograms

                szLine = ""

                Dim i As Integer = prg.m_nStartAddress
                Dim nBytesDisAssembled As Integer = 0
                Dim nIdx As Integer = 0
                szLine = vbCrLf + New String(" ", 18) + "*=$" + Hex(i)
                sbDump.AppendLine(szLine)
                szLine = ""
                sbDump.AppendLine(szLine)

                Dim szByte0 As String = "BD"
                Dim szByte1 As String = "00"
                Dim szByte2 As String = "D4"
                Dim szInst As String = "STA $D400"

                While nBytesDisAssembled < prg.m_nSize

                    ' Hex() drops leading zeros, so every one-character byte string is padded to
                    ' two digits here and in the cases below.
                    szByte0 = Hex(prg.m_byBuffer(nIdx))
                    If szByte0.Length = 1 Then szByte0 = "0" + szByte0
                    Dim tI As Constants.tInst = GetInstructionDetails(prg.m_byBuffer(nIdx))
                    Dim szArg As String
                    Dim szLowByte As String
                    Dim szHighByte As String

                    Select Case tI.nAddrMode
                        Case Constants.Addressmode.Immediate_8bit_mode
                            szArg = Hex(prg.m_byBuffer(nIdx + 1))
                            If szArg.Length = 1 Then szArg = "0" + szArg
                            szInst = tI.szInst + " #$" + szArg
                        Case Constants.Addressmode.Zero_page_mode
                            szArg = Hex(prg.m_byBuffer(nIdx + 1))
                            If szArg.Length = 1 Then szArg = "0" + szArg
                            szInst = tI.szInst + " $" + szArg
                        Case Constants.Addressmode.Zero_page_X_mode
                            szArg = Hex(prg.m_byBuffer(nIdx + 1))
                            If szArg.Length = 1 Then szArg = "0" + szArg
                            szInst = tI.szInst + " $" + szArg + ",X"
                        Case Constants.Addressmode.Zero_page_Absolute_mode
                            ' Two-byte operands print the byte at nIdx+2 before the one at nIdx+1,
                            ' so the address reads in normal order. For example, the bytes 8D 00
                            ' D4 show as "STA $D400".
                            szLowByte = Hex(prg.m_byBuffer(nIdx + 2))
                            If szLowByte.Length = 1 Then szLowByte = "0" + szLowByte
                            szHighByte = Hex(prg.m_byBuffer(nIdx + 1))
                            If szHighByte.Length = 1 Then szHighByte = "0" + szHighByte
                            szInst = tI.szInst + " $" + szLowByte + szHighByte
                        Case Constants.Addressmode.Absolute_X_mode
                            szLowByte = Hex(prg.m_byBuffer(nIdx + 2))
                            If szLowByte.Length = 1 Then szLowByte = "0" + szLowByte
                            szHighByte = Hex(prg.m_byBuffer(nIdx + 1))
                            If szHighByte.Length = 1 Then szHighByte = "0" + szHighByte
                            szInst = tI.szInst + " $" + szLowByte + szHighByte + ",X"
                        Case Constants.Addressmode.Absolute_Y_mode
                            szLowByte = Hex(prg.m_byBuffer(nIdx + 2))
                            If szLowByte.Length = 1 Then szLowByte = "0" + szLowByte
                            szHighByte = Hex(prg.m_byBuffer(nIdx + 1))
                            If szHighByte.Length = 1 Then szHighByte = "0" + szHighByte
                            szInst = tI.szInst + " $" + szLowByte + szHighByte + ",Y"
                        Case Constants.Addressmode.Indirect_Z_page_X_mode
                            szArg = Hex(prg.m_byBuffer(nIdx + 1))
                            If szArg.Length = 1 Then szArg = "0" + szArg
                            szInst = tI.szInst + " ($" + szArg + ",X)"
                        Case Constants.Addressmode.Indirect_Z_page_Y_mode
                            szArg = Hex(prg.m_byBuffer(nIdx + 1))
                            If szArg.Length = 1 Then szArg = "0" + szArg
                            szInst = tI.szInst + " ($" + szArg + "),Y"
                        Case Constants.Addressmode.Accumulator_mode
                            szInst = tI.szInst
                        Case Constants.Addressmode.Relative_mode
                            ' Branch targets are worked out from the instruction address i plus 2.
                            ' A forward operand $10 at $C010 gives $C022. A backward operand $FE
                            ' gives $C010 - (254 - 254) = $C010, the branch itself.
                            If prg.m_byBuffer(nIdx + 1) <= 128 Then
                                szArg = Hex(prg.m_byBuffer(nIdx + 1) + i + 2)
                            Else
                                szArg = Hex(i - (254 - prg.m_byBuffer(nIdx + 1)))
                            End If
                            szInst = tI.szInst + " $" + szArg
                        Case Constants.Addressmode.Implied_mode
                            szInst = tI.szInst
                        Case Constants.Addressmode.Indirect_Absolute_mode
                            szLowByte = Hex(prg.m_byBuffer(nIdx + 2))
                            If szLowByte.Length = 1 Then szLowByte = "0" + szLowByte
                            szHighByte = Hex(prg.m_byBuffer(nIdx + 1))
                            If szHighByte.Length = 1 Then szHighByte = "0" + szHighByte
                            szInst = tI.szInst + " ($" + szLowByte + szHighByte + ")"
                        Case Constants.Addressmode.Zero_page_Y_mode
                            szArg = Hex(prg.m_byBuffer(nIdx + 1))
                            If szArg.Length = 1 Then szArg = "0" + szArg
                            szInst = tI.szInst + " $" + szArg + ",Y"
                        Case Else
                            szInst = tI.szInst
                    End Select
                    ' The operand byte count from the opcode table moves the buffer index past the
                    ' operand. An unknown opcode ("???", 0 operands) therefore uses up a single
                    ' byte.
                    Select Case tI.nArgs
                        Case 0
                            szByte1 = "  "
                            szByte2 = "  "
                        Case 1
                            nIdx += 1
                            nBytesDisAssembled += 1
                            szByte1 = Hex(prg.m_byBuffer(nIdx))
                            If szByte1.Length = 1 Then szByte1 = "0" + szByte1
                            szByte2 = "  "
                        Case 2
                            nIdx += 1
                            nBytesDisAssembled += 1
                            szByte1 = Hex(prg.m_byBuffer(nIdx))
                            If szByte1.Length = 1 Then szByte1 = "0" + szByte1
                            nIdx += 1
                            nBytesDisAssembled += 1
                            szByte2 = Hex(prg.m_byBuffer(nIdx))
                            If szByte2.Length = 1 Then szByte2 = "0" + szByte2
                    End Select

                    Dim szAddr As String = Hex(i).PadLeft(4, "0")
                    szLine = String.Format("{0000}   {1} {2} {3}   {4}", szAddr, szByte0, szByte1, szByte2, szInst)
                    sbDump.AppendLine(szLine)
                    ' The printed address moves by the full instruction length, the opcode plus
                    ' nArgs operand bytes.
                    i += tI.nArgs + 1
                    nIdx += 1
                    nBytesDisAssembled += 1
                End While
                nBytesDisAssembled += 1
            Next
            Dim frm As frmDisAss
            frm = New frmDisAss(False, True) With {
                .m_szBuffer = sbDump.ToString
            }
            frm.ShowDialog()

        End If


    End Sub
    ''' <summary>
    ''' Linear search of cInsts by opcode. When nothing matches it returns "???", addressing mode -1
    ''' and 0 operand bytes, which ShowDisassembly handles through Case Else.
    ''' </summary>
    Private Function GetInstructionDetails(ByVal nOpCode As Integer) As Constants.tInst

        Dim tI As New Constants.tInst
        tI.szInst = "???"
        tI.nAddrMode = -1
        tI.nArgs = 0
        For Each inst As cInstruction In cInsts
            If inst.GetOpCode = nOpCode Then
                tI.szInst = inst.GetMnemonic
                tI.nAddrMode = inst.GetAddrMode
                tI.nArgs = inst.GetNumBytes - 1
                Return tI
            End If
        Next
        Return tI
    End Function
    ''' <summary>
    ''' The loader dialog is opened without waiting (Show), and only when the preview dialog is
    ''' confirmed with OK.
    ''' </summary>
    Public Sub GenerateBASIC()
        Dim frm As New dlgBASICLoaderPreview
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim frmB As New dlgBASICLoader(m_cPrograms)
            frmB.Show()
        End If
    End Sub
    ''' <summary>
    ''' Always returns 1, whatever m_cPrograms holds.
    ''' </summary>
    Private Function GetNumPrgs()
        Return 1
    End Function
    ''' <summary>
    ''' Pre-scans the active source for IFDEF/ELSE/ENDIF balance before assembly. Lines are trimmed,
    ''' upper-cased and matched by prefix. Each problem is logged with a 1-based line number, and
    ''' the method returns True if any was found.
    ''' </summary>
    Private Function ScanForConditions()
        Dim bError As Boolean = False
        Dim i As Integer
        Dim bIfDef As Boolean = False
        Dim bElse As Boolean = False
        Dim bEndIf As Boolean = False
        Dim szErr As String
        Dim source() As String = GetActiveText(frmMain.m_project.CurrentSource)

        For i = 0 To source.GetUpperBound(0)
            Dim szLine As String = Trim(source(i))
            If szLine <> "" Then
                szLine = szLine.ToUpper
                If szLine.StartsWith("IFDEF") Then
                    ' Only one level is tracked, so a second IFDEF before an ENDIF is reported.
                    ' This matches the single m_bParseLine flag the conditional helpers use.
                    If bIfDef = True And bEndIf = False Then
                        szErr = String.Format("Line {0} : Ifdef without endif.", i + 1)
                        frmMain.m_Logger.LogError(szErr, "", i + 1)
                        bError = True
                    End If
                    bIfDef = True
                    bEndIf = False
                End If
                If szLine.StartsWith("ELSE") Then
                    bElse = True
                    If bIfDef = False Then
                        szErr = String.Format("Line {0} : Else without Ifdef.", i + 1)
                        frmMain.m_Logger.LogError(szErr, "", i + 1)
                        bError = True
                    End If
                End If
                If szLine.StartsWith("ENDIF") Then
                    bEndIf = True
                    If bIfDef = False Then
                        szErr = String.Format("Line {0} : Endif without Ifdef.", i + 1)
                        frmMain.m_Logger.LogError(szErr, "", i + 1)
                        bError = True
                    End If
                End If
            End If
        Next

        ' After the loop, i is one past the last index. The two end-of-source errors are therefore
        ' logged at the line count plus one, for example 11 for a 10-line source.
        If bIfDef And Not bEndIf Then
            szErr = String.Format("Ifdef without else/endif.")
            frmMain.m_Logger.LogError(szErr, "", i + 1)
            bError = True
        End If
        If bElse And Not bEndIf Then
            szErr = String.Format("else without ifdef/endif.")
            frmMain.m_Logger.LogError(szErr, "", i + 1)
            bError = True
        End If
        Return bError
    End Function
    ''' <summary>
    ''' Takes the second word of the collapsed line as a variable name and enables parsing only if
    ''' FindVariable returns a non-empty value. The line must have at least two words, or chunks(1)
    ''' is out of range. It always returns True.
    ''' </summary>
    Private Function SetConditionalFlagForIF(ByVal szLine As String) As Boolean
        szLine = ReplaceMultipleWhiteSpaces(szLine)
        Dim chunks() As String = szLine.Split(CChar(" "))
        Dim szParam As String = Trim(chunks(1))
        Dim szVar As String = szParam
        Dim bError As Boolean = False

        Dim szValue = FindVariable(szVar, bError)
        If szValue <> "" Then
            m_bParseLine = True
        Else
            m_bParseLine = False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Inverts the flag, so the ELSE branch is assembled exactly when the IFDEF branch was not.
    ''' </summary>
    Private Sub SetConditionalFlagForELSE()
        m_bParseLine = Not m_bParseLine
    End Sub
    Private Sub SetConditionalFlagForENDIF()
        m_bParseLine = True
    End Sub
    Private Function ReplaceTabChars(ByVal szLine As String) As String
        Return szLine.Replace(vbTab, " ")
    End Function
    ''' <summary>
    ''' Cleans a source line for an error message. When it holds renamed macro labels, up to two
    ''' seven-character "{nnnnn}" suffixes and every "~~~" marker are removed. For example,
    ''' "~~~loop{00042}" becomes "loop". Leading blanks and tabs are then stripped and the remaining
    ''' tabs become spaces.
    ''' </summary>
    Private Function ReplaceTabCharsInErrMsg(ByVal szLine As String) As String
        Dim szTemp As String = szLine
        If szTemp.Contains("~~~") Then
            Dim n As Integer = szTemp.IndexOf("{")
            If n >= 0 Then
                szTemp = szTemp.Remove(n, 7)
            End If
            n = szTemp.IndexOf("{")
            If n >= 0 Then
                szTemp = szTemp.Remove(n, 7)
            End If
            szTemp = szTemp.Replace("~~~", "")
        End If

        Dim nNumLeadingBlanks As Integer = 0

        For Each c As Char In szTemp
            If c = " " Or c = vbTab Then
                nNumLeadingBlanks += 1
            Else
                Exit For
            End If
        Next
        szTemp = szTemp.Remove(0, nNumLeadingBlanks)

        Return szTemp.Replace(vbTab, " ")
    End Function

    ''' <summary>
    ''' Pads between name and value so together they fill 30 columns, then adds four spaces. For
    ''' example, "COUNT" and "$10" get 22 spaces between them. If the pair is longer than 30, it is
    ''' joined with no padding and no trailing spaces.
    ''' </summary>
    Private Function FormatLabelVarValue(ByVal szVar As String, ByVal szValue As String)
        Dim nTotalLen As Integer = 30
        If szVar.Length + szValue.Length > nTotalLen Then
            Return szVar + szValue
        Else
            Dim nSpaces As Integer = nTotalLen - (szVar.Length + szValue.Length)
            Dim szSpaces As String = New String(" ", nSpaces)
            Return szVar + szSpaces + szValue + "    "
        End If

    End Function
    ''' <summary>
    ''' Plain listing of labels and variables, returned and also appended to szFile when one is
    ''' given. Labels whose names contain ".asm_" and variables whose names start with "*" are left
    ''' out.
    ''' </summary>
    Private Function DumpLabelsAndVars(Optional ByVal szFile As String = "")
        Dim sb As New System.Text.StringBuilder

        Dim lList As New Generic.List(Of String)

        sb.Append(vbCrLf)

        For Each l As cLabel In cLabels
            If Not l.GetLabel.Contains(".asm_") Then
                lList.Add(l.GetLabel + " = $" + l.GetAddress.ToString("X4"))
            End If
        Next

        lList.Sort()
        lList = lList.Distinct.ToList
        Dim nNumFwds As Integer = 0
        ' Entries starting with "@" are neither printed nor included in the label count.
        For Each elem As String In lList
            If elem.StartsWith("@") Then
                nNumFwds += 1
            End If

        Next
        lList = lList.Distinct.ToList
        sb.Append("******* " + (lList.Count - nNumFwds).ToString + " Label(s) *******" + vbCrLf)

        For Each elem As String In lList
            If Not elem.StartsWith("@") Then
                sb.Append(elem + vbCrLf)
            End If
        Next
        sb.Append(vbCrLf)
        Dim nVariables As Integer = 0
        lList.Clear()

        For Each v As cAsmVar In cVars

            If Not v.GetVarname.StartsWith("*") Then
                lList.Add(v.GetVarname + " = " + v.Value)
                nVariables += 1
            End If
        Next

        lList.Sort()

        sb.Append("******* " + nVariables.ToString + " Variable(s) *******" + vbCrLf)

        For Each elem As String In lList
            ' Each entry is split at "=", so the value part keeps its leading space.
            ' Integer.TryParse accepts the surrounding white space. For example, "N = 42" prints
            ' as "N  = $002A", while a non-numeric value is copied unchanged.
            Dim al As String() = elem.Split(CChar("="))
            Dim nNum As Integer
            If Integer.TryParse(al(1), nNum) Then
                sb.Append(al(0) + " = $" + Convert.ToInt32(al(1)).ToString("X4") + vbCrLf)
            Else
                sb.Append(al(0) + " =" + al(1) + vbCrLf)
            End If

        Next

        If szFile <> "" Then
            System.IO.File.AppendAllText(szFile, sb.ToString())
        End If
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Column listing of all labels, then exported labels, then variables. Label and variable names
    ''' are padded to the longest name in their list. Entries starting "~~~" are hidden and are
    ''' taken out of the label totals.
    ''' </summary>
    Private Function DumpFormattedLabelsAndVars() As String
        Dim sb As New System.Text.StringBuilder

        Dim lList As New Generic.List(Of String)
        Dim nColwidth = 1
        Dim nMaxLabelLength = -1
        Dim nControlLabels As Integer = 0

        For Each l As cLabel In cLabels
            If l.GetLabel.StartsWith("~~~") Then
                nControlLabels += 1
            End If
            If l.GetLabel.Length > nMaxLabelLength Then
                nMaxLabelLength = l.GetLabel.Length
            End If
        Next
        sb.Append(vbCrLf)
        For Each l As cLabel In cLabels
            If Not l.GetLabel.Contains(".asm_") Then
                lList.Add(l.GetLabel.PadRight(nMaxLabelLength, " ") + " = $" + l.GetAddress.ToString("X4") + " ")
            End If
        Next

        lList.Sort()
        lList = lList.Distinct.ToList
        ' nControlLabels was counted over all of cLabels before filtering and Distinct, so it is
        ' subtracted from the deduplicated count.
        sb.Append("******* " + (lList.Count - nControlLabels).ToString + " Label(s) *******" + vbCrLf)

        For Each elem As String In lList
            If Not elem.StartsWith("~~~") Then
                sb.Append(elem)
                nColwidth = nColwidth + 1
                ' nColwidth starts at 1 and a line break is added when it reaches 4, so three
                ' labels are printed per row.
                If nColwidth = 4 Then
                    sb.Append(vbCrLf)
                    nColwidth = 1
                End If
            End If
        Next
        sb.Append(vbCrLf)
        sb.Append(vbCrLf)

        lList.Clear()

        For Each l As cLabel In cLabels
            If Not l.GetLabel.Contains(".asm_") Then
                If l.Export Then
                    lList.Add(l.GetLabel.PadRight(nMaxLabelLength, " ") + " = $" + l.GetAddress.ToString("X4") + " ")
                End If
            End If
        Next

        lList.Sort()
        lList = lList.Distinct.ToList
        ' The exported total is counted directly over the filtered list, leaving out entries
        ' starting "~~~".
        sb.Append("******* " + lList.Where(Function(e) Not e.StartsWith("~~~")).Count().ToString + " Exported Label(s) *******" + vbCrLf)
        nColwidth = 1

        For Each elem As String In lList
            If Not elem.StartsWith("~~~") Then
                sb.Append(elem)
                nColwidth = nColwidth + 1
                If nColwidth = 4 Then
                    sb.Append(vbCrLf)
                    nColwidth = 1
                End If
            End If
        Next
        sb.Append(vbCrLf)

        nMaxLabelLength = -1

        For Each v As cAsmVar In cVars
            If v.GetVarname.Length > nMaxLabelLength Then
                nMaxLabelLength = v.GetVarname.Length
            End If
        Next

        Dim nVariables As Integer = 0
        lList.Clear()

        For Each v As cAsmVar In cVars

            If Not v.GetVarname.StartsWith("*") Then
                ' Values are padded to 8 characters. TryParse ignores the trailing padding, so a
                ' numeric value such as "42      " still prints as $002A.
                lList.Add(v.GetVarname.PadRight(nMaxLabelLength, " ") + " = " + v.Value.PadRight(8, " ") + " ")
                nVariables += 1
            End If
        Next

        lList.Sort()

        sb.Append(vbCrLf)
        sb.Append("******* " + nVariables.ToString + " Variable(s) *******" + vbCrLf)

        nColwidth = 1

        ' Each variable ends its own line. The column counter therefore adds a blank line after
        ' every third variable rather than forming columns.
        For Each elem As String In lList
            Dim al As String() = elem.Split(CChar("="))
            Dim nNum As Integer
            If Integer.TryParse(al(1), nNum) Then
                sb.Append(al(0) + " = $" + Convert.ToInt32(al(1)).ToString("X4") + vbCrLf)
            Else
                sb.Append(al(0) + " =" + al(1) + vbCrLf)
            End If
            nColwidth = nColwidth + 1
            If nColwidth = 4 Then
                sb.Append(vbCrLf)
                nColwidth = 1
            End If
        Next
        sb.Append(vbCrLf)
        Return sb.ToString
    End Function


#End Region

End Class

Partial Public Class frmMain

    ''' <summary>
    ''' The number that renames the local labels of the macro expansion being made, e.g. "@loop"
    ''' becomes "~~~loop{00042}".
    ''' </summary>
    Public Function GetLabelID() As Integer
        Return m_nLocalLabelID
    End Function

    ''' <summary>
    ''' Moves on to the next number once an expansion is complete.
    ''' </summary>
    Public Sub GenerateLabelID()
        m_nLocalLabelID += 1
    End Sub

    ''' <summary>
    ''' Each assembler pass numbers its expansions from the start again, so a macro's labels get
    ''' the same names in every pass.
    ''' </summary>
    Public Sub ResetLabelID()
        m_nLocalLabelID = 0
    End Sub

End Class
