' Assembles one source line at a time: it records labels over two passes, turns instruction lines
' into an opcode with up to two low/high operand bytes, and emits data directives such as func,
' funcw and bytes, plus brace control codes for text. AddLabel and DecodeInstruction share
' cLabels, cVars, m_nPass, m_nPC and m_szCurrentScope. A global label becomes the current scope,
' and later "@" and "~~~" labels are stored and looked up under it, so labels must be added in
' source order. Option Compare Text makes every "=" and Select Case string test here
' case-insensitive.
Option Compare Text

Imports System.Text
Imports MathParserNet
Imports System.IO

Imports CBMPrgGen.Constants
Imports CBMPrgGen.Enumerations
Imports CBMPrgGen.MiscFunctions
Imports CBMPrgGen.cAssembler.AssemblerConstants
Imports CBMPrgGen.AssemblerFunction
Imports CBMPrgGen.Assembler
Imports Be.Windows.Forms
Imports MathParserNet.Parser
Imports System.Collections.ObjectModel


Partial Public Class cAssembler


    '* relocation stuff

    Private Function AddLabel(szLabel As String, nValue As Integer) As AssemblyError

        ' The name is uppercased before the mnemonic lookup, so a label can never be spelled like
        ' an instruction in any case.
        If FindInstruction(szLabel.ToUpper) = True Then
            AddLabel = AssemblyError.InvalidVarLabel
            Exit Function
        End If

        ' Pass 1 checks for duplicates and creates entries. Pass 2 only refreshes addresses,
        ' because code size and label positions may have changed since pass 1.
        If m_nPass = 1 Then

            ' "~~~" labels clash only with the same name under the current scope.
            If szLabel.StartsWith("~~~") Then

                For Each it In cLabels
                    If szLabel = it.GetLabel And m_szCurrentScope = it.Scope Then
                        '' error 
                        AddLabel = AssemblyError.DuplicateLabel
                        Exit Function
                    End If
                Next

            Else

                For Each it In cLabels
                    ' "@" locals are tied to the enclosing global label, so "@loop" may appear
                    ' once under each global label.
                    If szLabel.StartsWith("@") Then
                        If szLabel = it.GetLabel And m_szCurrentScope = it.Scope Then
                            '' error 
                            AddLabel = AssemblyError.DuplicateLabel
                            Exit Function
                        End If
                    Else ' normal label

                        ' With project-wide globals, a normal label clashes with any global label
                        ' of that name, whichever file defined it.
                        If frmMain.m_project.GlobalProjectFiles = True Then
                            If szLabel = it.GetLabel And it.Scope = "~!~GLOBAL~!~" Then
                                '' error 
                                AddLabel = AssemblyError.DuplicateLabel
                                Exit Function
                            End If
                        End If

                        ' Without that setting, a global label clashes only with a global of the
                        ' same name from the current source file, so another file may redefine it.
                        If szLabel = it.GetLabel And m_oCurrentAssemblySource.FileName = it.FileScope And it.Scope = "~!~GLOBAL~!~" Then '' dup allowed when overriding an imported -global- file
                            '' error 
                            AddLabel = AssemblyError.DuplicateLabel
                            Exit Function
                        End If
                    End If
                Next
            End If

            Dim bAddExport As Boolean = False
            ' Export is set for every label when cfgExportAll is on; otherwise only for names
            ' found in the export list.
            If My.Settings.cfgExportAll = True Then bAddExport = True
            If bAddExport = False Then
                For Each it As cLabel In frmMain.m_cExportList
                    If it.GetLabel = szLabel Then
                        bAddExport = True
                        Exit For
                    End If
                Next
            End If

            ' Locals get an expression constant in the current scope. A global gets one in the ""
            ' scope and then becomes the scope, so "main" followed by "@next" stores "@next" under
            ' "main".
            If szLabel.StartsWith("@") Or szLabel.StartsWith("~~~") Then
                cLabels.Add(New cLabel(szLabel, nValue, m_szCurrentScope, m_oCurrentAssemblySource.FileName, m_cPrograms.Item(m_nCurrentPrg).m_nRelocDelta, bAddExport))
                m_oExpression.AddConstant(szLabel, nValue.ToString, m_szCurrentScope)
            Else
                cLabels.Add(New cLabel(szLabel, nValue, "~!~GLOBAL~!~", m_oCurrentAssemblySource.FileName, m_cPrograms.Item(m_nCurrentPrg).m_nRelocDelta, bAddExport))
                m_oExpression.AddConstant(szLabel, nValue, "")
                m_szCurrentScope = szLabel
            End If
            AddLabel = AssemblyError.NoError
        Else  '' m_nPass = 2  we just update the address value
            ' Locals are matched by name and current scope, the same key used for duplicates in
            ' pass 1.
            If szLabel.StartsWith("@") Or szLabel.StartsWith("~~~") Then
                For Each it In cLabels
                    If szLabel = it.GetLabel And m_szCurrentScope = it.Scope Then
                        it.SetAddress = nValue
                        m_oExpression.AddConstant(szLabel, nValue.ToString, m_szCurrentScope)
                        AddLabel = AssemblyError.NoError
                        Exit Function
                    End If
                Next
            Else  '' normal label
                ' Normal labels take the first entry whose name matches. m_szCurrentScope is not
                ' changed when this match succeeds.
                For Each it In cLabels
                    If szLabel = it.GetLabel Then
                        it.SetAddress = nValue
                        m_oExpression.AddConstant(szLabel, nValue, "")
                        AddLabel = AssemblyError.NoError
                        Exit Function
                    End If
                Next
            End If
            ' A label not seen in pass 1 is appended with export off. For a global label on this
            ' path, no expression constant is added, but it still becomes the scope.
            If szLabel(0) = "@" Or szLabel.StartsWith("~~~") Then
                cLabels.Add(New cLabel(szLabel, nValue, m_szCurrentScope, m_oCurrentAssemblySource.FileName, m_cPrograms.Item(m_nCurrentPrg).m_nRelocDelta, False))
            Else
                cLabels.Add(New cLabel(szLabel, nValue, "~!~GLOBAL~!~", m_oCurrentAssemblySource.FileName, m_cPrograms.Item(m_nCurrentPrg).m_nRelocDelta, False))
                m_szCurrentScope = szLabel
            End If
            AddLabel = AssemblyError.NoError
        End If

    End Function

    ''' <summary>
    ''' Returns an AssemblyError value as an Integer. NoError means the bytes for the line, if any,
    ''' were pushed at m_nPC.
    ''' </summary>
    Private Function DecodeInstruction(szLine As String, Optional bBreakpoint As Boolean = False) As Integer

        Dim nError As Integer
        Dim bArgAsInstruction As Boolean
        Dim szInstruction As String
        Dim szArgument As String
        Dim tOp As Constants.tOperand
        Dim tEntry As Constants.tInstFind

        If frmMain.m_cBreakpoints IsNot Nothing Then
            For Each bp As cBreakpoint In frmMain.m_cBreakpoints
                ' A breakpoint's nSourceLine is one below CurrentLine. Its address is taken before
                ' the line is checked for start address, comments or emptiness.
                If m_oCurrentAssemblySource.CurrentLine = bp.nSourceLine + 1 Then
                    ' While an include is processed, the address comes from program 2 plus
                    ' m_nBreakpointOffset, not from the current program.
                    If m_bProcessedIncAsm = True Then
                        bp.nValue = m_cPrograms.Item(2).m_nStartAddress + m_cPrograms.Item(2).m_nSize
                        bp.nValue += m_nBreakpointOffset

                    Else
                        bp.nValue = m_cPrograms.Item(m_nCurrentPrg).m_nStartAddress + m_cPrograms.Item(m_nCurrentPrg).m_nSize
                    End If

                    Exit For
                End If
            Next
        End If

        Dim bArg As Boolean = False

        ' Instruction lines need a start address unless a whole project is being built.
        If m_bGotStartAddress = False And frmMain.m_project.BuildingProject = False Then
            Return AssemblyError.StartAddressError
        End If

        Dim strLine As String = Trim(szLine)

        strLine = StripTabChars(strLine)

        If strLine.IndexOf(";") <> -1 Then
            strLine = StripComments(strLine, "")
        End If

        If Trim(strLine) = "" Then
            DecodeInstruction = AssemblyError.EmptyLine
            Exit Function
        End If

        ' The directive names differ in length. For "bytes 10" the split gives "bytes" and "10".
        ' For "DCB 1,2" it gives "DCB" and "1,2".
        Dim nInstLen As Integer = 4

        If strLine.StartsWith("bytes", True, Nothing) Then nInstLen = 5
        If strLine.StartsWith("funcw", True, Nothing) Then nInstLen = 5
        If strLine.StartsWith("ptext", True, Nothing) Then nInstLen = 5
        If strLine.StartsWith("words", True, Nothing) Then nInstLen = 5
        If strLine.StartsWith("DCB", True, Nothing) Then nInstLen = 3
        If strLine.StartsWith("DCW", True, Nothing) Then nInstLen = 3

        ' "byte" also matches "bytes", and "word" matches "words". The length chosen above keeps
        ' those splits correct.
        If strLine.StartsWith("byte", True, Nothing) Or strLine.StartsWith("bytes", True, Nothing) Or strLine.StartsWith("word", True, Nothing) Or strLine.StartsWith("words", True, Nothing) Or strLine.StartsWith("DCB", True, Nothing) Or strLine.StartsWith("func", True, Nothing) Or strLine.StartsWith("funcw", True, Nothing) Or strLine.StartsWith("DCW", True, Nothing) Or strLine.StartsWith("fltp", True, Nothing) Or strLine.StartsWith("ptext", True, Nothing) Or strLine.StartsWith("null", True, Nothing) Or strLine.StartsWith("bits", True, Nothing) Or strLine.StartsWith("text", True, Nothing) Then

            szInstruction = Left(strLine, nInstLen)
            szArgument = Trim(Right(strLine, Len(strLine) - nInstLen))
            bArg = True
        Else
            ' Lines that are not directives use the first three characters as the mnemonic, so
            ' they must be at least that long.
            If strLine.Length < 3 Then Return AssemblyError.UndocumentedOpcode
            szInstruction = Left(strLine, 3)
            szArgument = Trim(Right(strLine, Len(strLine) - 3))
        End If

        ' An argument ending in "),X" is rejected outright, before mode detection.
        If szArgument.EndsWith("),X", StringComparison.CurrentCultureIgnoreCase) Then
            Return AssemblyError.UndocumentedOpcode
        End If

        '' set PC

        If szInstruction.StartsWith("*=") Or szInstruction.StartsWith("@=") Then
            ' The 3-character split cuts "*=$1000" into "*=$" and "1000". Joining them back gives
            ' GetStartAddress the whole text.
            m_nPC = GetStartAddress(szInstruction & szArgument)
            Return AssemblyError.NoError
        End If

        Dim bParenthesised As Boolean = False

        ' All parentheses are removed so that a bare name such as "(vector)" can match a variable
        ' or label. Afterwards one pair is wrapped around the whole argument again.
        If szArgument.StartsWith("(") Then
            szArgument = szArgument.Replace("(", "")
            szArgument = szArgument.Replace(")", "")
            bParenthesised = True
        End If

        Dim bHasBNConst As Boolean = False
        Dim nVarIndex As Integer = 0
        ' Only an argument that equals a variable name exactly is replaced. Immediate variables
        ' gain a "#" prefix, and the first match wins.
        For Each cv In cVars
            If StringsEqual(szArgument, cv.GetVarname) Then
                szArgument = Replace(szArgument, cv.GetVarname, cv.Value, 1, -1, CompareMethod.Text)
                cVars(nVarIndex).Resolved = True

                If cv.Immediate = True Then
                    szArgument = "#" & szArgument
                End If

                bHasBNConst = True
                Exit For
            End If
            nVarIndex += 1
        Next

        Dim nOrgLabelAddress As Integer = 0

        ' Labels are checked only if no variable matched. They must equal the argument and carry
        ' the current scope, which in practice means locals of the current global label.
        If bHasBNConst = False And szArgument <> "" Then

            For Each cl In cLabels
                If szArgument = cl.GetLabel And cl.Scope = m_szCurrentScope Then

                    szArgument = Replace(szArgument, cl.GetLabel, CStr(cl.GetAddress), 1, -1, CompareMethod.Text)

                    ' A relocated label adds its delta and passes it on. Address 4096 with
                    ' RelocScope 512 becomes "4608", and nOrgLabelAddress becomes 512.
                    If cl.RelocScope <> 0 Then
                        Dim tmp As Integer = Convert.ToInt32(szArgument)
                        tmp = tmp + cl.RelocScope
                        nOrgLabelAddress = cl.RelocScope
                        szArgument = tmp.ToString
                    End If

                    bHasBNConst = True
                    Exit For
                End If
            Next
        End If

        If bParenthesised = True Then
            szArgument = "(" & szArgument & ")"
        End If

        '' handle instructions
        If bArg = False Then

            tOp.bValid = True

            bArgAsInstruction = False

            Dim bCanOptFirstOp As Boolean = False
            Dim bCanOptSecondOp As Boolean = False

            ' The member flags are cleared before the call and then copied into the locals. The
            ' ByRef locals passed to the call are overwritten by these member values.
            m_bCanRelocateFirstOp = False
            m_bCanRelocateSecondOp = False

            Dim nErrCode As Integer = GetAddressModeAndOperandStatus(szInstruction, szArgument, tOp, bCanOptFirstOp, bCanOptSecondOp, nOrgLabelAddress)

            bCanOptFirstOp = m_bCanRelocateFirstOp
            bCanOptSecondOp = m_bCanRelocateSecondOp

            ' A negative result is an error code. Any other value is the addressing mode used to
            ' pick the opcode entry.
            If nErrCode < 0 Then Return nErrCode

            Dim nAddrMode As Integer = nErrCode

            nError = FindInstruction(szInstruction, nAddrMode, tEntry)
            If nError <> AssemblyError.NoError Then Return nError

            ' The 16-bit limit is checked before anything is pushed, so an overflowing line emits
            ' no bytes.
            If m_nPC > 65535 Then
                Return AssemblyError.PCOverflow
            End If

            ' The opcode goes first, then the operand bytes with the low byte before the high
            ' byte, as byByteCount for the mode requires.
            Push(tEntry.byOpcode, False)

            Select Case tEntry.byByteCount

                Case 2

                    Push(tOp.byLOByte, False)
                    ' m_nInstAddress is taken from m_nPC after the operand bytes have been pushed.
                    m_nInstAddress = m_nPC + 1

                Case 3

                    Push(tOp.byLOByte, False)
                    Push(tOp.byHIByte, False)
                    m_nInstAddress = m_nPC + 2
            End Select

            Return AssemblyError.NoError

        Else

            '' handle instruction args - no opcodes eg. text
            Select Case szInstruction

                ' Matching is case-insensitive, so "BYTE" and "Dcb" dispatch like "byte" and
                ' "DCB".
                Case "funcw"

                    Return PushFunctionWords(szArgument)

                Case "func"

                    Return PushFunctionBytes(szArgument)

                Case "byte"

                    Return PushByteSequence(szArgument, False, False)

                Case "bytes"

                    Return Me.PushBytesSequence(szArgument)

                Case "text"

                    Return PushByteSequence(szArgument, True, False)

                Case "null"

                    Return PushTextSequence(szArgument, TextPushOption.AppendZero)

                Case "ptext"

                    Return PushTextSequence(szArgument, TextPushOption.PrependSize)

                Case "word"

                    Return PushWordSequence(szArgument, False)

                Case "words"

                    Return PushWordsSequence(szArgument)

                Case "fltp"

                    Return PushFloatSequence(szArgument)

                Case "bits"

                    Return PushBitsSequence(szArgument)

                Case "DCB"

                    Return PushByteSequence(szArgument, False, True)

                Case "DCW"

                    Return PushWordSequence(szArgument, True)

                ' Any directive name outside these cases emits nothing and returns NoError.
                Case Else

            End Select

        End If

        Return AssemblyError.NoError

    End Function

    ''' <summary>
    ''' Checks only that the digits parse as a 32-bit integer in the base its prefix selects. The
    ''' parsed value is thrown away, and no byte range is enforced.
    ''' </summary>
    Private Function IsValidOperand(szOperand As String) As Integer

        ' in the case of incorrect data formatting...

        szOperand = szOperand.Replace("#", "")
        ' The "#", "<" and ">" markers are removed everywhere in the string, not only at its
        ' start.
        szOperand = szOperand.Replace(">", "")
        szOperand = szOperand.Replace("<", "")

        Dim nRadix As Integer = 0
        ' "$" selects hex, "@" octal and "%" binary; no prefix means decimal. "$1F" parses, while
        ' "$1G" fails.
        Select Case szOperand(0)
            Case "$"c : nRadix = 1 : szOperand = szOperand.Replace("$", "")
            Case "@"c : nRadix = 2 : szOperand = szOperand.Replace("@", "")
            Case "%"c : nRadix = 3 : szOperand = szOperand.Replace("%", "")
        End Select

        Dim bInvalid As Boolean = False

        ' Any parse failure, including overflow past 32 bits, becomes ImmediateOpBoundsError.
        Try

            If bInvalid = False Then
                Select Case nRadix

                    Case 0 : Convert.ToInt32(szOperand, 10)
                    Case 1 : Convert.ToInt32(szOperand, 16)
                    Case 2 : Convert.ToInt32(szOperand, 8)
                    Case 3 : Convert.ToInt32(szOperand, 2)

                End Select
            End If
        Catch ex As Exception
            Return AssemblyError.ImmediateOpBoundsError
        End Try

        Return AssemblyError.NoError

    End Function

    ''' <summary>
    ''' func low,high,step,expression pushes one result per value of x. "func 0,3,1,x*2" pushes 0,
    ''' 2, 4 and 6.
    ''' </summary>
    Private Function PushFunctionBytes(szSeq As String) As Integer

        ' The split is on every comma, so the expression itself may not contain commas.
        Dim params As String() = szSeq.Split(New Char() {","c})
        If params.Count <> 4 Then Return AssemblyError.FuncArgCountError

        '' preserve these values
        Dim nLow As Integer = Convert.ToInt32(params(0))
        ' The bounds and the step must be plain decimal, since Convert.ToInt32 throws on any other
        ' form, such as a "$" prefix.
        Dim nHigh As Integer = Convert.ToInt32(params(1))
        Dim nStep As Integer = Convert.ToInt32(params(2))
        Dim szFunction As String = Trim(params(3))

        Dim mp As New MathParserNet.Parser

        Dim bFloat As Boolean = False
        Dim nResult As Integer

        ' If low is above high with a positive step, nothing is pushed.
        For n = nLow To nHigh Step nStep
            mp.AddVariable("x", n)

            If bFloat Then
                nResult = mp.SimplifyDouble(szFunction)
            Else
                ' Results are rounded to the nearest integer using the parser's
                ' RoundToNearesHalfInt0Away mode.
                nResult = mp.SimplifyInt(szFunction, MathParserNet.Parser.RoundingMethods.RoundToNearesHalfInt0Away)
            End If

            ' x is removed after each value so it can be added again on the next pass of the loop.
            mp.RemoveVariable("x")

            Push(nResult, False)
        Next

        Return AssemblyError.NoError

    End Function

    ''' <summary>
    ''' Works like func but emits 16-bit words, low byte first.
    ''' </summary>
    Private Function PushFunctionWords(szSeq As String) As Integer

        Dim params As String() = szSeq.Split(New Char() {","c})
        If params.Count <> 4 Then Return AssemblyError.FuncArgCountError

        '' preserve these values
        Dim nLow As Integer = Convert.ToInt32(params(0))
        Dim nHigh As Integer = Convert.ToInt32(params(1))
        Dim nStep As Integer = Convert.ToInt32(params(2))
        Dim szFunction As String = Trim(params(3))

        Dim mp As New MathParserNet.Parser

        Dim bFloat As Boolean = False
        Dim nResult As Integer

        For n = nLow To nHigh Step nStep
            mp.AddVariable("x", n)

            If bFloat Then
                nResult = mp.SimplifyDouble(szFunction)
            Else
                nResult = mp.SimplifyInt(szFunction, MathParserNet.Parser.RoundingMethods.RoundToNearesHalfInt0Away)
            End If

            mp.RemoveVariable("x")

            ' The masks keep 16 bits in two's complement. 0x1234 pushes 0x34 then 0x12, and -1
            ' pushes 0xFF then 0xFF.
            Push(CByte(nResult And &HFF), False)
            Push(CByte((nResult And &HFF00) >> 8), False)
        Next

        Return AssemblyError.NoError

    End Function

    ''' <summary>
    ''' Each comma-separated entry either reserves a run of zero bytes or, written as value*count,
    ''' repeats one byte value. Entries are pushed in order, so a failing entry returns after
    ''' earlier entries are already emitted.
    ''' </summary>
    Private Function PushBytesSequence(szSeq As String) As Integer
        Dim params As String() = szSeq.Split(New Char() {","c})

        For n = 0 To params.Count - 1
            params(n) = Trim(params(n))
        Next

        '' data can be symbol or numeric
        For Each szParam As String In params

            ' A plain number is a byte count: "bytes 3" pushes three zeros. A count of zero or
            ' less pushes nothing.
            If IsNumeric(szParam) Then
                Dim nByte As Integer = Val(szParam)

                For m = 1 To nByte
                    Push(0, False)
                Next

            Else
                ' Of the operators, only "*" is accepted. "+", "-" and "/" all return
                ' FuncArgCountError.
                If InStr(szParam, "+") > 0 Or InStr(szParam, "-") > 0 Or InStr(szParam, "/") > 0 Or InStr(szParam, "*") > 0 Then

                    Dim szElements(0 To 1) As String
                    szElements(0) = ""
                    szElements(1) = ""

                    If InStr(szParam, "+") > 0 Then
                        Return AssemblyError.FuncArgCountError
                    End If

                    If InStr(szParam, "-") > 0 Then
                        Return AssemblyError.FuncArgCountError
                    End If

                    If InStr(szParam, "*") > 0 Then
                        ' Only the first two pieces are used. "$FF*4" repeats the value of "$FF"
                        ' four times.
                        szElements = Split(szParam, "*")
                    End If

                    If InStr(szParam, "/") > 0 Then
                        Return AssemblyError.FuncArgCountError
                    End If

                    Dim szValue As String = szElements(0)
                    Dim szCount As String = szElements(1)

                    ' "*4" and "$FF*" are rejected because one side is empty.
                    If szValue = "" Or szCount = "" Then
                        Return AssemblyError.ArgumentError
                    End If

                    Dim nByte As Integer = 0
                    Dim nNum As Integer = 0

                    ' Each side is looked up as a variable or label first, then read as a literal
                    ' with its radix prefix.
                    If GetVarLabelValue(szValue, nByte) = False Then
                        nByte = GetValueWithBase(szValue)
                    End If

                    If GetVarLabelValue(szCount, nNum) = False Then
                        nNum = GetValueWithBase(szCount)
                    End If

                    For m = 1 To nNum
                        Push(nByte, False)
                    Next

                Else
                    Dim nByte As Integer = 0

                    ' A bare symbol is a byte count, like a plain number, so its value decides how
                    ' many zeros are reserved.
                    If GetVarLabelValue(szParam, nByte) = False Then
                        nByte = GetValueWithBase(szParam)
                    End If

                    For m = 1 To nByte
                        Push(0, False)
                    Next
                End If
            End If
        Next

        Return AssemblyError.NoError
    End Function

    ''' <summary>
    ''' Reads one brace code at the start of szCode, such as "{NAME}", "{NAME*n}", a numeric code,
    ''' or the star forms. It fills byCodes with the code repeated n times and returns the text
    ''' after the closing brace. On failure it sets m_bPrgError and returns "ERROR".
    ''' </summary>
    Private Function GetControlCodes(szCode As String, ByRef byCodes As List(Of Byte)) As String

        byCodes.Clear()

        Dim bLBrace As Boolean = False
        Dim bRBrace As Boolean = False
        Dim bModifier As Boolean = False
        Dim nCodeCount As Integer = 1
        Dim szCount As String = ""
        Dim szCtrlStar As String = ""
        Dim nScreenCode As Integer
        Dim bCount As Boolean

        ' Star forms are parsed separately. A failed parse jumps to the error check with bLBrace
        ' set.
        If szCode.StartsWith("{*") = True Then
            bLBrace = ParseStarCodeString(szCode, szCtrlStar, szCount)
            If bLBrace = False Then GoTo skiploop
            GoTo checkerror
        End If

        Do

            ' Each pass drops the character handled last, so the opening brace is dropped on the
            ' first pass. Trace "{RED*3}rest": the name collects "RED", the count collects "3",
            ' and "rest" is left.
            szCode = Strings.Right(szCode, szCode.Length - 1)

            ' Running out of text before a "}" skips the name lookup. bCount is still False at
            ' that point, so an unterminated code fails.
            If szCode.Length = 0 Then GoTo checkerror

            Dim ch As Char = szCode(0)

            ' After a "*", only digits and "}" may follow. Any other character sets bLBrace, which
            ' serves here as the error flag.
            If bModifier = True Then
                Select Case ch

                    Case "}"c

                        bRBrace = True
                        szCode = Strings.Right(szCode, szCode.Length - 1)

                        If szCode.Length = 0 Then Exit Do

                        ch = szCode(0)

                    Case "0"c To "9"c : szCount += ch
                    Case Else : bLBrace = True ' unexpected chars
                End Select
            Else

                Select Case ch

                    ' The "}" is removed here so that the returned remainder starts just after the
                    ' code.
                    Case "}"c

                        bRBrace = True
                        szCode = Strings.Right(szCode, szCode.Length - 1)

                        If szCode.Length = 0 Then Exit Do

                        ch = szCode(0)

                    ' Continue Do goes to the Loop Until test. The next pass then drops the "*".
                    Case "*"c

                        bModifier = True
                        Continue Do ' don't add the "*" to the token result yet

                    Case Else

                        szCtrlStar += ch
                End Select
            End If

        Loop Until bLBrace = True Or bRBrace = True Or szCode.Length = 0

skiploop:

        ' A missing count means one copy.
        If szCount <> "" Then
            nCodeCount = Convert.ToInt32(szCount)
        Else
            nCodeCount = 1
        End If

        nScreenCode = 0
        bCount = True

        ' One leading brace is dropped if the collected name still starts with one.
        If szCtrlStar.StartsWith("{") Then
            szCtrlStar = szCtrlStar.Remove(0, 1)
        End If

        ' A named code is tried first. A negative result means the name is unknown.
        nScreenCode = m_oBasic.ValidScreenCode(szCtrlStar)

        If nScreenCode < 0 Then

            ' An unknown name is accepted only as a decimal number from 0 to 255. "{147}" yields
            ' one byte of 147.
            If IsNumeric(szCtrlStar) Then
                nScreenCode = Convert.ToInt32(szCtrlStar)

                If nScreenCode < 0 Or nScreenCode > &HFF Then
                    bCount = False
                Else
                    bCount = True
                End If
            Else
                bCount = False
            End If

        End If

checkerror:

        If bCount = False Or bLBrace = True Then
            frmMain.m_bPrgError = True
            Return "ERROR"
        End If

        ' The same code is added nCodeCount times, so a count of 0 adds nothing but still returns
        ' the remainder.
        Do While nCodeCount > 0
            byCodes.Add(nScreenCode)
            nCodeCount -= 1
        Loop

        Return szCode

    End Function

    ''' <summary>
    ''' Returns False on success and True on failure. On success szLine loses the star code,
    ''' szControlCode becomes "*", and the multiplier is returned as text.
    ''' </summary>
    Public Function ParseStarCodeString(ByRef szLine As String, ByRef szControlCode As String, ByRef szControlCodeMultiplier As String) As Boolean

        Try
            Dim i As Integer = 0
            Dim pos As Integer = 1

            Dim q As String = szLine

            ' Counts "*" characters from index 1 until a "}" or the second-to-last character.
            ' "{*}" counts 1 and "{**5}" counts 2.
            Do

                If q(pos) = "*" Then i += 1

                pos += 1
            Loop Until pos = q.Length - 1 Or q(pos) = "}"

            Dim removeCount As Integer = 0

            Select Case i
                ' One star means a single "*" code, and the three characters "{*}" are removed.
                Case 1 : szControlCodeMultiplier = "1" : removeCount = 3
                Case 2

                    ' Two stars mean a count follows. For "{**5}x" the count is "5", nEndPos is 2,
                    ' and 5 characters are removed, leaving "x".
                    q = q.Replace("{**", "")
                    Dim nEndPos As Integer = InStr(q, "}")
                    If nEndPos = 0 Then Return True

                    q = Strings.Left(q, nEndPos - 1)
                    szControlCodeMultiplier = q
                    removeCount = nEndPos + 3
                ' Any other number of stars is a parse failure.
                Case Else : Return True
            End Select

            szLine = Right(szLine, szLine.Length - removeCount)
            szControlCode = "*"

            Return False
        Catch ex As Exception
            ' Index errors on short input, such as "{*" at the end of the text, are reported as
            ' failure.
            Return True
        End Try

    End Function

End Class
