' Validates and encodes instruction operands for a 65816 assembler, and prepares macro, label and
' constant tables before assembly. Operand text is read as $-prefixed hex, a decimal number or a
' symbol name. Symbols are resolved only from pass 2 on, so in pass 1 the operand bytes get 255
' placeholders and 0 is returned. Branch targets become distances from the current program
' position and are written low byte first into a tOperand24. Option Compare Text makes string =
' comparisons and Select Case ranges in this file case-insensitive.
Option Compare Text

Partial Public Class Assembler65816

    ''' <summary>
    ''' Returns the signed 16-bit branch distance and stores it in the operand's low and high bytes,
    ''' or returns an ErrNo code. Unlike ValidOperand, a symbol here is only ever looked up as a
    ''' label.
    ''' </summary>
    Private Function ValidRelative16BitOperand(szOperand As String, nBytes As Integer, ByRef sOperand As Constants.tOperand24, Optional bIsBRLInstruction As Boolean = False) As Integer
        Dim szOp As String
        Dim nAddress As Integer
        Dim nCurrAddress As Integer
        Dim nDistance As Integer

        nAddress = 0
        nCurrAddress = 0

        Try
            If szOperand.StartsWith("$") Then
                szOp = szOperand.Replace("$", "")
                ' The current position is the program's start address plus its m_nSize.
                ' Calc16BitOffset measures the distance from here to the target.
                nAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                nCurrAddress = Convert.ToInt32(szOp, 16)
                nDistance = Calc16BitOffset(nAddress, nCurrAddress)

                ' A Calc16BitOffset result equal to this value is rejected as out of range before
                ' the general range check.
                If nDistance = 1024 * 1024 Then Return ErrNo.BranchOutOfRange

            Else
                szOp = szOperand
                If IsNumeric(szOp) Then
                    nAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                    nCurrAddress = CInt(szOp)
                    nDistance = Calc16BitOffset(nAddress, nCurrAddress)

                    If nDistance = 1024 * 1024 Then Return ErrNo.BranchOutOfRange
                Else
                    If m_nPass >= 2 Then
                        nAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                        nCurrAddress = FindLabel(szOp)

                        ' A FindLabel result of 0 is taken as not found, so a label at address 0
                        ' cannot be a branch target here.
                        If nCurrAddress = 0 Then Return ErrNo.UnknownLabelOrSymbol ' Label not found

                        nDistance = Calc16BitOffset(nAddress, nCurrAddress)

                        If nDistance = 1024 * 1024 * 16 Then Return ErrNo.BranchOutOfRange
                    Else

                        ' Pass 1 placeholder: both bytes are filled with 255 and 0 is returned
                        ' without any range check.
                        sOperand.byHIByte = 255
                        sOperand.byLOByte = 255

                        Return 0

                    End If

                End If
            End If

            ' Only the signed 16-bit range fits the two operand bytes.
            If nDistance < -32768 Or nDistance > 32767 Then Return ErrNo.BranchOutOfRange

            ' For BRL the distance is raised by one after the range check, so 32767 is stored as
            ' 32768 (low 0, high 128).
            If bIsBRLInstruction Then nDistance += 1

            ' Two's-complement split: for -2, -2 And &HFF = 254 and (-2 And &HFF00) >> 8 = 255,
            ' giving the bytes FE FF.
            sOperand.byLOByte = nDistance And &HFF
            sOperand.byHIByte = (nDistance And &HFF00) >> 8

            Return nDistance

        Catch icex As InvalidCastException
            Return ErrNo.BoundaryError
        Catch iox As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch aex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch fex As FormatException
            Return ErrNo.BoundaryError
        Catch oex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' 8-bit counterpart for short branches. It uses the same three operand sources and the same
    ''' pass-1 placeholder, but the offset comes from CalcOffset and is written to the low byte
    ''' only.
    ''' </summary>
    Private Function ValidRelativeOperand(szOperand As String, nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        Dim szOp As String
        Dim nAddress As Integer
        Dim nCurrAddress As Integer
        Dim nDistance As Integer

        nAddress = 0
        nCurrAddress = 0

        Try
            If szOperand.StartsWith("$") Then
                szOp = szOperand.Replace("$", "")
                nAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                nCurrAddress = Convert.ToInt32(szOp, 16)
                nDistance = CalcOffset(nAddress, nCurrAddress)

                ' A CalcOffset result equal to this value is reported as out of range.
                If nDistance = 1024 * 4 Then Return ErrNo.BranchOutOfRange

            Else
                szOp = szOperand
                If IsNumeric(szOp) Then
                    nAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                    nCurrAddress = CInt(szOp)
                    nDistance = CalcOffset(nAddress, nCurrAddress)

                    If nDistance = 1024 * 4 Then Return ErrNo.BranchOutOfRange
                Else
                    If m_nPass >= 2 Then
                        nAddress = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
                        nCurrAddress = FindLabel(szOp)

                        ' As in the 16-bit version, a label address of 0 counts as missing.
                        If nCurrAddress = 0 Then Return ErrNo.UnknownLabelOrSymbol ' Label not found

                        nDistance = CalcOffset(nAddress, nCurrAddress)

                        If nDistance = 1024 * 4 Then Return ErrNo.BranchOutOfRange
                    Else

                        sOperand.byHIByte = 255
                        sOperand.byLOByte = 255

                        Return 0

                    End If

                End If
            End If

            ' Only results from 0 to 255 fit the single operand byte; the high byte and bank are
            ' left untouched.
            If nDistance < 0 Or nDistance > 255 Then Return ErrNo.BranchOutOfRange

            sOperand.byLOByte = nDistance

            Return nDistance

        Catch icex As InvalidCastException
            Return ErrNo.BoundaryError
        Catch iox As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch aex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch fex As FormatException
            Return ErrNo.BoundaryError
        Catch oex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function


    ''' <summary>
    ''' Resolves an immediate or absolute operand value and splits it into sOperand's bytes
    ''' according to nBytes. A symbol is tried first as a label and then as a variable. Any
    ''' non-negative FindLabel result, including 0, counts as found.
    ''' </summary>
    Private Function ValidOperand(szOperand As String, nBytes As Integer, ByRef sOperand As Constants.tOperand24) As Integer
        Dim szOp As String
        Dim nValue As Integer

        ' Trimming keeps a leading space from hiding the $ prefix or failing IsNumeric.
        szOperand = Trim(szOperand)

        Try
            If szOperand.StartsWith("$") Then
                szOp = szOperand.Replace("$", "")
                nValue = Convert.ToInt32(szOp, 16)
            Else
                szOp = szOperand
                If IsNumeric(szOp) Then
                    nValue = CInt(szOp)
                Else
                    If m_nPass >= 2 Then
                        nValue = FindLabel(szOp)

                        ' A negative FindLabel result means there is no such label, so the name is
                        ' looked up as a variable next.
                        If nValue >= 0 Then GoTo ValidateValue

                        Dim v As Integer
                        Dim vdef, varname As String

                        varname = szOp
                        ' An empty definition falls through to UnknownLabelOrSymbol. A non-numeric
                        ' one makes Convert.ToInt32 throw, which ends as BoundaryError.
                        vdef = FindVariable(varname, False)
                        If vdef <> "" Then
                            v = Convert.ToInt32(vdef)
                            If v >= 0 Then
                                nValue = v
                                GoTo ValidateValue
                            Else
                                Return ErrNo.UnknownLabelOrSymbol
                            End If
                        End If

                        Return ErrNo.UnknownLabelOrSymbol ' Label or constant not found
                    Else

                        sOperand.byHIByte = 255
                        sOperand.byLOByte = 255

                        Return 0

                    End If
                End If
            End If

ValidateValue:

            ' One-byte operands must be 0 to 255 and fill the low byte only. Any other nBytes is
            ' treated as a full address up to MAX_ADDRESS.
            If nBytes = 1 Then
                If nValue < 0 Or nValue > 255 Then Return ErrNo.BoundaryError

                sOperand.byLOByte = nValue

                Return nValue

            Else
                If nValue < 0 Or nValue > MAX_ADDRESS Then Return ErrNo.BoundaryError

                ' Three-byte split: &H12ABCD gives low &HCD, high &HAB and bank &H12.
                sOperand.byHIByte = (nValue >> 8) And 255
                sOperand.byLOByte = nValue And 255
                sOperand.byBank = nValue >> 16

                Return nValue
            End If

        Catch icex As InvalidCastException
            Return ErrNo.BoundaryError
        Catch iox As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch aex As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch fex As FormatException
            Return ErrNo.BoundaryError
        Catch oex As OverflowException
            Return ErrNo.BoundaryError
        End Try

    End Function

    ''' <summary>
    ''' Checks that an expression is usable and, through ByRef, rewrites szValue. The text is
    ''' trimmed, parentheses are dropped, a trailing comment is cut, a known variable becomes its
    ''' number, and a numeric expression becomes the CalcOperators result. Returns False for empty
    ''' text, a lone #, $ or % prefix, a failed evaluation or an odd number of double quotes.
    ''' </summary>
    Private Function ValidValue(ByRef szValue As String) As Boolean
        Dim nPos As Integer
        Dim szOperator As String = ""
        Dim bHighByte As Boolean
        Dim bLowByte As Boolean
        Dim nResult As Integer
        Dim nQuoteCount As Integer
        Dim nVarValue As Integer = 0

        szValue = Trim(szValue)

        ' Every ( and ) is deleted, so CalcOperators never receives parentheses.
        szValue = szValue.Replace("(", "")
        szValue = szValue.Replace(")", "")

        If Len(szValue) = 0 Then Return False

        nPos = szValue.IndexOf(";")

        If nPos <> -1 Then szValue = Trim(Left(szValue, nPos))

        If Len(szValue) = 0 Then Return False

        If (szValue(0) = "#" Or szValue(0) = "$" Or szValue(0) = "%") And Len(szValue) = 1 Then Return False

        ' A name known to FindVariableValue is swapped for its decimal value. That value starts
        ' with a digit or minus sign, so it is evaluated in the Case Else branch below.
        If FindVariableValue(szValue, nVarValue) Then
            szValue = CStr(nVarValue)
        End If

        Select Case szValue(0)
            ' Text starting with a letter is not evaluated; only the quote check below applies to
            ' it.
            Case "a" To "z", "A" To "Z"
                ' Label?
                ' If not, must be opcode or other

            Case Else
                ' A 0 result means success, and the evaluated text in szOperator then replaces
                ' szValue.
                nResult = CalcOperators(szValue, szOperator, bHighByte, bLowByte)
                Select Case nResult
                    Case 0
                        szValue = szOperator
                    Case ErrNo.UnknownLabelOrSymbol
                        ' A name not known yet in pass 1 is worked out again in the later passes.
                        Return m_nPass = 1
                    Case Else
                        Return False
                End Select
        End Select

        ' Quotes must pair up: "AB" has two quotes and passes, while "AB has one and fails.
        nQuoteCount = 0

        For nPos = 0 To Len(szValue) - 1
            If szValue(nPos) = """" Then nQuoteCount += 1
        Next

        If nQuoteCount Mod 2 <> 0 Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Tabs become single spaces so that space-based parsing also splits tab-separated text.
    ''' Nothing becomes an empty string.
    ''' </summary>
    Private Function StripTabChars(ByVal szLine As String) As String
        If szLine IsNot Nothing Then
            Return szLine.Replace(vbTab, " ")
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Reads an origin line and returns its address, or -4 on any failure. The value is taken to
    ''' start two characters after the * (or the @ when there is no *). For *=$0801, InStr gives 1
    ''' and szTemp(2) is $, so Right keeps the last 7-1-2 = 4 characters, 0801, which is 2049. For
    ''' *=2049 the decimal branch keeps 6-1-1 = 4 characters.
    ''' </summary>
    Public Function GetStartAddress(szLine As String) As Integer
        Dim nLen As Integer
        Dim nValue As Integer
        Dim szTemp As String = Trim(szLine)

        szTemp = StripTabChars(szTemp)

        ' Removing every space makes *= $0801 read the same as *=$0801.
        szTemp = Replace(szTemp, " ", "")

        ' The original line is tested here. A line of only spaces passes this check, then fails on
        ' indexing inside the Try and still returns -4.
        If szLine = "" Then Return -4

        nLen = szTemp.IndexOf(";")

        If nLen <> -1 Then szTemp = Trim(Left(szTemp, nLen))

        Try
            nLen = InStr(szTemp, "*", CompareMethod.Text)

            ' InStr is 1-based and returns 0 when the character is absent, and the index
            ' arithmetic below is built on that.
            If nLen = 0 Then nLen = InStr(szTemp, "@", CompareMethod.Text)

            If szTemp(nLen + 1) = "$" Then
                nValue = Convert.ToInt32(Right(szTemp, Len(szTemp) - nLen - 2), 16)
            Else
                nValue = CInt(Right(szTemp, Len(szTemp) - nLen - 1))
            End If
            If nValue < 0 Or nValue > MAX_ADDRESS Then Return -4

            ' Set only on success, to record that an origin has been read.
            m_bGotStartAddress = True

            Return nValue


        Catch icex As InvalidCastException
            Return -4
        Catch iox As IndexOutOfRangeException
            Return -4
        Catch aex As ArgumentOutOfRangeException
            Return -4
        Catch fex As FormatException
            Return -4
        Catch oex As OverflowException
            Return -4
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds cLabels and cVars from the active source, recording names only. Each constant gets
    ''' the value "0", and each label gets address 0 in the current scope and file.
    ''' </summary>
    Private Sub ScanForLabelsAndVars()
        Dim s() As String = GetActiveText(frmMain.m_project.CurrentSource)
        Dim nPos As Integer
        Dim szLabel As String = ""

        cLabels.Clear()
        cVars.Clear()

        For Each szLine As String In s
            nPos = szLine.IndexOf(";")
            ' IndexOf is 0-based, so Left keeps exactly the text before the ;.
            If nPos <> -1 Then szLine = Left(szLine, nPos)

            If szLine = "" Then Continue For

            szLine = szLine.Replace(vbTab, " ")

            ' Lines beginning with a space, including those that began with a tab, or with * are
            ' skipped. Only text in the first column can define a name.
            If szLine(0) = " " Or szLine(0) = "*" Then Continue For

            '------------------------------------------------------------------------------------------------------------
            ' Look for Constants declaration
            '------------------------------------------------------------------------------------------------------------
            nPos = InStr(szLine, "=", CompareMethod.Text)
            ' Any = makes the line a constant definition named by the text before it, and no label
            ' is added for that line.
            If nPos > 0 Then
                szLabel = Trim(Left(szLine, nPos - 1))

                AddVar(szLabel, "0")

                Continue For
            End If
            '------------------------------------------------------------------------------------------------------------
            ' Look for labels
            '------------------------------------------------------------------------------------------------------------
            nPos = InStr(szLine, " ", CompareMethod.Text)
            ' The label is the first word; a line with no space is taken whole.
            If nPos > 0 Then
                szLabel = Trim(Left(szLine, nPos))
            Else
                szLabel = Trim(szLine)
            End If

            If szLabel <> "" Then
                cLabels.Add(New cLabel(szLabel, 0, m_szCurrentScope, m_oCurrentAssemblySource.FileName, 0, False))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True for the first macro whose lowercased name equals szMacroName and hands it back
    ''' through oSearchMacro. oSearchMacro is left unchanged when nothing matches.
    ''' </summary>
    Private Function MacroExists(szMacroName As String, ByRef oSearchMacro As cMacro) As Boolean
        For Each macro1 As cMacro In m_cMacros
            If macro1.Name.ToLower = szMacroName Then
                oSearchMacro = macro1
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Duplicate test for definitions. With bGlobalMacros set, or for a name ending in $, a name
    ''' match in any file counts. Otherwise the macro must also come from szFile, so a local name
    ''' may be defined once per file.
    ''' </summary>
    Private Function MacroExists(bGlobalMacros As Boolean, szFile As String, szMacroName As String) As Boolean
        Dim bRes As Boolean = False

        szMacroName = szMacroName.ToLower

        If bGlobalMacros Then
            For Each macro2 As cMacro In m_cMacros
                If macro2.Name.ToLower = szMacroName Then
                    Return True
                End If
            Next

        Else
            If szMacroName.EndsWith("$") Then
                For Each macro2 As cMacro In m_cMacros
                    If macro2.Name.ToLower = szMacroName Then
                        Return True
                    End If
                Next
            Else
                For Each macro2 As cMacro In m_cMacros
                    If macro2.Name.ToLower = szMacroName And szFile = macro2.FileDefinedIn Then
                        Return True
                    End If
                Next
            End If
        End If

        Return bRes
    End Function

    ''' <summary>
    ''' During pass 1, collects defm to endm blocks from szLines into m_cMacros and returns problems
    ''' as cMacroError items. Later passes return an empty collection without touching m_cMacros.
    ''' </summary>
    Private Function ExtractMacroDefinitions(ByRef szLines() As String) As Collection
        Dim bInMacro As Boolean = False
        Dim bMacroCompleted As Boolean = False
        Dim cMacroErrors As New Collection
        Dim nLineNo As Integer = 1
        Dim szMacroName As String = ""
        Dim bMacroStarted As Boolean = False
        Dim macro1 As cMacro
        Dim nStartLine As Integer = 1
        Dim szFile As String = m_oCurrentAssemblySource.FileName
        Dim bDuplicateMacro As Boolean = False

        Try
            If m_nPass > 1 Then
                cMacroErrors.Clear()
                Return cMacroErrors
            End If

            For Each ocLine As String In szLines
                ' DoEvents lets the UI register a cancel before the check below. A cancel replaces
                ' all errors so far with a single -42 entry.
                Application.DoEvents()

                If frmMain.m_bCancelBuild Then
                    cMacroErrors.Clear()
                    cMacroErrors.Add(New cMacroError(-42, 0, szMacroName, szFile))
                    Return cMacroErrors
                End If

                ' Lines whose first character is ; are skipped, and nLineNo is not advanced for
                ' them.
                If LTrim(ocLine.StartsWith(";")) Then Continue For

                ' Lowercasing here makes stored macro names and code lowercase, which matches the
                ' ToLower comparisons in MacroExists.
                ocLine = ocLine.ToLower

                ' A ## line switches the current file name: the ## is removed, then everything up
                ' to and including the first } is cut away.
                If ocLine.StartsWith("##") Then
                    szFile = Replace(ocLine, "##", "", 1, -1, CompareMethod.Text)
                    Dim nPos As Integer = InStr(szFile, "}", CompareMethod.Text)
                    Dim szRemove As String = Left(szFile, nPos)
                    szFile = szFile.Replace(szRemove, "")
                End If

                Dim bDefmFound As Boolean = ocLine.StartsWith("defm", StringComparison.InvariantCultureIgnoreCase)

                ' A second defm before endm reports -33 at the open macro's start line, and the
                ' open macro keeps collecting.
                If bDefmFound And bMacroStarted Then
                    cMacroErrors.Add(New cMacroError(-33, nStartLine, szMacroName, szFile))
                ElseIf bDefmFound Then
                    bMacroStarted = True
                    bMacroCompleted = False
                    bDuplicateMacro = False
                    szMacroName = StripAssemblyREM(ocLine)
                    szMacroName = ReplaceMultipleWhiteSpaces(szMacroName)
                    szMacroName = Trim(szMacroName.Replace("defm", ""))
                    macro1 = New cMacro(szFile, szMacroName)

                    ' When a defm line has parameters, the first word becomes the name and the
                    ' rest is stored as the macro's first code line.
                    Dim szSplit() As String = szMacroName.Split(" ")
                    If szSplit.Count > 1 Then
                        Dim s As String = szMacroName.Substring(szSplit(0).Length)
                        ' On a duplicate, the -34 error is logged and bDuplicateMacro keeps the
                        ' macro out of m_cMacros at endm. Its body is still gathered into the
                        ' macro1 created above.
                        If MacroExists(False, szFile, szSplit(0)) Then
                            cMacroErrors.Add(New cMacroError(-34, nLineNo, szMacroName, szFile))
                            bDuplicateMacro = True
                        Else
                            macro1 = New cMacro(szFile, Trim(szSplit(0)))
                            macro1.AddCode(s)
                        End If
                    Else
                        If MacroExists(False, szFile, szSplit(0)) Then
                            cMacroErrors.Add(New cMacroError(-34, nLineNo, szMacroName, szFile))
                            bDuplicateMacro = True
                        Else
                            macro1 = New cMacro(szFile, szMacroName)
                        End If
                    End If

                    bInMacro = True
                    nStartLine = nLineNo
                    macro1.NameLineNumber = nStartLine
                ElseIf bInMacro And Not ocLine.Trim.StartsWith("endm", StringComparison.InvariantCultureIgnoreCase) Then
                    macro1.AddCode(ocLine)
                End If

                Dim bEndmFound As Boolean = ocLine.Trim.StartsWith("endm", StringComparison.InvariantCultureIgnoreCase)

                ' An endm with no open macro is reported as -32 at the previous line number.
                If bEndmFound And Not bMacroStarted Then
                    cMacroErrors.Add(New cMacroError(-32, nLineNo - 1, szMacroName, szFile))
                ElseIf bEndmFound Then
                    ' Names containing $ get the global scope marker; all other macros are tied to
                    ' the file they came from.
                    If macro1.Name.Contains("$") Then
                        macro1.Scope = "~!~GLOBAL~!~"
                    Else
                        macro1.FileDefinedIn = szFile
                    End If

                    If Not bDuplicateMacro Then m_cMacros.Add(macro1)

                    bMacroCompleted = True
                    bMacroStarted = False
                    bInMacro = False
                End If

                nLineNo += 1
            Next

            ' Input that ends inside a macro reports -33 two lines before the defm line's count.
            If Not bMacroCompleted And bMacroStarted Then
                cMacroErrors.Add(New cMacroError(-33, nStartLine - 2, szMacroName, szFile))
            End If

        Catch ex As Exception
            ' Any other exception is swallowed, and the errors gathered so far are still returned.
            Debug.WriteLine("Error")
        End Try

        Return cMacroErrors
    End Function


End Class
