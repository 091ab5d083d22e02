' Classifies each source line for the 65816 assembler and sends it on to start-address handling,
' directive processing, variable or label definition, or instruction decoding. Lines that begin in
' column one are read as labels or assignments; indented lines go straight to DecodeInstruction.
' State carries over between calls: m_nCurrentPrg indexes the current entry in m_cPrograms,
' m_szCurrentScope holds the last global label so that @ labels can be scoped, and cLabels and
' cVars collect symbols across passes. Option Compare Text makes every = string comparison and
' default InStr call here case-insensitive, so symbol names match regardless of case.
Option Compare Text

Partial Public Class Assembler65816
#Region "Members"

#End Region

#Region "Pass 1"


    ''' <summary>
    ''' Returns an AssemblyError code for one line. Blank and comment lines return NotAnInstruction,
    ''' and lines that are fully handled return NoError. Otherwise the result of the directive,
    ''' variable, label or instruction parser is passed back. Any exception raised inside is
    ''' reported as OutOfMemory.
    ''' </summary>
    Private Function ParseLine(ByVal bBuildingProject As Boolean,
                               ByVal szLine As String) As Integer

        Try

            Dim nRet As Integer = AssemblerConstants.AssemblyError.NotAnInstruction
            Dim szTempLine As String = szLine
            ' The blank and comment tests use the tab-stripped copy, but later steps start again
            ' from the original line with ReplaceTabChars. This keeps column-one detection based
            ' on the line's real layout.
            szTempLine = StripTabChars(szLine)
            If Trim(szTempLine) = "" Then
                Return AssemblerConstants.AssemblyError.NotAnInstruction
            End If

            'Ignore comments
            If LTrim(szTempLine).StartsWith(";") Then
                Return AssemblerConstants.AssemblyError.NotAnInstruction
            End If

            szTempLine = szLine
            szTempLine = ReplaceTabChars(szTempLine)
            ' A ~!!~ prefix marks a line produced by macro expansion. The marker is removed before
            ' parsing, and the expanded-line counter is advanced.
            If szTempLine.StartsWith("~!!~") Then
                szTempLine = szTempLine.Replace("~!!~", "")
                m_nExpandedMacroLines += 1
            End If

            'Now - get down to business. We have to do a few things to see if we should process this source line.
            'First of all, should we paste this line to the FTB?
            Dim bSourceLine As Boolean = True

            Dim nLocalRet As Integer = 0
            ' While m_bParseLine is off, only ParseDirectives runs, so conditional directives can
            ' still change state. Every other line is swallowed with NoError, and nLocalRet is not
            ' checked.
            If m_bParseLine = False Then
                'Just check for ifdef, if, else & endif
                nLocalRet = ParseDirectives(Trim(szTempLine), bSourceLine)
                Return AssemblerConstants.AssemblyError.NoError
            End If

            'before we do anything else, check for *= or @=
            'We want to ignore this for the build all process
            szTempLine = CheckForStartAddress(szTempLine)

            'This guarantees that after processing the address, we'll ignore it if we're building all, and just treat it as a comment
            If InStr(Trim(szTempLine), "*=", CompareMethod.Text) <> 0 Or
               InStr(Trim(szTempLine), "@=", CompareMethod.Text) <> 0 Then
                ' Outside a project build, every start-address line opens a new program. On pass 1
                ' a cPrg is created and appended. On later passes m_nCurrentPrg just advances
                ' through the programs pass 1 created, so each pass must meet the same
                ' start-address lines in the same order.
                If bBuildingProject = False Then
                    Dim nAddress As Integer = GetStartAddress(szTempLine)
                    If nAddress < 0 Then
                        'Return an error
                        Return AssemblerConstants.AssemblyError.InvalidStartAddress
                    End If
                    m_nInstAddress = nAddress
                    m_nPC = nAddress
                    If m_nPass = 1 Then
                        m_oCurrentPrg = New cPrg(0)
                        m_oCurrentPrg.m_nStartAddress = nAddress

                        m_cPrograms.Add(m_oCurrentPrg)
                    End If
                    m_nCurrentPrg += 1
                    ' Size is reset because label addresses are computed as start address plus
                    ' m_nSize of the current program.
                    m_cPrograms(m_nCurrentPrg).m_nSize = 0
                    m_cPrograms(m_nCurrentPrg).m_nActualChecksum = 0
                    Return AssemblerConstants.AssemblyError.NoError
                Else
                    'Process according to strategy
                    Select Case CBMPrgGen.frmMain.m_project.DetermineBuildOrder
                        ' The Normal build order matches the non-project path but also clears the
                        ' expected checksum.
                        Case cProject.Defines.BuildOrder.Normal
                            Dim nAddress As Integer = GetStartAddress(szTempLine)
                            If nAddress < 0 Then
                                'Return an error
                                Return AssemblerConstants.AssemblyError.InvalidStartAddress
                            End If
                            m_nInstAddress = nAddress
                            m_nPC = nAddress
                            If m_nPass = 1 Then
                                m_oCurrentPrg = New cPrg(0)
                                m_oCurrentPrg.m_nStartAddress = nAddress

                                m_cPrograms.Add(m_oCurrentPrg)
                            End If
                            m_nCurrentPrg += 1
                            m_cPrograms(m_nCurrentPrg).m_nSize = 0
                            m_cPrograms(m_nCurrentPrg).m_nActualChecksum = 0
                            m_cPrograms(m_nCurrentPrg).m_nExpectedChecksum = 0
                            Return AssemblerConstants.AssemblyError.NoError
                        Case cProject.Defines.BuildOrder.ExactOrder
                            ' In ExactOrder only the first start address is honoured while
                            ' m_bGotStartAddress is false, and checksums are left alone. When the
                            ' flag is set, or for any other build order, the line falls through to
                            ' directive parsing.
                            If m_bGotStartAddress = False Then
                                Dim nAddress As Integer = GetStartAddress(szTempLine)
                                If nAddress < 0 Then
                                    'Return an error
                                    Return AssemblerConstants.AssemblyError.InvalidStartAddress
                                End If
                                m_nInstAddress = nAddress
                                m_nPC = nAddress
                                If m_nPass = 1 Then
                                    m_oCurrentPrg = New cPrg(0)
                                    m_oCurrentPrg.m_nStartAddress = nAddress

                                    m_cPrograms.Add(m_oCurrentPrg)
                                End If
                                m_nCurrentPrg += 1
                                m_cPrograms(m_nCurrentPrg).m_nSize = 0
                                Return AssemblerConstants.AssemblyError.NoError
                            End If
                    End Select
                End If
            End If

            bSourceLine = True
            ' ParseDirectives can clear bSourceLine to report that the line was a directive it has
            ' already carried out. In that case nothing more is done with it.
            nLocalRet = ParseDirectives(Trim(szTempLine), bSourceLine)
            'If there was an error, process it and return here
            If nLocalRet <> AssemblerConstants.AssemblyError.NoError Then
                Return nLocalRet
            Else
                'if the line was a directive (and it's performed it's task), we do not paste the line
                If bSourceLine = False Then
                    Return AssemblerConstants.AssemblyError.NoError
                End If
            End If

            ' A non-space first character means the line starts in the label column. Indented
            ' lines are treated as instructions.
            If szTempLine.Chars(0) <> " " Then

                'Let's deal with some labels.


                Dim szLower As String = szTempLine.ToLower()

                ' These keywords are excluded from variable and label parsing here, even though
                ' the line still reaches the code below.
                If szLower.StartsWith("saveblock", StringComparison.OrdinalIgnoreCase) Or
                   szLower.StartsWith("GenerateTo", StringComparison.OrdinalIgnoreCase) Or
                   szLower.StartsWith("#region", StringComparison.OrdinalIgnoreCase) Or
                   szLower.StartsWith("#endregion", StringComparison.OrdinalIgnoreCase) Then
                    bSourceLine = False
                End If

                ' A ## line is a source-file header of the form ##{a:b...}name. Its braces hold
                ' counts separated by colons. For example, "##{10:2}src.asm" sets FileName to
                ' "src.asm", m_nTotalMacroLines to 11 and m_nMacrosExpanded to 2. It also resets
                ' the per-file line and skip counters.
                If szTempLine.StartsWith("##") Then

                    m_oCurrentAssemblySource.FileName = Replace(szTempLine, "##", "")
                    Dim nPos As Integer = InStr(m_oCurrentAssemblySource.FileName, "}")
                    Dim szTotalLines As String = Left(m_oCurrentAssemblySource.FileName, nPos)
                    m_oCurrentAssemblySource.FileName = m_oCurrentAssemblySource.FileName.Replace(szTotalLines, "")
                    szTotalLines = szTotalLines.Replace("{", "")
                    szTotalLines = szTotalLines.Replace("}", "")

                    Dim szTotals() As String = szTotalLines.Split(CType(":", Char))
                    m_nTotalMacroLines = CType(Val(szTotals(0)) + 1, Integer)
                    If szTotals.Count() > 1 Then
                        m_nMacrosExpanded = CType(Val(szTotals(1)), Integer)
                    Else
                        m_nMacrosExpanded = 0
                    End If
                    ' When the header mentions .PRG, the program name is read from the fourth
                    ' colon-separated field in the braces.
                    If szTempLine.ToUpper().Contains(".PRG") Then
                        m_szPrgName = szTotals(3)
                    End If
                    m_nErrLineNo = 0
                    m_nIfDefSkip = 0
                    m_nExpandedMacroLines = 0

                    Return AssemblerConstants.AssemblyError.NoError

                End If

                If szTempLine.StartsWith("todo", StringComparison.CurrentCultureIgnoreCase) Then
                    bSourceLine = False
                End If
                ' IsVariable is tried first. Only when the line has no = does it fall through to
                ' label parsing. Any other IsVariable result, including NoError, is returned
                ' directly.
                If bSourceLine Then
                    nRet = IsVariable(szTempLine)
                    If nRet = ErrNo.BoundaryError Then
                        Return ErrNo.BoundaryError
                    ElseIf nRet = AssemblerConstants.AssemblyError.NotAVariable Then
                        'Find out if it's a label?
                        Dim nMoreInputRet As Integer = Islabel(szTempLine)
                        If nMoreInputRet < 0 Then
                            Return nMoreInputRet
                        End If
                    Else
                        Return nRet
                    End If
                End If
            Else

                ' Indented lines are decoded as instructions. Lines read while m_bIgnoringLines is
                ' set are counted but still decoded.
                If m_bParseLine Then

                    If m_bIgnoringLines Then
                        m_nIgnoredLines += 1
                    End If

                    Return DecodeInstruction(szTempLine)
                Else
                    Return AssemblerConstants.AssemblyError.NoError
                End If
            End If

            Return AssemblerConstants.AssemblyError.NoError
        Catch ex As Exception
            Return AssemblerConstants.AssemblyError.OutOfMemory
        End Try


    End Function

    ''' <summary>
    ''' Finds the first * (or the first @ if there is no *) and the first =. If they are separated
    ''' only by spaces, those spaces are removed. For "*  = $1000", nPos is 1 and nEqPos is 4,
    ''' giving "*" &amp; "= $1000" = "*= $1000". When = comes first, or another character sits
    ''' between them, the line is returned unchanged.
    ''' </summary>
    Private Function CheckForStartAddress(ByVal szTempLine As String) As String
        Dim szRet As String = szTempLine
        Dim nPos As Integer = InStr(szRet, "*", CompareMethod.Text)
        If nPos = 0 Then
            nPos = InStr(szRet, "@", CompareMethod.Text)
        End If
        Dim nEqPos As Integer = InStr(szRet, "=", CompareMethod.Text)
        'Is there only whitespace between "*=" & "@="?
        If nPos <> 0 And nEqPos <> 0 And nPos < nEqPos Then 'If we have both then
            ' When the two characters are adjacent the gap is empty, so the rebuild gives back the
            ' same string.
            Dim szWhiteSpace As String = Mid(szRet, nPos + 1, nEqPos - nPos - 1)
            Dim bWhiteSpaceOnly As Boolean = True
            For Each achar As Char In szWhiteSpace
                If achar <> " " Then
                    bWhiteSpaceOnly = False
                    Exit For
                End If
            Next
            If bWhiteSpaceOnly Then
                'Rebuild the string
                szRet = Left(szRet, nPos) & Right(szRet, szRet.Length - nEqPos + 1)
            End If
        End If
        Return szRet
    End Function

    ''' <summary>
    ''' Text after ; is dropped before the line is split. A line with = is added to cVars as a new
    ''' cAsmVar without any duplicate check. A line without = is either rejected as NotAVariable or
    ''' has its first word taken as a label and the rest decoded. nRet keeps its default of 0 on the
    ''' assignment path.
    ''' </summary>
    Private Function StoreVarOrLabel(ByVal szLine As String) As Integer
        Dim szTempLine As String = StripTabChars(szLine)
        szTempLine = Trim(szTempLine)
        Dim nPos As Integer = InStr(szTempLine, ";", CompareMethod.Text)
        If nPos <> 0 Then
            szTempLine = Trim(Left(szTempLine, nPos - 1))
        End If
        nPos = InStr(szTempLine, "=", CompareMethod.Text)
        Dim szVar As String
        Dim szValue As String
        Dim nRet As Integer
        If nPos = 0 Then
            'This is a label (or some invalid syntax)
            nPos = InStr(szTempLine, " ", CompareMethod.Text)
            ' A single word with no space is left for the label parser.
            If nPos = 0 Then
                'Assume it's a label, ignore it
                Return AssemblerConstants.AssemblyError.NotAVariable
            End If
            Dim szFirstWord As String = Left(szTempLine, nPos - 1)
            If FindInstruction(szFirstWord) Then
                'Let this go through to the label parser - which will @ decode instruction
                Return AssemblerConstants.AssemblyError.NotAVariable
            End If
            szVar = szTempLine.Split(CType(" ", Char))(0)
            szValue = CStr(m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize)
            Dim szNewLabel As String = Right(szTempLine, Len(szTempLine) - nPos)
            nRet = DecodeInstruction(szNewLabel)
        Else
            szVar = Trim(Left(szTempLine, nPos - 1))
            szValue = Trim(Right(szTempLine, Len(szTempLine) - nPos))
            cVars.Add(New cAsmVar(szVar, szValue, False))
        End If

        Return nRet
    End Function

    ''' <summary>
    ''' Splits "name = value" on =, ignoring anything after a ;. Only the first two pieces are used,
    ''' so text after a second = is dropped. An empty name returns -54. A name that already exists
    ''' as a label returns InvalidVarLabel. A value that fails ValidValue returns BoundaryError.
    ''' Otherwise AddVar stores or updates the variable.
    ''' </summary>
    Private Function IsVariable(ByVal szLine As String) As Integer
        Dim szTempLine As String = StripTabChars(szLine)
        szTempLine = Trim(szTempLine)
        Dim nPos As Integer = szTempLine.IndexOf(";")
        If nPos <> -1 Then
            szTempLine = Trim(Left(szTempLine, nPos))
        End If
        nPos = szTempLine.IndexOf("=")
        If nPos = -1 Then 'Not a variable
            Return AssemblerConstants.AssemblyError.NotAVariable
        End If
        Dim szSplit() As String = szTempLine.Split(CType("=", Char))
        Dim szVar As String = Trim(szSplit(0))
        Dim szValue As String = Trim(szSplit(1))
        If szVar = "" Then
            Return -54
        End If
        If FindLabel(szVar) >= 0 Then
            Return AssemblerConstants.AssemblyError.InvalidVarLabel
        End If
        If ValidValue(szValue) Then
            AddVar(szVar, szValue)
        Else
            Return ErrNo.BoundaryError
        End If
        Return AssemblerConstants.AssemblyError.NoError
    End Function

    ''' <summary>
    ''' Handles a column-one line without =. A lone word becomes a label at the current program's
    ''' start address plus its size. A first word that is an instruction, a data directive or a
    ''' number is returned as NotAVariable. Any other first word becomes a label, and the rest of
    ''' the line is decoded as an instruction at the same address.
    ''' </summary>
    Private Function Islabel(ByVal szLine As String) As Integer
        szLine = Trim(szLine)
        'Can you have a label that begins with a $ character?
        Dim szTempLine As String = ReplaceTabChars(szLine)
        Dim nPos As Integer = szTempLine.IndexOf(";")
        If nPos <> -1 Then
            szTempLine = Trim(Left(szTempLine, nPos))
        End If
        ' StartsWith is a prefix test, so any line whose text begins with these letters returns
        ' NoError here without being stored.
        If szTempLine.StartsWith("ifdef") Or szTempLine.StartsWith("if") Or szTempLine.StartsWith("else") Or szTempLine.StartsWith("endif") Then
            Return AssemblerConstants.AssemblyError.NoError
        End If
        nPos = InStr(szTempLine, " ", CompareMethod.Text)
        If nPos = 0 Then
            'Assume it's a label
            If szTempLine.StartsWith("@") = False Then
                m_szCurrentScope = szTempLine
            End If
            Return AddLabel(szTempLine, CInt(m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize))
        End If
        ' The first word is cut from szLine, which is trimmed but not tab-replaced, using the
        ' space position found in szTempLine.
        Dim szFirstWord As String = Left(szLine, nPos - 1)
        If FindInstruction(szFirstWord) Then
            Return AssemblerConstants.AssemblyError.NotAVariable    'Let this go through to the label parser - which will @ decode instruction
        End If
        ' With Option Compare Text these keyword comparisons ignore case, so BYTE and byte both go
        ' to the instruction decoder.
        If szFirstWord = "null" Or szFirstWord = "ptext" Or szFirstWord = "text" Or szFirstWord = "byte" _
            Or szFirstWord = "bytes" Or szFirstWord = "word" Or szFirstWord = "words" Or szFirstWord = "fltp" Or szFirstWord = "bits" _
            Or szFirstWord = "DCB" Or szFirstWord = "DCW" Or szFirstWord = "export" Or szFirstWord = "debug" Or szFirstWord = "saveblock" Then
            Return AssemblerConstants.AssemblyError.NotAVariable    'Let this go through to the label parser - which will @ decode instruction
        End If
        If IsNumeric(szFirstWord) Then
            Return AssemblerConstants.AssemblyError.NotAVariable    'Let this go through to the label parser - which will @ decode instruction
        End If
        Dim bFound As Boolean = False
        ' A label may not share its name with an existing variable. FindVariable returning any
        ' non-empty string means it found one.
        If Not FindVariable(szFirstWord, bFound) = "" Then
            Return AssemblerConstants.AssemblyError.InvalidVarLabel 'Just means we found a variable + label with the same name
        End If
        Dim szNewLabel As String = Right(szLine, Len(szLine) - nPos)

        ' AddLabel results other than DuplicateLabel, including InvalidVarLabel, still let the
        ' rest of the line be decoded.
        If AddLabel(szFirstWord, CInt(m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize)) <> AssemblerConstants.AssemblyError.DuplicateLabel Then

            If szFirstWord.StartsWith("@") = False Then
                m_szCurrentScope = szFirstWord
            End If
            'Then reparse this part of the line
            Return DecodeInstruction(szNewLabel)
        Else
            Return AssemblerConstants.AssemblyError.DuplicateLabel
        End If
    End Function

    ''' <summary>
    ''' Updates an existing variable or appends a new one, matching names case-insensitively. New
    ''' variables keep the raw value text. For an existing variable, a value with one binary
    ''' operator is evaluated first, with + tried before -, then *, then /. Each operand is resolved
    ''' through GetVarLabelValue. For example, "A+4" with A = 2 stores "6". Division is not integer
    ''' division, so "7/2" stores "3.5".
    ''' </summary>
    Private Sub AddVar(ByVal szVariable As String,
                       ByVal szValue As String)

        Dim nCnt As Integer = 1
        szVariable = Trim(szVariable)
        Dim bExisting As Boolean = False
        For Each var As cAsmVar In cVars
            If szVariable = var.GetVarname Then

                'If the value has either a label or variable in it, flag that
                'It'll be either a + b, a-b, a*b or a/b

                Dim nFirst As Integer = 0
                Dim nSecond As Integer = 0

                If szValue.Contains("+") Then
                    ' Only the first two split pieces are used, so "a+b+c" evaluates as a+b.
                    Dim vals() As String = szValue.Split("+"c)
                    GetVarLabelValue(Trim(vals(0)), nFirst)
                    GetVarLabelValue(Trim(vals(1)), nSecond)
                    szValue = (nFirst + nSecond).ToString()
                ElseIf szValue.Contains("-") Then
                    Dim vals() As String = szValue.Split("-"c)
                    GetVarLabelValue(Trim(vals(0)), nFirst)
                    GetVarLabelValue(Trim(vals(1)), nSecond)
                    szValue = (nFirst - nSecond).ToString()
                ElseIf szValue.Contains("*") Then
                    Dim vals() As String = szValue.Split("*"c)
                    GetVarLabelValue(Trim(vals(0)), nFirst)
                    GetVarLabelValue(Trim(vals(1)), nSecond)
                    szValue = (nFirst * nSecond).ToString()
                ElseIf szValue.Contains("/") Then
                    Dim vals() As String = szValue.Split("/"c)
                    GetVarLabelValue(Trim(vals(0)), nFirst)
                    GetVarLabelValue(Trim(vals(1)), nSecond)
                    szValue = (nFirst / nSecond).ToString()
                End If

                var.Value = szValue
                bExisting = True
                Exit For
            End If
            nCnt += 1
        Next
        ' The second loop finds the same first match and writes the same value again.
        If bExisting Then
            For Each var As cAsmVar In cVars
                If szVariable = var.GetVarname Then
                    var.Value = szValue
                    Return
                End If
            Next
        Else
            cVars.Add(New cAsmVar(szVariable, szValue, False))
        End If
    End Sub

#End Region

#Region "Labels & Variables"

    ''' <summary>
    ''' Rejects names that are instruction mnemonics. On pass 1 it checks for duplicates and adds
    ''' the label. On later passes it updates the address of the first matching label, or adds the
    ''' label if none matches. Non-@, non-~~~ labels are stored with the ~!~GLOBAL~!~ scope and
    ''' become the current scope. @ and ~~~ labels are stored under the current scope.
    ''' </summary>
    Private Function AddLabel(ByVal szLabel As String,
                              ByVal nValue As Integer) As AssemblerConstants.AssemblyError

        If FindInstruction(szLabel.ToUpper()) Then
            Return AssemblerConstants.AssemblyError.InvalidVarLabel
        End If

        Dim bLocalLabel As Boolean = szLabel.StartsWith("@")
        Dim bImportedLabel As Boolean = szLabel.StartsWith("~~~")

        ' Duplicate rules on pass 1: @ and ~~~ labels clash only when both the name and the
        ' current scope match. Global labels clash with a global of the same name in the same
        ' file. When GlobalProjectFiles is set, they also clash with a global of that name from
        ' any file.
        If m_nPass = 1 Then
            'We don't have the label value yet
            If szLabel.StartsWith("~~~") Then
                For Each alabel As cLabel In cLabels
                    If szLabel = alabel.GetLabel And
                       m_szCurrentScope = alabel.Scope Then
                        Return AssemblerConstants.AssemblyError.DuplicateLabel
                    End If
                Next
            Else
                For Each alabel As cLabel In cLabels

                    If szLabel.StartsWith("@") Then
                        If szLabel = alabel.GetLabel And
                           m_szCurrentScope = alabel.Scope Then
                            Return AssemblerConstants.AssemblyError.DuplicateLabel
                        End If
                    Else
                        'We have to set the scope for local labels, but not for global ones
                        If frmMain.m_project.GlobalProjectFiles Then
                            If szLabel = alabel.GetLabel And
                               alabel.Scope = "~!~GLOBAL~!~" Then
                                Return AssemblerConstants.AssemblyError.DuplicateLabel
                            End If
                        End If
                        If szLabel = alabel.GetLabel And
                           m_oCurrentAssemblySource.FileName = alabel.FileScope And
                           alabel.Scope = "~!~GLOBAL~!~" Then
                            Return AssemblerConstants.AssemblyError.DuplicateLabel
                        End If
                    End If

                Next
            End If
            If szLabel.StartsWith("@") Or szLabel.StartsWith("~~~") Then
                cLabels.Add(New cLabel(szLabel, nValue, m_szCurrentScope, m_oCurrentAssemblySource.FileName, 0, False))
            Else
                cLabels.Add(New cLabel(szLabel, nValue, "~!~GLOBAL~!~", m_oCurrentAssemblySource.FileName, 0, False))
                m_szCurrentScope = szLabel
            End If
        Else 'm_nPass is always the actual pass + 1
            'update it to the proper value     
            If szLabel.StartsWith("@") Then
                For Each alabel As cLabel In cLabels
                    If szLabel = alabel.GetLabel And
                       alabel.Scope = m_szCurrentScope Then
                        alabel.SetAddress = nValue
                        Return AssemblerConstants.AssemblyError.NoError
                    End If
                Next
            Else
                For Each alabel As cLabel In cLabels
                    If szLabel = alabel.GetLabel Then
                        alabel.SetAddress = nValue
                        Return AssemblerConstants.AssemblyError.NoError
                    End If
                Next
            End If

            ' A label that was not seen on pass 1 is added here with the same scope rules as on
            ' the first pass.
            If szLabel.StartsWith("@") Or szLabel.StartsWith("~~~") Then
                cLabels.Add(New cLabel(szLabel, nValue, m_szCurrentScope, m_oCurrentAssemblySource.FileName, 0, False))
            Else
                cLabels.Add(New cLabel(szLabel, nValue, "~!~GLOBAL~!~", m_oCurrentAssemblySource.FileName, 0, False))
                m_szCurrentScope = szLabel
            End If
        End If
        Return AssemblerConstants.AssemblyError.NoError
    End Function

#End Region

End Class
