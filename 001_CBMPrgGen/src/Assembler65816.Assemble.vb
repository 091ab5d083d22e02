Option Compare Text

Imports System.IO
Imports System.Text

Partial Public Class Assembler65816

    ' Works out operands and variable values; labels, variables and "*" reach it through
    ' LookUpSymbolValue.
    Private m_oExpression As New ExpressionParser()

    ' Bytes the line being assembled emitted, for the assembly dump. Bytes read by incbin are only
    ' counted.
    Private m_lLineBytes As New List(Of Byte)
    Private m_nLineIncBinBytes As Integer

    ' Error line count and macro line total of each including file while an included file is read.
    Private m_stIncludeLines As New Stack(Of Integer())

#Region "Assembly"

    ''' <summary>
    ''' Assembles a source file in three passes, as cAssembler.Assemble does: pass 1 collects the
    ''' labels, variables and macros, pass 2 works out every address, pass 3 emits the final bytes
    ''' and reports what is still wrong. Errors go to the logger with their file and line. Returns 0
    ''' on success, the number of errors of the pass that stopped the assembly, or -1 when the build
    ''' was cancelled.
    ''' </summary>
    Public Function Assemble(ByVal szSourceFile As String, ByVal bBuildingProject As Boolean) As Integer
        Dim szSource() As String = File.ReadAllLines(szSourceFile)
        Dim nErrors As Integer
        ' The listing of pass 3 is only built when the dump will show it, as in cAssembler.Assemble.
        Dim bDumpListing As Boolean = My.Settings.cfgAssyDumpLevel > 1 Or (My.Settings.cfgAssyDumpLevel = 1 And My.Settings.cfgShowDisAss)

        m_oExpression.m_oSymbolLookUp = AddressOf LookUpSymbolValue
        m_lMacroLines = New List(Of String)
        cLabels.Clear()
        cVars.Clear()
        m_cMacros.Clear()
        m_cPrograms.Clear()
        m_cBreakpoints = frmMain.m_cBreakpoints
        frmMain.m_nDebuggerStartAddress = -1

        m_nPass = 1
        Do
            nErrors = AssemblePass(szSourceFile, szSource, bBuildingProject, bDumpListing)
            If nErrors = -1 Or m_nPass = 3 Or (m_nPass = 1 And nErrors > 0) Then Exit Do
            m_nPass += 1
        Loop

        ' The labels and variables stay readable for the editors and the label lists.
        frmMain.m_cLabels = cLabels
        frmMain.m_cVars = cVars

        If nErrors = 0 Then
            Dim szOverlap As String = DetectOverwrites()
            If szOverlap <> "" Then frmMain.m_Logger.LogWarning(szOverlap, szSourceFile, -1)

            If My.Settings.cfgGenVICEDump Then DumpVICEDebugInfo()
            If bDumpListing Then ShowFullDisassembly(szBinDump)
        End If

        Return nErrors
    End Function

    Public ReadOnly Property Programs As Collection
        Get
            Return m_cPrograms
        End Get
    End Property

    Public ReadOnly Property Labels As List(Of cLabel)
        Get
            Return cLabels
        End Get
    End Property

    ''' <summary>
    ''' False after NoLoadAddr: the program is written without its two load address bytes.
    ''' </summary>
    Public ReadOnly Property IncludeStartAddress As Boolean
        Get
            Return m_bIncludeStartAddress
        End Get
    End Property

    ''' <summary>
    ''' The program name the pre-processor's file marker gave, "" when none.
    ''' </summary>
    Public ReadOnly Property PrgName As String
        Get
            Return m_szPrgName
        End Get
    End Property

    ''' <summary>
    ''' Where longa and longi switched the register widths, for the debugger's disassembly.
    ''' </summary>
    Public ReadOnly Property LongAITransitions As List(Of cLongAITrans)
        Get
            Return cLongAITransitions
        End Get
    End Property

    ''' <summary>
    ''' One pass over the source and the files it includes; with bDumpListing, pass 3 lists each
    ''' line for the assembly dump. Returns the number of errors, or -1 when the build was cancelled.
    ''' </summary>
    Private Function AssemblePass(ByVal szSourceFile As String, ByVal szSource() As String, ByVal bBuildingProject As Boolean, ByVal bDumpListing As Boolean) As Integer
        Dim nErrors As Integer = 0
        Dim bInMacroDefinition As Boolean = False

        m_oCurrentAssemblySource = New cAssemblyFile(szSourceFile, 0, szSource)
        m_lAssemblyStack.Clear()
        m_stIncludeLines.Clear()
        m_nCurrentFileLevel = 1
        m_nCurrentPrg = 0
        m_bGotStartAddress = False
        m_nPC = 0
        m_nErrLineNo = 1
        m_nExpandedMacroLines = 0
        m_bMacroExpanded = False
        m_nMacroLineIndex = 0
        m_szCurrentScope = "~!~GLOBAL~!~"
        m_szPreviousScope = "~!~GLOBAL~!~"
        m_bParseLine = True
        m_nIfDefSkip = 0
        m_bIgnoringLines = False
        m_bProcessedIncAsm = False
        m_bLongAActive = My.Settings.cfgLONGAON
        m_bLongIActive = My.Settings.cfgLONGION
        cLongAITransitions.Clear()
        szBinDump.Clear()
        ' Macro labels are numbered alike in every pass.
        frmMain.ResetLabelID()

        ' Macros are collected in pass 1 only; later passes get an empty collection back.
        For Each oError As cMacroError In ExtractMacroDefinitions(szSource)
            If oError.m_nError = -42 Then Return -1
            frmMain.m_Logger.LogError(AssemblerFunction.GetErrorText(oError.m_nError) & " " & oError.m_szName, oError.m_szFilename, oError.m_nLine)
            nErrors += 1
        Next

        Do
            If m_oCurrentAssemblySource.CurrentLine > m_oCurrentAssemblySource.Source.GetUpperBound(0) Then
                ' The end of an included file goes back to the line after its incasm.
                If Not RestoreAssemblyStack() Then Exit Do
                Dim anLines() As Integer = m_stIncludeLines.Pop
                m_nErrLineNo = anLines(0)
                m_nExpandedMacroLines = anLines(1)
                Continue Do
            End If

            Application.DoEvents()
            If frmMain.m_bCancelBuild Then Return -1

            Dim szLine As String = m_oCurrentAssemblySource.Source(m_oCurrentAssemblySource.CurrentLine)
            Dim nError As Integer = 0

            ' A macro definition was read by ExtractMacroDefinitions; its lines emit nothing here.
            If Not m_bMacroExpanded AndAlso (bInMacroDefinition Or szLine.StartsWith("defm", StringComparison.OrdinalIgnoreCase)) Then
                bInMacroDefinition = Not Trim(szLine).StartsWith("endm", StringComparison.OrdinalIgnoreCase)
                m_nErrLineNo += 1
                m_oCurrentAssemblySource.CurrentLine += 1
                Continue Do
            End If

            Dim nStackDepth As Integer = m_lAssemblyStack.Count
            m_lLineBytes.Clear()
            m_nLineIncBinBytes = 0

            szLine = ExpandMacro(szLine, nError)
            m_nErrLineNo += 1
            If nError = 0 Then
                nError = ParseLine(bBuildingProject, szLine)
            Else
                ' A macro call in error is not expanded.
                m_bMacroExpanded = False
                m_nMacroLineIndex = 0
            End If

            ' The marker line of a pre-processed file is no line of that file: its first line
            ' comes next.
            If szLine.StartsWith("##") Then
                m_nErrLineNo = 1
                m_nExpandedMacroLines = 0
            End If

            ' An incasm line has put its file on the stack; the lines are counted in the new file
            ' until it ends.
            If m_lAssemblyStack.Count > nStackDepth Then
                m_stIncludeLines.Push(New Integer() {m_nIncAsmLineNumber, m_nExpandedMacroLines})
                m_nExpandedMacroLines = 0
            End If

            ' Pass 2 only settles the addresses; what is still wrong is reported by pass 3.
            If nError < 0 Then
                nErrors += 1
                If m_nPass <> 2 Then frmMain.m_Logger.LogError(AssemblerFunction.GetErrorText(nError) & ": " & ReplaceTabCharsInErrMsg(szLine), m_oCurrentAssemblySource.FileName, GetErrorLine())
            End If

            If bDumpListing And m_nPass = 3 And Not szLine.StartsWith("##") Then DumpLine(szLine)

            If Not m_bMacroExpanded Then m_oCurrentAssemblySource.CurrentLine += 1
        Loop

        Return nErrors
    End Function

#End Region

#Region "Instructions"

    ''' <summary>
    ''' Assembles an instruction or data directive. The addressing mode follows from the operand's
    ''' form; where the size is open (zero page, absolute or long) it follows from the operand's
    ''' value. Immediate operands take two bytes while longa (accumulator instructions) or longi
    ''' (index instructions) is on.
    ''' </summary>
    Private Function DecodeInstruction(ByVal szLine As String) As Integer
        Dim szTempLine As String = Trim(StripComments(StripTabChars(szLine)))
        Dim tFind As Constants.tInstFind
        Dim tOp As Constants.tOperand24
        Dim eMode As Constants.Addressmode
        Dim nOperandBytes As Integer = -1
        Dim nResult As Integer

        If szTempLine = "" Then Return AssemblerConstants.AssemblyError.EmptyLine
        If Not m_bGotStartAddress Or m_nCurrentPrg = 0 Then Return AssemblerConstants.AssemblyError.StartAddressError

        ' A breakpoint set on this line (CurrentLine runs one ahead of nSourceLine) gets the address
        ' of the line's first byte.
        If frmMain.m_cBreakpoints IsNot Nothing Then
            For Each bp As cBreakpoint In frmMain.m_cBreakpoints
                If m_oCurrentAssemblySource.CurrentLine = bp.nSourceLine + 1 Then
                    bp.nValue = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                    Exit For
                End If
            Next
        End If

        Dim nPos As Integer = szTempLine.IndexOf(" ")
        Dim szInstruction As String = If(nPos = -1, szTempLine, szTempLine.Substring(0, nPos))
        Dim szArgument As String = If(nPos = -1, "", Trim(szTempLine.Substring(nPos)))

        ' An operand written straight after the mnemonic, as in "lda#$01"
        If szInstruction.Length > 3 AndAlso Not IsDataDirective(szInstruction) AndAlso Not FindInstruction(szInstruction) AndAlso FindInstruction(szInstruction.Substring(0, 3)) Then
            szArgument = Trim(szInstruction.Substring(3) & " " & szArgument)
            szInstruction = szInstruction.Substring(0, 3)
        End If

        If IsDataDirective(szInstruction) Then Return PushData(szInstruction.ToLower, szArgument)
        If Not FindInstruction(szInstruction) Then Return -1

        nResult = GetAddressMode(szInstruction, szArgument, eMode, tOp, nOperandBytes)
        If nResult < 0 Then Return nResult

        nResult = FindInstruction(szInstruction, eMode, tFind)
        If nResult <> 0 Then Return nResult

        If nOperandBytes = -1 Then nOperandBytes = tFind.byByteCount - 1

        Push(tFind.byOpcode, False)
        If nOperandBytes >= 1 Then Push(tOp.byLOByte, False)
        If nOperandBytes >= 2 Then Push(tOp.byHIByte, False)
        If nOperandBytes >= 3 Then Push(tOp.byBank, False)

        Return AssemblerConstants.AssemblyError.NoError
    End Function

    Private Function IsDataDirective(ByVal szWord As String) As Boolean
        Select Case szWord.ToLower
            Case "byte", "bytes", "word", "words", "long", "longs", "text", "null", "ptext", "fltp", "bits", "dcb", "dcw"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The addressing modes the instruction table lists for the instruction (the mnemonic compared
    ''' as FindInstruction does), so that GetAddressMode scans the table once.
    ''' </summary>
    Private Function GetInstructionModes(ByVal szInstruction As String) As HashSet(Of Byte)
        Dim hsModes As New HashSet(Of Byte)
        For Each oInst As cInstruction In cInsts
            If oInst.GetMnemonic = szInstruction Then hsModes.Add(oInst.GetAddrMode)
        Next
        Return hsModes
    End Function

    ''' <summary>
    ''' Immediate operands that take two bytes: the accumulator instructions under longa, the index
    ''' register instructions under longi.
    ''' </summary>
    Private Function IsLongImmediate(ByVal szInstruction As String) As Boolean
        Select Case szInstruction.ToUpper
            Case "ADC", "AND", "BIT", "CMP", "EOR", "LDA", "ORA", "SBC"
                Return m_bLongAActive
            Case "CPX", "CPY", "LDX", "LDY"
                Return m_bLongIActive
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The size of an address operand: 1 (direct page) when the value is known to be below $100,
    ''' 2 (absolute) below $10000, else 3 (long); each only where the instruction has that form.
    ''' With zero page optimisation off, a hex address written with more than two digits stays
    ''' absolute; one with more than four digits is long.
    ''' </summary>
    Private Function GetAddressSize(ByVal szExpr As String, ByVal nValue As Integer, ByVal bResolved As Boolean,
                                    ByVal bHasZeroPage As Boolean, ByVal bHasAbsolute As Boolean, ByVal bHasLong As Boolean) As Integer
        Dim nHexDigits As Integer = If(szExpr.StartsWith("$") And IsSimpleTerm(szExpr), szExpr.Length - 1, 0)

        If bResolved And bHasZeroPage And nValue >= 0 And nValue <= &HFF And (m_bOptimiseZP Or nHexDigits <= 2) Then Return 1
        If bHasLong And ((bResolved And nValue > &HFFFF) Or nHexDigits > 4 Or Not bHasAbsolute) Then Return 3
        Return 2
    End Function

    ''' <summary>
    ''' Finds the addressing mode from the operand's form and encodes the operand into tOp. Returns 0
    ''' or an error code. nOperandBytes is set where the table's size does not hold (immediates
    ''' under longa/longi).
    ''' </summary>
    Private Function GetAddressMode(ByVal szInstruction As String, ByVal szArgument As String, ByRef eMode As Constants.Addressmode,
                                    ByRef tOp As Constants.tOperand24, ByRef nOperandBytes As Integer) As Integer
        Dim szArg As String = szArgument
        Dim szValue As String = ""
        Dim nValue As Integer
        Dim bResolved As Boolean
        Dim nResult As Integer
        Dim nSize As Integer
        Dim hsModes As HashSet(Of Byte) = GetInstructionModes(szInstruction)

        ' Blanks are dropped, except in a quoted character such as #" ".
        If szArg.IndexOf("'") = -1 And szArg.IndexOf("""") = -1 Then szArg = szArg.Replace(" ", "")
        Dim szUpper As String = szArg.ToUpper

        ' No operand: implied, or the accumulator
        If szArg = "" Or szUpper = "A" Then
            eMode = If(szArg = "" AndAlso hsModes.Contains(Constants.Addressmode.Implied_mode), Constants.Addressmode.Implied_mode, Constants.Addressmode.Accumulator_mode)
            Return 0
        End If

        If szArg.StartsWith("#") Then
            eMode = Constants.Addressmode.Immediate_8bit_mode
            nOperandBytes = If(IsLongImmediate(szInstruction), 2, 1)
            If szArg.IndexOf("'") = 1 Or szArg.IndexOf("""") = 1 Then
                ' #'A' gives the character's screen code, #"A" its PETSCII code.
                Return ValidImmediateTextOperand(szArg, szArg(1) = "'"c, tOp)
            End If
            Return ValidImmediateOperand(szArg.Substring(1), nOperandBytes, tOp)
        End If

        If hsModes.Contains(Constants.Addressmode.Block_Move) Then
            eMode = Constants.Addressmode.Block_Move
            Return ValidBlockMoveOperands(szArg, 2, tOp)
        End If

        ' Branches: 8-bit offset, BRL 16-bit, PER a 16-bit offset pushed on the stack
        If hsModes.Contains(Constants.Addressmode.Relative_mode) Or hsModes.Contains(Constants.Addressmode.Immediate_16bit_mode) Or szInstruction = "PER" Then
            nResult = ResolveOperand(szArg, szValue, nValue, bResolved, tOp)
            If nResult < 0 Or Not bResolved Then
                eMode = If(hsModes.Contains(Constants.Addressmode.Relative_mode), Constants.Addressmode.Relative_mode,
                           If(szInstruction = "PER", Constants.Addressmode.Zero_page_Absolute_mode, Constants.Addressmode.Immediate_16bit_mode))
                Return nResult
            End If
            If hsModes.Contains(Constants.Addressmode.Relative_mode) Then
                eMode = Constants.Addressmode.Relative_mode
                Return ValidRelativeOperand(szValue, 1, tOp)
            ElseIf szInstruction = "PER" Then
                eMode = Constants.Addressmode.Zero_page_Absolute_mode
                Return ValidPEROperand(szValue, 2, tOp)
            Else
                ' ValidRelative16BitOperand returns the signed distance, so a reach beyond 16 bits is
                ' told apart from a backward distance here.
                eMode = Constants.Addressmode.Immediate_16bit_mode
                nResult = Calc16BitOffset(m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize, nValue)
                If nResult < -32768 Or nResult > 32767 Then Return ErrNo.BranchOutOfRange
                Return If(ValidRelative16BitOperand(szValue, 2, tOp) = ErrNo.BoundaryError, ErrNo.BoundaryError, 0)
            End If
        End If

        If szArg.StartsWith("[") Then
            ' [dp],Y and [dp] (long pointer in the direct page), [abs] for JML
            Dim szInner As String = szArg.Substring(1, szArg.IndexOf("]") - 1)
            If szUpper.EndsWith("],Y") Then
                eMode = Constants.Addressmode.Z_Indirect_Z_page_Y_mode
                nSize = 1
            ElseIf hsModes.Contains(Constants.Addressmode.Indirect_Z_page_mode) Then
                eMode = Constants.Addressmode.Indirect_Z_page_mode
                nSize = 1
            Else
                eMode = Constants.Addressmode.Absolute_Zero_page_Indirect_mode
                nSize = 2
            End If
            nResult = ResolveOperand(szInner, szValue, nValue, bResolved, tOp)
            If nResult < 0 Or Not bResolved Then Return nResult
            Return ValidAbsoluteIndirectLong("[" & szValue & "]", nSize, tOp)
        End If

        If szArg.StartsWith("(") Then
            If szUpper.EndsWith(",S),Y") Then
                ' (sr,S),Y
                eMode = Constants.Addressmode.Stack_S_indirect_mode
                nResult = ResolveOperand(szArg.Substring(1, szArg.Length - 6), szValue, nValue, bResolved, tOp)
                If nResult < 0 Or Not bResolved Then Return nResult
                Return ValidOperand(szValue, 1, tOp)
            ElseIf szUpper.EndsWith(",X)") Then
                ' (dp,X), and (abs,X) for JMP and JSR
                eMode = Constants.Addressmode.Indirect_Z_page_X_mode
                nResult = ResolveOperand(szArg.Substring(1, szArg.Length - 4), szValue, nValue, bResolved, tOp)
                If nResult < 0 Or Not bResolved Then Return nResult
                Return ValidIndirectXorYOperand("(" & szValue & ",X)", If(szInstruction = "JMP" Or szInstruction = "JSR", 2, 1), tOp)
            ElseIf szUpper.EndsWith("),Y") Then
                eMode = Constants.Addressmode.Indirect_Z_page_Y_mode
                nResult = ResolveOperand(szArg.Substring(1, szArg.Length - 4), szValue, nValue, bResolved, tOp)
                If nResult < 0 Or Not bResolved Then Return nResult
                Return ValidIndirectXorYOperand("(" & szValue & "),Y", 1, tOp)
            ElseIf szArg.EndsWith(")") Then
                ' (dp), and (abs) for JMP
                nSize = If(hsModes.Contains(Constants.Addressmode.Indirect_Z_page_Absolute_mode), 1, 2)
                eMode = If(nSize = 1, Constants.Addressmode.Indirect_Z_page_Absolute_mode, Constants.Addressmode.Indirect_Absolute_mode)
                nResult = ResolveOperand(szArg.Substring(1, szArg.Length - 2), szValue, nValue, bResolved, tOp)
                If nResult < 0 Or Not bResolved Then Return nResult
                Return ValidIndirectOperand("(" & szValue & ")", nSize, tOp)
            End If
        End If

        If szUpper.EndsWith(",S") Then
            eMode = Constants.Addressmode.Stack_S_mode
            nResult = ResolveOperand(szArg.Substring(0, szArg.Length - 2), szValue, nValue, bResolved, tOp)
            If nResult < 0 Or Not bResolved Then Return nResult
            Return ValidOperand(szValue, 1, tOp)
        End If

        If szUpper.EndsWith(",X") Or szUpper.EndsWith(",Y") Then
            Dim szExpr As String = szArg.Substring(0, szArg.Length - 2)
            Dim bX As Boolean = szUpper.EndsWith(",X")
            nResult = ResolveOperand(szExpr, szValue, nValue, bResolved, tOp)
            If nResult < 0 Then Return nResult
            If bX Then
                nSize = GetAddressSize(szExpr, nValue, bResolved, hsModes.Contains(Constants.Addressmode.Zero_page_X_mode),
                                       hsModes.Contains(Constants.Addressmode.Absolute_X_mode), hsModes.Contains(Constants.Addressmode.Absolute_Long_X_mode))
                eMode = If(nSize = 1, Constants.Addressmode.Zero_page_X_mode, If(nSize = 2, Constants.Addressmode.Absolute_X_mode, Constants.Addressmode.Absolute_Long_X_mode))
            Else
                nSize = GetAddressSize(szExpr, nValue, bResolved, hsModes.Contains(Constants.Addressmode.Zero_page_Y_mode), True, False)
                eMode = If(nSize = 1, Constants.Addressmode.Zero_page_Y_mode, Constants.Addressmode.Absolute_Y_mode)
            End If
            If Not bResolved Then Return nResult
            If nSize = 3 Then Return ValidOperand(szValue, 3, tOp)
            Return ValidAbsoluteXorYOperand(szValue & szArg.Substring(szArg.Length - 2), nSize, tOp)
        End If

        ' A plain address: direct page, absolute or long
        nResult = ResolveOperand(szArg, szValue, nValue, bResolved, tOp)
        If nResult < 0 Then Return nResult
        nSize = GetAddressSize(szArg, nValue, bResolved, hsModes.Contains(Constants.Addressmode.Zero_page_mode),
                               hsModes.Contains(Constants.Addressmode.Zero_page_Absolute_mode), hsModes.Contains(Constants.Addressmode.Absolute_Long_Addressing_mode))
        eMode = If(nSize = 1, Constants.Addressmode.Zero_page_mode, If(nSize = 2, Constants.Addressmode.Zero_page_Absolute_mode, Constants.Addressmode.Absolute_Long_Addressing_mode))
        If Not bResolved Then Return nResult
        Return ValidOperand(szValue, nSize, tOp)
    End Function

    ''' <summary>
    ''' byte, text, DCB, null, ptext (one byte each), word, DCW (two), long (three): values
    ''' separated by commas and quoted strings (byte, null and ptext strings are PETSCII, text
    ''' strings screen codes, DCB strings plain ASCII). Words and longs are stored low byte first,
    ''' DCW high byte first. null ends with a zero byte, ptext starts with its length. bytes, words
    ''' and longs reserve n zeroed items, or "value*count" items of a value. fltp stores Commodore
    ''' floating point numbers, bits bit patterns.
    ''' </summary>
    Private Function PushData(ByVal szDirective As String, ByVal szArgument As String) As Integer
        Dim lBytes As New List(Of Byte)
        Dim nValue As Integer
        Dim bResolved As Boolean
        Dim nError As Integer
        Dim nSize As Integer = If(szDirective.StartsWith("long"), 3, If(szDirective.StartsWith("word") Or szDirective = "dcw", 2, 1))
        Dim nMinimum As Integer = -(1 << (8 * nSize - 1))
        Dim nMaximum As Integer = (1 << (8 * nSize)) - 1

        For Each szItem As String In MiscFunctions.GetIncParams(szArgument)
            Select Case szDirective
                Case "bytes", "words", "longs"
                    Dim szParts() As String = szItem.Split("*"c)
                    Dim nCount As Integer
                    If szParts.Count > 2 Then Return AssemblerConstants.AssemblyError.ArgumentError
                    nError = EvaluateOperand(szParts(szParts.Count - 1), nCount, bResolved)
                    If Not bResolved Then nCount = 0
                    nValue = 0
                    If nError = 0 And szParts.Count = 2 Then nError = EvaluateOperand(szParts(0), nValue, bResolved)
                    If nError < 0 Then Return nError
                    For n As Integer = 1 To nCount
                        AddValueBytes(lBytes, nValue, nSize, False)
                    Next

                Case "fltp"
                    Dim dValue As Double = m_oExpression.ParseExpression(szItem, m_szCurrentScope)
                    If m_oExpression.GetLastParserError <> ExpressionParser.PARSER_ERROR.NoError Then
                        If m_oExpression.GetLastParserError <> ExpressionParser.PARSER_ERROR.UnknownSymbol Or m_nPass > 1 Then Return ErrNo.InvalidNumber
                        dValue = 0
                    End If
                    If Not AssemblerFunction.GetCBMFloatBytes(dValue, lBytes) Then Return ErrNo.BoundaryError

                Case "bits"
                    If Not AssemblerFunction.GetBitPatternBytes(szItem, lBytes) Then Return AssemblerConstants.AssemblyError.ArgumentError

                Case Else
                    If szItem.StartsWith("""") Or szItem.StartsWith("'") Then
                        Dim szText As String = szItem.Substring(1)
                        If szText.EndsWith(szItem(0)) Then szText = szText.Substring(0, szText.Length - 1)
                        For Each ch As Char In szText
                            If szDirective = "dcb" Then
                                lBytes.Add(CByte(AscW(ch) And &HFF))
                            ElseIf szDirective = "text" Then
                                lBytes.Add(oCharTrans.ASCIItoCBM(ch))
                            Else
                                lBytes.Add(oCharTrans.ASCII(ch))
                            End If
                        Next
                    Else
                        nError = EvaluateOperand(szItem, nValue, bResolved)
                        If nError < 0 Then Return nError
                        If Not bResolved Then nValue = 0
                        If nValue < nMinimum Or nValue > nMaximum Then Return ErrNo.BoundaryError
                        AddValueBytes(lBytes, nValue, nSize, szDirective = "dcw")
                    End If
            End Select
        Next

        If szDirective = "null" Then lBytes.Add(0)
        If szDirective = "ptext" Then
            If lBytes.Count > 255 Then Return ErrNo.BoundaryError
            lBytes.Insert(0, CByte(lBytes.Count))
        End If

        For Each byData As Byte In lBytes
            Push(byData, False)
        Next

        Return AssemblerConstants.AssemblyError.NoError
    End Function

    Private Sub AddValueBytes(ByVal lBytes As List(Of Byte), ByVal nValue As Integer, ByVal nSize As Integer, ByVal bHighByteFirst As Boolean)
        Dim lValue As New List(Of Byte)
        For n As Integer = 0 To nSize - 1
            lValue.Add(CByte((nValue >> (8 * n)) And &HFF))
        Next
        If bHighByteFirst Then lValue.Reverse()
        lBytes.AddRange(lValue)
    End Sub

    ''' <summary>
    ''' Appends a byte to the current program. Bytes read by incbin (bIncBin) are only counted for
    ''' the assembly dump, the others are listed.
    ''' </summary>
    Private Sub Push(ByVal byData As Byte, ByVal bIncBin As Boolean)
        m_cPrograms(m_nCurrentPrg).AddByte(byData)
        m_nPC += 1

        If bIncBin Then
            m_nLineIncBinBytes += 1
        Else
            m_lLineBytes.Add(byData)
        End If
    End Sub

#End Region

#Region "Labels and variables"

    ''' <summary>
    ''' The address of a label, or -1 when there is none. A label of the current scope comes first,
    ''' then a global one, preferably from the current file; a local "@" label is only looked up in
    ''' the current scope.
    ''' </summary>
    Private Function FindLabel(ByVal szLabel As String) As Integer
        Dim oFound As cLabel = Nothing

        For Each oLabel As cLabel In cLabels
            If String.Equals(szLabel, oLabel.GetLabel, StringComparison.OrdinalIgnoreCase) Then
                If oLabel.Scope = m_szCurrentScope Then
                    oFound = oLabel
                    Exit For
                ElseIf oLabel.Scope = "~!~GLOBAL~!~" And Not szLabel.StartsWith("@") Then
                    If oFound Is Nothing OrElse oLabel.FileScope = m_oCurrentAssemblySource.FileName Then oFound = oLabel
                End If
            End If
        Next

        If oFound Is Nothing Then Return -1
        Return oFound.GetAddress
    End Function

    ''' <summary>
    ''' The value of a variable, "" when there is none. From pass 2 a value that names labels or
    ''' variables comes back worked out as a decimal number. bIsNumeric tells whether it is a number.
    ''' </summary>
    Private Function FindVariable(ByVal szVariable As String, ByRef bIsNumeric As Boolean) As String
        For Each oVar As cAsmVar In cVars
            If String.Equals(szVariable, oVar.GetVarname, StringComparison.OrdinalIgnoreCase) Then
                Dim szValue As String = oVar.Value
                Dim nValue As Integer
                If Not IsNumeric(szValue) AndAlso m_nPass >= 2 AndAlso FindVariableValue(szVariable, nValue) Then szValue = nValue.ToString
                bIsNumeric = IsNumeric(szValue)
                Return szValue
            End If
        Next
        bIsNumeric = False
        Return ""
    End Function

    ''' <summary>
    ''' True when szName is a label or a variable, with its value in nValue. A number is no label or
    ''' variable: the result is False, but nValue gets the number.
    ''' </summary>
    Private Function GetVarLabelValue(ByVal szName As String, ByRef nValue As Integer) As Boolean
        Dim bResolved As Boolean
        Dim nLabel As Integer = FindLabel(Trim(szName))

        If nLabel >= 0 Then
            nValue = nLabel
            Return True
        End If
        If FindVariableValue(Trim(szName), nValue) Then Return True

        If EvaluateOperand(szName, nValue, bResolved) <> 0 Or Not bResolved Then nValue = 0
        Return False
    End Function

    ''' <summary>
    ''' Gives the expression parser the value of a label, a variable or "*" (the current address).
    ''' </summary>
    Private Function LookUpSymbolValue(ByVal szName As String, ByRef dValue As Double) As Boolean
        Dim nValue As Integer

        If szName = "*" Then
            If m_nCurrentPrg = 0 Then Return False
            dValue = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
            Return True
        End If

        nValue = FindLabel(szName)
        If nValue < 0 AndAlso Not FindVariableValue(szName, nValue) Then Return False

        dValue = nValue
        Return True
    End Function

#End Region

#Region "Operands"

    ''' <summary>
    ''' Works out an operand: numbers, labels, variables, "*" and the operators of
    ''' ExpressionParser. With hilo precedence a leading "&lt;" or "&gt;" takes the byte of the
    ''' whole expression. Returns 0, or an ErrNo code. bResolved is False when a name is not known
    ''' yet in pass 1; nValue is then the placeholder $FFFF.
    ''' </summary>
    Private Function EvaluateOperand(ByVal szExpr As String, ByRef nValue As Integer, ByRef bResolved As Boolean) As Integer
        Dim nSelect As Integer = 0

        szExpr = Trim(szExpr)
        bResolved = False
        nValue = &HFFFF

        If m_bHiLoPrecedence And (szExpr.StartsWith("<") Or szExpr.StartsWith(">")) Then
            nSelect = If(szExpr(0) = "<"c, 1, 2)
            szExpr = szExpr.Substring(1)
        End If

        Dim dValue As Double = m_oExpression.ParseExpression(szExpr, m_szCurrentScope)

        Select Case m_oExpression.GetLastParserError
            Case ExpressionParser.PARSER_ERROR.NoError
            Case ExpressionParser.PARSER_ERROR.UnknownSymbol
                If m_nPass = 1 Then Return 0
                Return ErrNo.UnknownLabelOrSymbol
            Case ExpressionParser.PARSER_ERROR.InvalidNumber
                Return ErrNo.InvalidNumber
            Case ExpressionParser.PARSER_ERROR.DivideByZero
                Return ErrNo.BoundaryError
            Case Else
                Return ErrNo.SyntaxError
        End Select

        If dValue < Integer.MinValue Or dValue > Integer.MaxValue Then Return ErrNo.BoundaryError

        nValue = CInt(Math.Floor(dValue))
        If nSelect = 1 Then nValue = nValue And &HFF
        If nSelect = 2 Then nValue = (nValue >> 8) And &HFF
        bResolved = True

        Return 0
    End Function

    ''' <summary>
    ''' An operand worked out to a decimal number in szValue. When a name is not known yet in pass
    ''' 1, bResolved is False and tOp holds the placeholder $FFFFFF. Returns 0 or an error code.
    ''' </summary>
    Private Function ResolveOperand(ByVal szExpr As String, ByRef szValue As String, ByRef nValue As Integer,
                                    ByRef bResolved As Boolean, ByRef tOp As Constants.tOperand24) As Integer
        Dim nError As Integer = EvaluateOperand(szExpr, nValue, bResolved)

        If nError < 0 Then Return nError
        If Not bResolved Then
            tOp.byLOByte = &HFF
            tOp.byHIByte = &HFF
            tOp.byBank = &HFF
        End If

        szValue = nValue.ToString
        Return 0
    End Function

    Private Function IsSimpleTerm(ByVal szOperand As String) As Boolean
        Return szOperand <> "" AndAlso szOperand.IndexOfAny("+-*/&|^()<>".ToCharArray) = -1
    End Function

    ''' <summary>
    ''' The value of an immediate operand (without "#"), with "&lt;" and "&gt;" for the low and high
    ''' byte; a name not known yet in pass 1 gives 0. Returns -31 when it cannot be worked out.
    ''' </summary>
    Private Function GetOperand(ByVal szOperand As String) As Integer
        Dim nValue As Integer
        Dim bResolved As Boolean

        If EvaluateOperand(szOperand.TrimStart("#"c), nValue, bResolved) <> 0 Then Return -31
        If Not bResolved Then Return 0

        Return nValue And &HFFFFFF
    End Function

    ''' <summary>
    ''' Works out a variable's value ("$1000+2", "&lt;screen") as a decimal number in szResult;
    ''' bLowByte and bHighByte tell whether it starts with "&lt;" or "&gt;". Returns 0, or an error
    ''' code when it cannot be worked out yet.
    ''' </summary>
    Private Function CalcOperators(ByVal szValue As String, ByRef szResult As String, ByRef bHighByte As Boolean, ByRef bLowByte As Boolean) As Integer
        Dim nValue As Integer
        Dim bResolved As Boolean

        szValue = Trim(szValue)
        bLowByte = szValue.StartsWith("<")
        bHighByte = szValue.StartsWith(">")

        Dim nError As Integer = EvaluateOperand(szValue, nValue, bResolved)
        If nError <> 0 Then Return nError
        If Not bResolved Then Return ErrNo.UnknownLabelOrSymbol

        szResult = nValue.ToString
        Return 0
    End Function

    ''' <summary>
    ''' The value of an operand term as text, or "~~INVALID__VAR~~". bIsWord is set for a value
    ''' above $FF, bIsByte otherwise; szLabel gets the name when the term is a label.
    ''' </summary>
    Private Function GetOperandValue(ByVal szOperand As String, ByRef bIsWord As Boolean, ByRef bIsByte As Boolean, ByRef szLabel As String) As String
        Dim nValue As Integer
        Dim bResolved As Boolean

        If EvaluateOperand(szOperand, nValue, bResolved) <> 0 Or Not bResolved Then Return "~~INVALID__VAR~~"

        bIsWord = nValue > &HFF
        bIsByte = Not bIsWord
        If FindLabel(Trim(szOperand)) >= 0 Then szLabel = Trim(szOperand)

        Return nValue.ToString
    End Function

    ''' <summary>
    ''' The 8-bit branch offset from an instruction at nSource to nDestination, as the operand byte
    ''' (two's complement), or 4096 when it is out of reach (-128 to +127 from the next
    ''' instruction).
    ''' </summary>
    Private Function CalcOffset(ByVal nSource As Integer, ByVal nDestination As Integer) As Integer
        Dim nOffset As Integer = nDestination - nSource - 2

        If nOffset < -128 Or nOffset > 127 Then Return 4096

        Return nOffset And &HFF
    End Function

#End Region

#Region "Dumps"

    ''' <summary>
    ''' Adds the line just assembled to the assembly dump: its 24-bit address and first bytes in the
    ''' first 26 columns, then the source; more bytes follow on lines of their own.
    ''' </summary>
    Private Sub DumpLine(ByVal szLine As String)
        Dim lCode As New List(Of String)
        Dim nBytes As Integer = m_lLineBytes.Count + m_nLineIncBinBytes

        If nBytes > 0 Then
            Dim nAddress As Integer = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize - nBytes
            If m_nLineIncBinBytes > 0 Then lCode.Add(nAddress.ToString("X6") & "   (" & m_nLineIncBinBytes.ToString & " bytes)")
            For nIndex As Integer = 0 To m_lLineBytes.Count - 1 Step 4
                lCode.Add((nAddress + nIndex).ToString("X6") & "   " & String.Join(" ", m_lLineBytes.Skip(nIndex).Take(4).Select(Function(by) by.ToString("X2"))))
            Next
        Else
            lCode.Add("")
        End If

        szBinDump.AppendLine(lCode(0).PadRight(26) & szLine.Replace(vbTab, " "))
        For Each szCode As String In lCode.Skip(1)
            szBinDump.AppendLine(szCode)
        Next
    End Sub

#End Region

End Class
