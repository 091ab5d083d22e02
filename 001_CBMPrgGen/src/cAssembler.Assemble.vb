Option Compare Text

Imports System.IO
Imports System.Text
Imports CBMPrgGen.Constants

Partial Public Class cAssembler

    ''' <summary>
    ''' How null and ptext mark the length of their text.
    ''' </summary>
    Private Enum TextPushOption
        AppendZero
        PrependSize
    End Enum

    ' Bytes the line being assembled emitted, for the assembly dump. Bytes read by incbin are only
    ' counted.
    Private m_lLineBytes As New List(Of Byte)
    Private m_nLineIncBinBytes As Integer

    ' Error line count and macro line total of each including file while an included file is read.
    Private m_stIncludeLines As New Stack(Of Integer())

#Region "Assembly"

    ''' <summary>
    ''' Assembles a source file in three passes. Pass 1 collects the labels, variables and macros,
    ''' with placeholders for what is not known yet; pass 2 works out every address, which may still
    ''' move while zero page operands shrink; pass 3 emits the final bytes and reports what is still
    ''' wrong, such as undefined labels and branches out of range. Errors go to the logger with
    ''' their file and line. Returns 0 on success, the number of errors of the pass that stopped the
    ''' assembly, or -1 when the build was cancelled.
    ''' </summary>
    Public Function Assemble(ByVal szSourceFile As String, ByVal bBuildingProject As Boolean) As Integer
        Dim szSource() As String = File.ReadAllLines(szSourceFile)
        Dim nErrors As Integer
        ' The listing of pass 3 is only built when the dump will show it: the full dump always, the
        ' disassembly when Options > Assembler shows it after building.
        Dim bDumpListing As Boolean = My.Settings.cfgAssyDumpLevel > 1 Or (My.Settings.cfgAssyDumpLevel = 1 And My.Settings.cfgShowDisAss)

        m_lMacroLines = New List(Of String)
        cLabels.Clear()
        cVars.Clear()
        m_cMacros.Clear()
        m_cPrograms.Clear()
        m_oExpression.ClearConstants()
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
                If m_nPass <> 2 Then frmMain.m_Logger.LogError(AssemblerFunction.GetErrorText(nError) & ": " & Trim(szLine.Replace(vbTab, " ")), m_oCurrentAssemblySource.FileName, GetErrorLine())
            End If

            If bDumpListing And m_nPass = 3 And Not szLine.StartsWith("##") Then DumpLine(szLine)

            If Not m_bMacroExpanded Then m_oCurrentAssemblySource.CurrentLine += 1
        Loop

        Return nErrors
    End Function

    ''' <summary>
    ''' Labels, variables, start addresses and directives are handled here; an indented line goes to
    ''' DecodeInstruction. Blank and comment lines give NotAnInstruction, which is no error.
    ''' </summary>
    Private Function ParseLine(ByVal bBuildingProject As Boolean, ByVal szLine As String) As Integer
        Try
            Dim szTempLine As String = StripTabChars(szLine)
            Dim bSourceLine As Boolean = True
            Dim nRet As Integer

            If Trim(szTempLine) = "" Or LTrim(szTempLine).StartsWith(";") Then
                Return AssemblyError.NotAnInstruction
            End If

            ' While ifdef has switched parsing off, only the conditional directives are looked at.
            If m_bParseLine = False Then
                Return ParseDirectives(Trim(szTempLine), bSourceLine)
            End If

            ' The pre-processor's marker "##{lines:macros:...:prg}file" names the file the following
            ' lines come from.
            If szTempLine.StartsWith("##") Then
                Dim nPos As Integer = szTempLine.IndexOf("}")
                Dim szTotals() As String = szTempLine.Substring(2, Math.Max(nPos - 2, 0)).Replace("{", "").Split(":"c)
                m_oCurrentAssemblySource.FileName = szTempLine.Substring(If(nPos >= 0, nPos + 1, 2))
                m_nTotalMacroLines = CInt(Val(szTotals(0))) + 1
                m_nMacrosExpanded = If(szTotals.Count > 1, CInt(Val(szTotals(1))), 0)
                If szTotals.Count > 3 Then m_szPrgName = szTotals(3)
                m_nIfDefSkip = 0
                Return AssemblyError.NoError
            End If

            ' "*=$0801" (or "@=", blanks allowed) starts a program at that address.
            Dim szCompact As String = Trim(szTempLine).Replace(" ", "")
            If szCompact.StartsWith("*=") Or szCompact.StartsWith("@=") Then
                ' A project built in exact order takes only its first start address; the files
                ' then follow one another.
                If bBuildingProject AndAlso m_bGotStartAddress AndAlso frmMain.m_project.DetermineBuildOrder = cProject.Defines.BuildOrder.ExactOrder Then
                    Return AssemblyError.NoError
                End If
                Dim nAddress As Integer = GetStartAddress(szCompact)
                If nAddress < 0 Then Return AssemblyError.InvalidStartAddress
                m_nPC = nAddress
                m_nInstAddress = nAddress
                ' The programs are made in pass 1 and met in the same order in the later passes.
                If m_nPass = 1 Then m_cPrograms.Add(New cPrg(nAddress))
                m_nCurrentPrg += 1
                m_cPrograms(m_nCurrentPrg).m_nStartAddress = nAddress
                m_cPrograms(m_nCurrentPrg).Clear()
                Return AssemblyError.NoError
            End If

            nRet = ParseDirectives(Trim(szTempLine), bSourceLine)
            If nRet <> AssemblyError.NoError Or bSourceLine = False Then Return nRet

            ' A line starting in the first column sets a variable or a label.
            If szTempLine(0) <> " "c Then
                nRet = IsVariable(szTempLine)
                If nRet <> AssemblyError.NotAVariable Then Return nRet
                Return IsLabel(szTempLine)
            End If

            If m_nCurrentPrg = 0 Then Return AssemblyError.StartAddressError
            If m_bIgnoringLines Then m_nIgnoredLines += 1

            Return DecodeInstruction(szTempLine)
        Catch ex As Exception
            ' Any exception, whatever its cause, is reported as OutOfMemory.
            Return AssemblyError.OutOfMemory
        End Try
    End Function

    ''' <summary>
    ''' Handles the directive the line starts with and clears bContinueLine; a line that is no
    ''' directive leaves it set. The conditionals nest: ifdef/ifndef inside a skipped part only
    ''' count, and their else and endif are passed over.
    ''' </summary>
    Private Function ParseDirectives(ByVal szDirective As String, ByRef bContinueLine As Boolean) As Integer
        Dim szWords() As String = ReplaceMultipleWhiteSpaces(StripComments(szDirective)).Trim.Split(" "c)
        Dim szWord As String = szWords(0).ToLower

        Select Case szWord
            Case "ifdef", "ifndef"
                bContinueLine = False
                If m_bParseLine = False Then
                    m_nIfDefSkip += 1
                ElseIf szWords.Count < 2 Then
                    Return ErrNo.SyntaxError
                Else
                    Dim bDefined As Boolean = FindLabel(szWords(1)) >= 0 Or FindVariable(szWords(1), False) <> "VARNOTFOUND"
                    m_bParseLine = bDefined Xor (szWord = "ifndef")
                End If
                Return AssemblyError.NoError
            Case "else"
                bContinueLine = False
                If m_nIfDefSkip = 0 Then m_bParseLine = Not m_bParseLine
                Return AssemblyError.NoError
            Case "endif"
                bContinueLine = False
                If m_nIfDefSkip > 0 Then
                    m_nIfDefSkip -= 1
                Else
                    m_bParseLine = True
                End If
                Return AssemblyError.NoError
        End Select

        If m_bParseLine = False Then
            bContinueLine = False
            Return AssemblyError.NoError
        End If

        ' "debug = 1" sets a variable of that name.
        If szWords.Count > 1 AndAlso szWords(1).StartsWith("=") Then Return AssemblyError.NoError

        bContinueLine = False
        Select Case szWord
            Case "incasm" : Return ParseIncAsm(szDirective)
            Case "incbin" : Return ParseIncBin(szDirective)
            Case "charmap" : Return ParseCharMap(szDirective)
            Case "padbyte" : Return ParsePadByte(szDirective)
            Case "zpopt" : Return ParseZPOpt(szDirective)
            Case "export" : Return ParseExport(szDirective)
            Case "watch" : Return ParseWatch(szDirective)
            Case "warning" : Return ParseNoWarn(szDirective)
            Case "debugstartaddress" : Return ParseDebugAddress(szDirective)
            Case "operator" : Return ParseOperator(szDirective)
            Case "saveblock" : Return ParseSaveBlock(szDirective)
            Case "emulator" : Return ParseEmulator(szDirective)
            Case "debug"
                ParseDebug(szDirective)
                Return AssemblyError.NoError
            Case "noloadaddr"
                ' The program is written without its load address.
                m_bIncludeStartAddress = False
                Return AssemblyError.NoError
            Case "generateto"
                ' The file the program is written to, taken up when it is saved.
                frmMain.m_szGenerateTo = Trim(StripComments(szDirective).Remove(0, 10)).Replace("""", "")
                Return AssemblyError.NoError
            Case "supercpu", "todo", "#region", "#endregion"
                Return AssemblyError.NoError
        End Select

        If szWord.StartsWith("ignoreblockstart##") Then
            m_bIgnoringLines = True
            Return AssemblyError.NoError
        ElseIf szWord.StartsWith("ignoreblockend##") Then
            m_bIgnoringLines = False
            m_nIgnoredLines += 1
            Return AssemblyError.NoError
        End If

        bContinueLine = True
        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' "name = value" sets a variable. A name that is already a label gives InvalidVarLabel; an
    ''' empty name gives -54.
    ''' </summary>
    Private Function IsVariable(ByVal szLine As String) As Integer
        Dim szTempLine As String = Trim(StripComments(StripTabChars(szLine)))
        Dim nPos As Integer = szTempLine.IndexOf("=")

        If nPos = -1 Then Return AssemblyError.NotAVariable

        ' An "=" in quoted text or after an instruction is no assignment.
        Dim szVar As String = Trim(szTempLine.Substring(0, nPos))
        If szVar.Contains(" ") Or szVar.Contains("'") Or szVar.Contains("""") Then Return AssemblyError.NotAVariable
        If szVar = "" Then Return -54
        If FindLabel(szVar) >= 0 Then Return AssemblyError.InvalidVarLabel

        Dim nError As Integer = AddVar(szVar, Trim(szTempLine.Substring(nPos + 1)))
        ' In pass 1 a value may name a label further on; from pass 2 it must be known.
        If m_nPass > 1 And nError < 0 Then Return nError

        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' A label alone, or a label followed by an instruction or directive; the label takes the
    ''' address of the next byte. An instruction or data directive written in the first column is
    ''' assembled as if indented.
    ''' </summary>
    Private Function IsLabel(ByVal szLine As String) As Integer
        Dim szTempLine As String = Trim(StripComments(StripTabChars(szLine)))
        Dim nPos As Integer = szTempLine.IndexOf(" ")
        Dim szLabel As String = If(nPos = -1, szTempLine, szTempLine.Substring(0, nPos))

        If m_nCurrentPrg = 0 Then Return AssemblyError.StartAddressError

        If FindInstruction(szLabel) Or IsDataDirective(szLabel) Then
            Return DecodeInstruction(szTempLine)
        End If

        ' A global label opens the scope of the local "@" labels after it.
        If Not szLabel.StartsWith("@") And Not szLabel.StartsWith("~~~") Then m_szCurrentScope = szLabel

        Dim nRet As Integer = AddLabel(szLabel, m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize)
        If nRet <> AssemblyError.NoError Or nPos = -1 Then Return nRet

        Return DecodeInstruction(Trim(szTempLine.Substring(nPos)))
    End Function

    Private Function IsDataDirective(ByVal szWord As String) As Boolean
        Select Case szWord.ToLower
            Case "byte", "bytes", "word", "words", "text", "null", "ptext", "fltp", "bits", "dcb", "dcw", "func", "funcw"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Operator calc | hilo | lohi: with hilo (or lohi) "&lt;" and "&gt;" take the byte of the
    ''' whole expression after them, with calc only of the term after them.
    ''' </summary>
    Private Function ParseOperator(ByVal szTempLine As String) As Integer
        szTempLine = Trim(Replace(StripComments(szTempLine), "operator", "", 1, -1, CompareMethod.Text)).ToLower
        Select Case szTempLine
            Case "hilo", "lohi" : m_bHiLoPrecedence = True
            Case "calc" : m_bHiLoPrecedence = False
            Case Else : Return -55
        End Select
        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' saveblock start,end: only this part of memory ($hex or decimal) is written to the program.
    ''' </summary>
    Private Function ParseSaveBlock(ByVal szTempLine As String) As Integer
        Dim szValues() As String = Trim(Replace(StripComments(szTempLine), "saveblock", "", 1, -1, CompareMethod.Text)).Split(","c)

        If szValues.Count <> 2 OrElse Trim(szValues(0)) = "" OrElse Trim(szValues(1)) = "" Then Return -69

        m_nOverrideStartAddress = GetValueWithBase(Trim(szValues(0)))
        m_nOverrideEndAddress = GetValueWithBase(Trim(szValues(1)))

        If m_nOverrideStartAddress < 0 Or m_nOverrideEndAddress > 65536 Or m_nOverrideEndAddress <= m_nOverrideStartAddress Then
            m_nOverrideStartAddress = 0
            m_nOverrideEndAddress = 0
            Return -69
        End If

        Return AssemblyError.NoError
    End Function

#End Region

#Region "Macros and included files"

    ''' <summary>
    ''' While a macro expansion is pending each call returns its next line and ignores szLine.
    ''' A line calling a macro starts the expansion and comes back empty.
    ''' </summary>
    Private Function ExpandMacro(ByVal szLine As String, ByRef nErrCode As Integer) As String
        Dim szRet As String = szLine
        Dim cM As New cMacro
        Dim szLabel As String = ""

        nErrCode = 0

        If szLine = "" Then Return szLine

        If m_bMacroExpanded Then
            If m_nMacroLineIndex = 0 And m_nPass = 1 Then m_bInMacroExpansion = True

            szRet = m_lMacroLines(m_nMacroLineIndex)
            m_nMacroLineIndex += 1
            If m_nMacroLineIndex > m_lMacroLines.Count - 1 Then
                m_bMacroExpanded = False
                m_nMacroLineIndex = 0
            End If
        Else
            Dim chunks() As String
            m_bInMacroExpansion = False

            szLine = StripTabChars(szLine)
            If Not szLine.StartsWith(" ") Then
                ' There is a label in front of the macro name
                chunks = szLine.Trim.Split(" "c)
                szLabel = Trim(chunks(0))
                szLine = Trim(szLine.Substring(szLabel.Length))
            End If

            chunks = szLine.Trim.Split(" "c)

            If MacroExists(chunks(0).ToLower, cM) Then
                ' The parameters follow the name, separated by commas; blanks between them are
                ' dropped.
                Dim szParameters As String = String.Join("", chunks.Skip(1).Select(Function(s) Trim(s)))

                m_lMacroLines.Clear()
                nErrCode = cM.GetExpandedCode(szParameters, m_lMacroLines, nErrCode, szLabel, m_nPass)
                If szLabel <> "" And m_lMacroLines.Count > 1 Then
                    m_lMacroLines(1) = szLabel.PadRight(My.Settings.cfgAutoLabelColumnWidth) + m_lMacroLines(1)
                End If
                m_szMacroFile = cM.FileDefinedIn
                m_nMacronameLineNo = cM.NameLineNumber
                szRet = ""
                m_bMacroExpanded = m_lMacroLines.Count > 0
                m_nExpandedMacroLines += m_lMacroLines.Count
            End If
        End If

        Return szRet
    End Function

    ''' <summary>
    ''' Goes back to the file that included the current one, on the line after its incasm. Returns
    ''' False when the current file is the main one.
    ''' </summary>
    Private Function RestoreAssemblyStack() As Boolean
        If m_lAssemblyStack.Count = 0 Then Return False

        Dim oParent As cAssemblyFile = m_lAssemblyStack.Pop

        m_nBreakpointOffset = m_oCurrentAssemblySource.Size
        m_oCurrentAssemblySource = oParent
        m_oCurrentAssemblySource.CurrentLine = oParent.LastLineNumber + 1
        m_szCurrentScope = oParent.Scope
        m_nErrLineNo = oParent.LastLineNumber
        m_nCurrentFileLevel -= 1

        Return True
    End Function

    ''' <summary>
    ''' The line of the current file being assembled, counted from 1; a macro's lines count as the
    ''' line that called it.
    ''' </summary>
    Private Function GetErrorLine() As Integer
        If frmMain.m_project.BuildingProject Or Not frmMain.m_bAssemblingFragment Then
            Return m_nErrLineNo - m_nExpandedMacroLines - 1
        Else
            ' (-1 as coming from parent, -1 as starting at line 0)
            Return (m_nErrLineNo - m_nExpandedMacroLines - 2) + frmMain.m_nFragmentStartLine
        End If
    End Function

#End Region

#Region "Labels and variables"

    ''' <summary>
    ''' The address of a label, or -1 when there is none. A label of the current scope comes first,
    ''' then a global one, preferably from the current file; a local "@" label is only looked up in
    ''' the current scope. nReloc gets the label's relocation value.
    ''' </summary>
    Private Function FindLabel(ByVal szLabel As String, Optional ByRef nReloc As Integer = 0) As Integer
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

        nReloc = oFound.RelocScope
        Return oFound.GetAddress
    End Function

    ''' <summary>
    ''' The value of a variable as it is stored (a decimal number once it could be worked out), or
    ''' "VARNOTFOUND". bIsNumeric tells whether the value is a number.
    ''' </summary>
    Private Function FindVariable(ByVal szVariable As String, ByRef bIsNumeric As Boolean) As String
        For Each oVar As cAsmVar In cVars
            If StringsEqual(szVariable, oVar.GetVarname) Then
                bIsNumeric = IsNumeric(oVar.Value)
                Return oVar.Value
            End If
        Next
        bIsNumeric = False
        Return "VARNOTFOUND"
    End Function

    ''' <summary>
    ''' True when the variable exists; nValue is its value, or 0 while it cannot be worked out.
    ''' </summary>
    Private Function FindVariableValue(ByVal szVariable As String, ByRef nValue As Integer) As Boolean
        Dim bIsNumeric As Boolean
        Dim bResolved As Boolean
        Dim szValue As String = FindVariable(szVariable, bIsNumeric)

        nValue = 0
        If szValue = "VARNOTFOUND" Then Return False

        If EvaluateOperand(szValue, nValue, bResolved) <> 0 Or Not bResolved Then nValue = 0
        Return True
    End Function

    ''' <summary>
    ''' True when szName is a label or a variable, with its value in nValue. A number is no label or
    ''' variable: the result is False, but nValue gets the number.
    ''' </summary>
    Private Function GetVarLabelValue(ByVal szName As String, ByRef nValue As Integer) As Boolean
        Dim nLabel As Integer = FindLabel(Trim(szName))

        If nLabel >= 0 Then
            nValue = nLabel
            Return True
        End If
        If FindVariableValue(Trim(szName), nValue) Then Return True

        nValue = GetValueWithBase(Trim(szName))
        Return False
    End Function

    ''' <summary>
    ''' A number written as $hex, %binary, @octal or decimal, like AssemblerFunction.StringToNum;
    ''' text that is no number gives 0.
    ''' </summary>
    Private Function GetValueWithBase(ByVal szValue As String) As Integer
        Try
            Return ValueWithBase(szValue)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Sets a variable. Its value is worked out at once when it can be ("$D020", "base+2"), so the
    ''' operands read a decimal number; otherwise it is kept as written and worked out again when
    ''' the line is met in the next pass. A leading "#" marks a variable that stands for an
    ''' immediate operand. Returns the error of a value that cannot be worked out, or 0.
    ''' </summary>
    Private Function AddVar(ByVal szVariable As String, ByVal szValue As String) As Integer
        Dim bImmediate As Boolean = szValue.StartsWith("#")
        Dim nValue As Integer
        Dim bResolved As Boolean
        Dim nError As Integer

        szVariable = Trim(szVariable)
        If bImmediate Then szValue = Trim(szValue.Remove(0, 1))

        nError = EvaluateOperand(szValue, nValue, bResolved)
        If nError = 0 And bResolved Then
            szValue = nValue.ToString
            m_oExpression.AddConstant(szVariable, szValue, "")
        End If

        For Each oVar As cAsmVar In cVars
            If StringsEqual(szVariable, oVar.GetVarname) Then
                oVar.Value = szValue
                oVar.Immediate = bImmediate
                Return nError
            End If
        Next
        cVars.Add(New cAsmVar(szVariable, szValue, False, bImmediate))

        Return nError
    End Function

    ''' <summary>
    ''' Names are compared without regard to case or surrounding blanks.
    ''' </summary>
    Private Function StringsEqual(ByVal szFirst As String, ByVal szSecond As String) As Boolean
        Return String.Equals(Trim(szFirst), Trim(szSecond), StringComparison.OrdinalIgnoreCase)
    End Function

#End Region

#Region "Operands"

    ''' <summary>
    ''' Works out an operand: numbers, labels, variables, "*" (the current address) and the
    ''' operators of ExpressionParser. With hilo precedence a leading "&lt;" or "&gt;" takes the
    ''' byte of the whole expression. Returns 0, or an ErrNo code. bResolved is False when a name
    ''' is not known yet in pass 1; nValue is then the placeholder $FFFF.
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

        If m_nCurrentPrg > 0 Then
            m_oExpression.AddConstant("*", (m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize).ToString, "")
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
    ''' The value of one operand term as text: a number, a label's address (bLabelIsAddress, with
    ''' its name in szLabel and bLabelIsReloc when it can be relocated) or a variable's value. An
    ''' unknown name gives "~~INVALID__VAR~~", or with bPass1Placeholder "65535" in pass 1.
    ''' </summary>
    Private Function GetOperandValue(ByVal szOperand As String, ByRef bLabelIsAddress As Boolean, ByRef bLabelIsReloc As Boolean,
                                     ByRef szLabel As String, Optional ByVal bPass1Placeholder As Boolean = False) As String
        Dim nReloc As Integer
        Dim bIsNumeric As Boolean

        szOperand = Trim(szOperand)
        bLabelIsAddress = False
        bLabelIsReloc = False

        If szOperand = "" Then Return "~~INVALID__VAR~~"
        If IsNumeric(szOperand) Or "$%".Contains(szOperand(0)) Then Return GetValueWithBase(szOperand).ToString

        Dim nLabel As Integer = FindLabel(szOperand, nReloc)
        If nLabel >= 0 Then
            bLabelIsAddress = True
            bLabelIsReloc = nReloc <> 0
            szLabel = szOperand
            Return nLabel.ToString
        End If

        Dim szValue As String = FindVariable(szOperand, bIsNumeric)
        If szValue <> "VARNOTFOUND" Then Return szValue

        If bPass1Placeholder And m_nPass = 1 Then Return "65535"
        Return "~~INVALID__VAR~~"
    End Function

    ''' <summary>
    ''' The branch offset from an instruction at nSource to nDestination, as the operand byte
    ''' (two's complement), or 4096 when it is out of reach (-128 to +127 from the next
    ''' instruction). nReloc moves the source address.
    ''' </summary>
    Private Function CalcOffset(ByVal nSource As Integer, ByVal nDestination As Integer, Optional ByVal nReloc As Integer = 0) As Integer
        Dim nOffset As Integer = nDestination - (nSource + nReloc) - 2

        If nOffset < -128 Or nOffset > 127 Then Return 4096

        Return nOffset And &HFF
    End Function

    ''' <summary>
    ''' A $hex or decimal number or a name, which the Valid... functions read themselves; binary
    ''' (%) and octal (@) numbers and expressions are worked out first.
    ''' </summary>
    Private Function IsSimpleTerm(ByVal szOperand As String) As Boolean
        Return szOperand <> "" AndAlso szOperand.IndexOfAny("+-*/&|^()<>".ToCharArray) = -1 AndAlso
               Not szOperand.StartsWith("%") AndAlso Not (szOperand.StartsWith("@") AndAlso IsNumeric(szOperand.Substring(1)))
    End Function

    ''' <summary>
    ''' A single number or name goes to the Valid... functions as it is; an expression is worked
    ''' out to a decimal number first. Returns 0 with szValue, 1 when a name is not known yet in
    ''' pass 1 (tOp then holds the placeholder $FFFF), or an error code.
    ''' </summary>
    Private Function ResolveOperand(ByVal szExpr As String, ByRef szValue As String, ByRef tOp As Constants.tOperand) As Integer
        Dim nValue As Integer
        Dim bResolved As Boolean

        szValue = szExpr
        If IsSimpleTerm(szExpr) Then
            ' A name not known yet in pass 1 (a label further on) gets the placeholder.
            If m_nPass = 1 AndAlso Not IsNumeric(szExpr) AndAlso Not szExpr.StartsWith("$") AndAlso
               FindLabel(szExpr) < 0 AndAlso FindVariable(szExpr, False) = "VARNOTFOUND" Then
                tOp.byLOByte = &HFF
                tOp.byHIByte = &HFF
                Return 1
            End If
            Return 0
        End If

        Dim nError As Integer = EvaluateOperand(szExpr, nValue, bResolved)
        If nError < 0 Then Return nError
        If Not bResolved Then
            tOp.byLOByte = &HFF
            tOp.byHIByte = &HFF
            Return 1
        End If

        szValue = nValue.ToString
        Return 0
    End Function

    ''' <summary>
    ''' A zero page address is taken when the instruction has that form and the operand is known to
    ''' be below $100. With zero page optimisation off, a hex address written with more than two
    ''' digits ("$00FB") stays absolute.
    ''' </summary>
    Private Function UseZeroPage(ByVal szInstruction As String, ByVal eZeroPageMode As ADDR_MODES, ByVal szExpr As String) As Boolean
        Dim tFind As Constants.tInstFind
        Dim nValue As Integer
        Dim bResolved As Boolean

        If FindInstruction(szInstruction, eZeroPageMode, tFind) <> 0 Then Return False
        If Not m_bOptimiseZP And szExpr.StartsWith("$") And szExpr.Length > 3 Then Return False
        If EvaluateOperand(szExpr, nValue, bResolved) <> 0 Or Not bResolved Then Return False

        Return nValue >= 0 And nValue <= 255
    End Function

    ''' <summary>
    ''' Flags whether the first and second term of an operand ("table+offset") are labels that can
    ''' be relocated.
    ''' </summary>
    Private Sub SetRelocationFlags(ByVal szOperand As String)
        Dim szTerms() As String = szOperand.Split("+-*/&|^,)".ToCharArray)

        m_bCanRelocateFirstOp = IsRelocatableLabel(szTerms(0))
        m_bCanRelocateSecondOp = szTerms.Count > 1 AndAlso IsRelocatableLabel(szTerms(1))
    End Sub

    Private Function IsRelocatableLabel(ByVal szTerm As String) As Boolean
        Dim nReloc As Integer
        If szTerm = "" OrElse IsNumeric(szTerm) OrElse "$%".Contains(szTerm(0)) Then Return False
        Return FindLabel(szTerm, nReloc) >= 0 AndAlso nReloc <> 0
    End Function

    ''' <summary>
    ''' Finds the addressing mode from the operand's form and encodes the operand into tOp. Returns
    ''' the ADDR_MODES value, or a negative error code from the Valid... functions. A zero page
    ''' form is chosen where UseZeroPage allows; DecodeInstruction has already turned "(ptr),Y" into
    ''' "(ptr,Y)".
    ''' </summary>
    Private Function GetAddressModeAndOperandStatus(ByVal szInstruction As String, ByVal szArgument As String, ByRef tOp As Constants.tOperand,
                                                    ByRef bCanOptFirstOp As Boolean, ByRef bCanOptSecondOp As Boolean,
                                                    ByVal nOrgLabelAddress As Integer) As Integer
        Dim tFind As Constants.tInstFind
        Dim szArg As String = Trim(szArgument)
        Dim szValue As String = ""
        Dim eMode As ADDR_MODES
        Dim nResult As Integer

        ' Blanks are dropped, except in a quoted character such as #" ".
        If szArg.IndexOf("'") = -1 And szArg.IndexOf("""") = -1 Then szArg = szArg.Replace(" ", "")
        Dim szUpper As String = szArg.ToUpper

        ' No operand: implied, or the accumulator of the shifts and rotates
        If szArg = "" Or szUpper = "A" Then
            If szArg = "" AndAlso FindInstruction(szInstruction, ADDR_MODES.IMPLIED, tFind) = 0 Then Return ADDR_MODES.IMPLIED
            Return ADDR_MODES.ACCUMULATOR
        End If

        SetRelocationFlags(szArg.TrimStart("#"c, "("c, "<"c, ">"c))
        bCanOptFirstOp = m_bCanRelocateFirstOp
        bCanOptSecondOp = m_bCanRelocateSecondOp

        If szArg.StartsWith("#") Then
            eMode = ADDR_MODES.IMMEDIATE
            If szArg.IndexOf("'") = 1 Or szArg.IndexOf("""") = 1 Then
                ' #'A' gives the character's screen code, #"A" its PETSCII code.
                nResult = ValidImmediateTextOperand(szArg, szArg(1) = "'"c, tOp)
            ElseIf (szArg.StartsWith("#<") Or szArg.StartsWith("#>")) AndAlso IsSimpleTerm(szArg.Substring(2)) Then
                nResult = If(szArg(1) = "<"c, ValidImmediateLOOperand(szArg, tOp), ValidImmediateHIOperand(szArg, tOp))
            Else
                nResult = ResolveOperand(szArg.Substring(1), szValue, tOp)
                If nResult = 0 Then nResult = ValidOperand(szValue, 1, tOp)
            End If

        ElseIf szArg.StartsWith("(") And (szUpper.EndsWith(",X)") Or szUpper.EndsWith(",Y)") Or szUpper.EndsWith("),Y")) Then
            eMode = If(szUpper.EndsWith(",X)"), ADDR_MODES.INDIRECTX, ADDR_MODES.INDIRECTY)
            nResult = ResolveOperand(szArg.Substring(1, szArg.Length - 4).TrimEnd(")"c), szValue, tOp)
            If nResult = 0 Then nResult = ValidIndirectXorYOperand("(" & szValue & szArg.Substring(szArg.Length - 3), 1, tOp)

        ElseIf szArg.StartsWith("(") And szArg.EndsWith(")") Then
            eMode = ADDR_MODES.INDIRECT
            nResult = ResolveOperand(szArg.Substring(1, szArg.Length - 2), szValue, tOp)
            If nResult = 0 Then nResult = ValidOperand(szValue, 2, tOp)

        ElseIf szUpper.EndsWith(",X") Or szUpper.EndsWith(",Y") Then
            Dim szExpr As String = szArg.Substring(0, szArg.Length - 2)
            Dim bX As Boolean = szUpper.EndsWith(",X")
            Dim bZeroPage As Boolean = UseZeroPage(szInstruction, If(bX, ADDR_MODES.ZEROPAGEX, ADDR_MODES.ZEROPAGEY), szExpr)
            If bZeroPage Then
                eMode = If(bX, ADDR_MODES.ZEROPAGEX, ADDR_MODES.ZEROPAGEY)
            Else
                eMode = If(bX, ADDR_MODES.ABSOLUTEX, ADDR_MODES.ABSOLUTEY)
            End If
            nResult = ResolveOperand(szExpr, szValue, tOp)
            If nResult = 0 Then nResult = ValidAbsoluteXorYOperand(szValue & szArg.Substring(szArg.Length - 2), If(bZeroPage, 1, 2), tOp)

        ElseIf FindInstruction(szInstruction, ADDR_MODES.RELATIVE, tFind) = 0 Then
            eMode = ADDR_MODES.RELATIVE
            nResult = ResolveOperand(szArg, szValue, tOp)
            If nResult = 0 Then nResult = ValidRelativeOperand(szValue, 1, tOp, nOrgLabelAddress)

        Else
            Dim bZeroPage As Boolean = UseZeroPage(szInstruction, ADDR_MODES.ZEROPAGE, szArg)
            eMode = If(bZeroPage, ADDR_MODES.ZEROPAGE, ADDR_MODES.ABSOLUTE)
            nResult = ResolveOperand(szArg, szValue, tOp)
            If nResult = 0 Then nResult = ValidOperand(szValue, If(bZeroPage, 1, 2), tOp)
        End If

        If nResult < 0 Then Return nResult
        Return eMode
    End Function

#End Region

#Region "Data"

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

    ''' <summary>
    ''' Appends the bytes a data directive worked out, as Push does each.
    ''' </summary>
    Private Sub PushBytes(ByVal lBytes As List(Of Byte))
        For Each byData As Byte In lBytes
            Push(byData, False)
        Next
    End Sub

    ''' <summary>
    ''' The bytes of a quoted string: byte gives PETSCII, text screen codes, DCB the plain ASCII
    ''' codes. {name} and {name*n} insert control codes. Returns 0, or an error code.
    ''' </summary>
    Private Function GetStringBytes(ByVal szString As String, ByVal bText As Boolean, ByVal bDCB As Boolean, ByRef lBytes As List(Of Byte)) As Integer
        Dim szText As String = szString.Substring(1)

        If szText.EndsWith(szString(0)) Then szText = szText.Substring(0, szText.Length - 1)

        Do While szText <> ""
            If szText.StartsWith("{") Then
                Dim lCodes As New List(Of Byte)
                szText = GetControlCodes(szText, lCodes)
                If szText = "ERROR" Then Return ErrNo.SyntaxError
                lBytes.AddRange(lCodes)
            Else
                Dim szChar As String = szText.Substring(0, 1)
                szText = szText.Substring(1)
                If bDCB Then
                    lBytes.Add(CByte(AscW(szChar) And &HFF))
                ElseIf bText Then
                    lBytes.Add(oCharTrans.ASCIItoCBM(szChar))
                Else
                    lBytes.Add(oCharTrans.ASCII(szChar))
                End If
            End If
        Loop

        Return 0
    End Function

    ''' <summary>
    ''' A byte value from -128 to 255 (negative ones in two's complement); a name not known yet in
    ''' pass 1 gives 0.
    ''' </summary>
    Private Function GetByteValue(ByVal szItem As String, ByRef byValue As Byte) As Integer
        Dim nValue As Integer
        Dim bResolved As Boolean
        Dim nError As Integer = EvaluateOperand(szItem, nValue, bResolved)

        If nError < 0 Then Return nError
        If Not bResolved Then nValue = 0
        If nValue < -128 Or nValue > 255 Then Return ErrNo.BoundaryError

        byValue = CByte(nValue And &HFF)
        Return 0
    End Function

    ''' <summary>
    ''' The bytes of a byte, text, DCB, null or ptext list, added to lBytes: values separated by
    ''' commas, each one byte, and quoted strings (see GetStringBytes). For example
    ''' byte 1,"AB",&lt;table. Returns 0, or the first error code.
    ''' </summary>
    Private Function GetSequenceBytes(ByVal szSeq As String, ByVal bText As Boolean, ByVal bDCB As Boolean, ByVal lBytes As List(Of Byte)) As Integer
        Dim byValue As Byte
        Dim nError As Integer

        For Each szItem As String In MiscFunctions.GetIncParams(StripComments(szSeq))
            If szItem.StartsWith("""") Or szItem.StartsWith("'") Then
                nError = GetStringBytes(szItem, bText, bDCB, lBytes)
            Else
                nError = GetByteValue(szItem, byValue)
                lBytes.Add(byValue)
            End If
            If nError < 0 Then Return nError
        Next

        Return 0
    End Function

    ''' <summary>
    ''' byte, text and DCB: the bytes of GetSequenceBytes.
    ''' </summary>
    Private Function PushByteSequence(ByVal szSeq As String, ByVal bText As Boolean, ByVal bDCB As Boolean) As Integer
        Dim lBytes As New List(Of Byte)
        Dim nError As Integer = GetSequenceBytes(szSeq, bText, bDCB, lBytes)

        If nError < 0 Then Return nError
        PushBytes(lBytes)

        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' null and ptext: text (PETSCII, with control codes) and byte values, ended by a zero byte
    ''' (null) or led by its length (ptext).
    ''' </summary>
    Private Function PushTextSequence(ByVal szSeq As String, ByVal eOption As TextPushOption) As Integer
        Dim lBytes As New List(Of Byte)
        Dim nError As Integer = GetSequenceBytes(szSeq, False, False, lBytes)

        If nError < 0 Then Return nError

        If eOption = TextPushOption.PrependSize Then
            If lBytes.Count > 255 Then Return ErrNo.BoundaryError
            lBytes.Insert(0, CByte(lBytes.Count))
        Else
            lBytes.Add(0)
        End If

        PushBytes(lBytes)

        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' word and DCW: values from -32768 to 65535, two bytes each; word stores the low byte first,
    ''' DCW the high byte first.
    ''' </summary>
    Private Function PushWordSequence(ByVal szSeq As String, ByVal bDCW As Boolean) As Integer
        Dim lWords As New List(Of Integer)
        Dim nValue As Integer
        Dim bResolved As Boolean

        For Each szItem As String In MiscFunctions.GetIncParams(StripComments(szSeq))
            Dim nError As Integer = EvaluateOperand(szItem, nValue, bResolved)
            If nError < 0 Then Return nError
            If Not bResolved Then nValue = 0
            If nValue < -32768 Or nValue > 65535 Then Return ErrNo.BoundaryError
            lWords.Add(nValue And &HFFFF)
        Next

        For Each nWord As Integer In lWords
            If bDCW Then
                Push(CByte(nWord >> 8), False)
                Push(CByte(nWord And &HFF), False)
            Else
                Push(CByte(nWord And &HFF), False)
                Push(CByte(nWord >> 8), False)
            End If
        Next

        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' Reserves zero-filled words, as bytes does bytes: n reserves n words, "value*count" stores the
    ''' word value count times.
    ''' </summary>
    Private Function PushWordsSequence(ByVal szSeq As String) As Integer
        For Each szItem As String In MiscFunctions.GetIncParams(StripComments(szSeq))
            Dim szParts() As String = szItem.Split("*"c)
            Dim nWord As Integer = 0
            Dim nCount As Integer

            If szParts.Count > 2 Or szItem = "" Then Return AssemblyError.ArgumentError
            If szParts.Count = 2 Then
                If Trim(szParts(0)) = "" Or Trim(szParts(1)) = "" Then Return AssemblyError.ArgumentError
                GetVarLabelValue(szParts(0), nWord)
                GetVarLabelValue(szParts(1), nCount)
            Else
                GetVarLabelValue(szItem, nCount)
            End If

            For n As Integer = 1 To nCount
                Push(CByte(nWord And &HFF), False)
                Push(CByte((nWord >> 8) And &HFF), False)
            Next
        Next

        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' fltp: each value as a five-byte Commodore floating point number.
    ''' </summary>
    Private Function PushFloatSequence(ByVal szSeq As String) As Integer
        Dim lBytes As New List(Of Byte)

        For Each szItem As String In MiscFunctions.GetIncParams(StripComments(szSeq))
            Dim dValue As Double = m_oExpression.ParseExpression(szItem, m_szCurrentScope)
            If m_oExpression.GetLastParserError <> ExpressionParser.PARSER_ERROR.NoError Then
                If m_oExpression.GetLastParserError = ExpressionParser.PARSER_ERROR.UnknownSymbol And m_nPass = 1 Then
                    dValue = 0
                Else
                    Return ErrNo.InvalidNumber
                End If
            End If

            If Not AssemblerFunction.GetCBMFloatBytes(dValue, lBytes) Then Return ErrNo.BoundaryError
        Next

        PushBytes(lBytes)

        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' bits: each item is a bit pattern such as ..####.. ($3C), see GetBitPatternBytes.
    ''' </summary>
    Private Function PushBitsSequence(ByVal szSeq As String) As Integer
        Dim lBytes As New List(Of Byte)

        For Each szItem As String In MiscFunctions.GetIncParams(StripComments(szSeq))
            If Not AssemblerFunction.GetBitPatternBytes(szItem, lBytes) Then Return AssemblyError.ArgumentError
        Next

        PushBytes(lBytes)

        Return AssemblyError.NoError
    End Function

#End Region

#Region "Dumps"

    ''' <summary>
    ''' Adds the line just assembled to the assembly dump: its address and first bytes in the first
    ''' 24 columns, then the source; more bytes follow on lines of their own.
    ''' </summary>
    Private Sub DumpLine(ByVal szLine As String)
        Dim lCode As New List(Of String)
        Dim nBytes As Integer = m_lLineBytes.Count + m_nLineIncBinBytes

        If nBytes > 0 Then
            Dim nAddress As Integer = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize - nBytes
            If m_nLineIncBinBytes > 0 Then lCode.Add(nAddress.ToString("X4") & "   (" & m_nLineIncBinBytes.ToString & " bytes)")
            For nIndex As Integer = 0 To m_lLineBytes.Count - 1 Step 3
                lCode.Add((nAddress + nIndex).ToString("X4") & "   " & String.Join(" ", m_lLineBytes.Skip(nIndex).Take(3).Select(Function(by) by.ToString("X2"))))
            Next
        Else
            lCode.Add("")
        End If

        szBinDump.AppendLine(lCode(0).PadRight(24) & szLine.Replace(vbTab, " "))
        For Each szCode As String In lCode.Skip(1)
            szBinDump.AppendLine(szCode)
        Next
    End Sub

    ''' <summary>
    ''' Shows the assembly dump. A batch project build collects the dumps of its files in dump.dmp
    ''' and shows them together after the last file.
    ''' </summary>
    Public Sub ShowFullDisassembly(ByVal sbDump As StringBuilder)
        If frmMain.m_project.BatchMode = False Or frmMain.m_project.BuildingProject = False Then
            Dim frm As New frmDisAss(True, False) With {.m_szBuffer = sbDump.ToString, .cLabels = cLabels, .CMacros = m_cMacros}
            frm.ShowDialog()
        Else
            Dim szDumpFilename As String = frmMain.m_project.Location & "dump.dmp"
            File.AppendAllText(szDumpFilename, sbDump.ToString)
            If frmMain.m_project.LastFileToBuild Then
                Dim frm As New frmDisAss(True, False) With {.m_szBuffer = File.ReadAllText(szDumpFilename), .cLabels = cLabels, .CMacros = m_cMacros}
                frm.ShowDialog()
                File.Delete(szDumpFilename)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the labels ("al $address .name") and the enabled breakpoints as VICE monitor commands
    ''' beside the program (.dup), for the VICE debugger.
    ''' </summary>
    Private Sub DumpVICEDebugInfo()
        Dim sbDebugInfo As New StringBuilder

        sbDebugInfo.AppendLine(";labels")
        For Each oLabel As cLabel In cLabels
            sbDebugInfo.AppendLine("al $" & oLabel.GetAddress.ToString("X4") & " ." & oLabel.GetLabel.Replace(":", ""))
        Next

        If frmMain.m_cBreakpoints IsNot Nothing AndAlso frmMain.m_cBreakpoints.Count > 0 Then
            sbDebugInfo.AppendLine(";breakpoints")
            For Each bp As cBreakpoint In frmMain.m_cBreakpoints
                If bp.bEnabled Then sbDebugInfo.AppendLine(bp.ToVICEString)
            Next
        End If
        sbDebugInfo.AppendLine("")

        File.WriteAllText(MiscFunctions.GetAutoPrgName.Replace(".prg", ".dup"), sbDebugInfo.ToString)
    End Sub

#End Region

End Class
