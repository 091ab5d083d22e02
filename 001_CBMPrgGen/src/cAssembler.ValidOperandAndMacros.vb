' Turns assembler source text into numbers and macro records for the cAssembler class.
' ValidOperand turns a hex, decimal, label or variable operand into a one- or two-byte value, and
' GetStartAddress reads the load address from a '*' or '@' line. ScanForLabelsAndVars
' pre-registers label and variable names with a zero value, and ExtractMacroDefinitions collects
' defm...endm blocks into m_cMacros, using MacroExists to detect duplicates. The pass number
' matters: labels resolve only from pass 2 on, while macros are gathered only in pass 1. Option
' Compare Text makes the = string comparisons here case-insensitive.
Option Compare Text

Imports System
Imports System.Convert
Imports System.Collections.Generic
Imports System.Threading.Thread
Imports System.Windows.Forms

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Math

Imports FastColoredTextBoxNS

Partial Public Class cAssembler



    '~~~~~~~~~~~~~~~~~~

    '==================================================================================
    Private Function ValidOperand(
        ByVal szOperand As String,
        ByVal nBytes As Integer,
        ByRef sOperand As Constants.tOperand) As Integer

        ' Returns the operand value, or an ErrNo code on failure, and writes the encoded bytes
        ' into sOperand. A leading '<' selects the low byte and '>' the high byte, and Replace
        ' strips every occurrence of that sign, not only the first.
        szOperand = VB.Trim(szOperand)
        Dim bLowByteIndicator As Boolean = False
        Dim bHiByteIndicator As Boolean = False
        If szOperand.StartsWith("<") Then
            szOperand = szOperand.Replace("<", "")
            bLowByteIndicator = True
        ElseIf szOperand.StartsWith(">") Then
            szOperand = szOperand.Replace(">", "")
            bHiByteIndicator = True
        End If
        Try
            Dim nStrPos As Int32 = 0
            Dim szHexOprnd As String
            Dim nIntOprnd As Integer
            If szOperand.StartsWith("$") Then
                szHexOprnd = szOperand.Replace("$", "")
                ' Hex text after '$' is parsed in base 16 and stored back as decimal text, which
                ' CInt then reads: "$1F" becomes "31" and then 31. Bad hex digits raise
                ' FormatException and end in BoundaryError.
                szHexOprnd = Convert.ToInt32(szHexOprnd, 16)

                nIntOprnd = CInt(szHexOprnd)
            Else
                szHexOprnd = szOperand
                If IsNumeric(szHexOprnd) Then
                    nIntOprnd = CInt(szHexOprnd)
                    If m_cPrograms(m_nCurrentPrg).m_nRelocDelta <> 0 Then

                    End If
                Else

                    ' Labels are only looked up from pass 2 onward; a found label value is shifted
                    ' by the current program's m_nRelocDelta.
                    If m_nPass >= 2 Then
                        Dim nLabel As Int32 = FindLabel(szHexOprnd, nStrPos)
                        If nLabel >= 0 Then
                            nIntOprnd = nLabel
                            If m_cPrograms(m_nCurrentPrg).m_nRelocDelta <> 0 Then
                                nIntOprnd += m_cPrograms(m_nCurrentPrg).m_nRelocDelta
                            End If
                        Else
                            ' FindVariable signals a miss with the text "VARNOTFOUND"; a found
                            ' value that is negative is also reported as an unknown symbol.
                            Dim szVarValue As String = FindVariable(szHexOprnd, False)
                            If szVarValue <> "VARNOTFOUND" Then
                                Dim nVarValue As Int32 = Convert.ToInt32(szVarValue)
                                If nVarValue >= 0 Then
                                    nIntOprnd = nVarValue
                                Else
                                    Return ErrNo.UnknownLabelOrSymbol
                                End If
                            Else
                                Return ErrNo.UnknownLabelOrSymbol
                            End If
                        End If
                    Else
                        ' In pass 1 an unresolved name yields 0 with both bytes set to &HFF, which
                        ' lets the instruction be encoded at full width before labels are known.
                        sOperand.byHIByte = &HFF
                        sOperand.byLOByte = &HFF
                        Return 0
                    End If
                End If
            End If
            ' With '<' the result is masked to one byte: 0x1234 gives byLOByte 0x34, byHIByte 0
            ' and a return of 0x34.
            If bLowByteIndicator Then
                sOperand.byHIByte = 0
                sOperand.byLOByte = nIntOprnd And &HFF
                nIntOprnd = nIntOprnd And &HFF
                Return nIntOprnd
            ElseIf bHiByteIndicator Then
                ' With '>' the high byte goes into byLOByte (0x1234 gives 0x12), but the return
                ' value stays the unmasked operand. A value above &HFFFF makes CByte overflow,
                ' which returns BoundaryError.
                sOperand.byLOByte = CByte(nIntOprnd >> 8)
                sOperand.byHIByte = 0
                Return nIntOprnd
            End If

            ' Negative values are folded into two's complement for the target width. With one
            ' byte, -1 becomes 255 + (-1) + 1 = 255 and -128 becomes 128; with two bytes, -1
            ' becomes 65535.
            If nBytes = 1 Then
                If nIntOprnd < 0 Then
                    nIntOprnd = 255 + nIntOprnd + 1
                End If
            Else
                If nIntOprnd < 0 Then
                    nIntOprnd = 65535 + nIntOprnd + 1
                End If

            End If

            If nBytes = 1 Then
                ' One-byte operands must end up in 0..255, so 256 is a BoundaryError, and so is
                ' -300, which folds to -44.
                If nIntOprnd < 0 Or nIntOprnd > 255 Then
                    Return ErrNo.BoundaryError
                End If
                sOperand.byLOByte = CByte(nIntOprnd)
            Else
                If (nIntOprnd < -65535 Or nIntOprnd > 65535) Then
                    Return ErrNo.BoundaryError
                End If
                ' Two-byte values are split into high and low parts: $1234 (4660) gives byHIByte
                ' &H12 and byLOByte &H34, and 4660 is returned.
                sOperand.byHIByte = CByte((nIntOprnd >> 8) And &HFF)
                sOperand.byLOByte = CByte(nIntOprnd And &HFF)
            End If
            Return nIntOprnd
        Catch InvCastEx As InvalidCastException
            Return ErrNo.BoundaryError
        Catch IndexOutOfRangeEx As IndexOutOfRangeException
            Return ErrNo.BoundaryError
        Catch ArgOutOfRangeEx As ArgumentOutOfRangeException
            Return ErrNo.BoundaryError
        Catch FormatEx As FormatException
            Return ErrNo.BoundaryError
        Catch OverflowEx As OverflowException
            Return ErrNo.BoundaryError
        End Try
    End Function
    Private Function ValidValue(ByRef szValue As String, ByRef nAssemblyError As Integer) As Boolean
        ' Accepts every value; neither ByRef argument is read or changed.
        Dim bIsValid = True
        Return bIsValid
    End Function
    Private Function StripTabChars(szLine As String) As String

        Dim szTmpLine As String
        If szLine IsNot Nothing Then
            ' Tabs become single spaces; a Nothing line becomes an empty string, so callers can
            ' use string methods on the result.
            szTmpLine = szLine.Replace(vbTab, " ")
        Else
            szTmpLine = ""
        End If
        StripTabChars = szTmpLine
    End Function
    Public Function GetStartAddress(ByVal szLine As String) As Integer
        Dim szStartAddr As String
        Dim nStartAddr As Integer
        ' Returns the start address in 0..&HFFFF and sets m_bGotStartAddress, or returns -4 for an
        ' empty line, bad syntax or an out-of-range value. Spaces are removed before the marker is
        ' searched.
        Dim szTestLine As String = VB.Trim(szLine)
        szTestLine = VB.Replace(szTestLine, " ", "")
        szTestLine = StripTabChars(szTestLine)
        If szLine = "" Then
            Return -4
        End If
        ' Anything from the first ';' on is a comment and is dropped.
        Dim nStrPos As Int32 = szTestLine.IndexOf(";")
        If nStrPos <> -1 Then szTestLine = VB.Trim(VB.Left(szTestLine, nStrPos))
        Try
            ' The address marker is '*', or '@' when there is no '*'; InStr is 1-based and returns
            ' 0 when neither is present.
            nStrPos = InStr(szTestLine, "*", CompareMethod.Text)
            If nStrPos = 0 Then
                nStrPos = InStr(szTestLine, "@", CompareMethod.Text)
            End If
            ' Index nStrPos + 1 is two characters past the marker's 1-based position, which skips
            ' one separator such as '='. For "*=$C000", nStrPos is 1 and index 2 holds '$'; Right
            ' then takes 7 - 1 - 2 = 4 characters, "C000", giving 49152.
            If szTestLine(nStrPos + 1) = "$" Then
                szStartAddr = VB.Right(szTestLine, Len(szTestLine) - nStrPos - 2)
                nStartAddr = Convert.ToInt32(szStartAddr, 16)
            Else
                'Find the start address value, make sure there is no whitespace
                If nStrPos > 0 Then
                    ' Without '$' the marker and one separator are cut, so "*=4096" keeps "4096";
                    ' with no marker at all the whole line is taken.
                    szStartAddr = VB.Right(szTestLine, Len(szTestLine) - nStrPos - 1)
                Else
                    szStartAddr = VB.Right(szTestLine, Len(szTestLine))
                End If

                'its possible the rest of the line has a variable
                'that points to the start address, check for that
                If FindVariableValue(szStartAddr, nStartAddr) = False Then
                    ' The text is first tried as a variable name through FindVariableValue and is
                    ' only read as a decimal by CInt when no variable matches. A non-numeric name
                    ' then raises InvalidCastException and gives -4.
                    nStartAddr = CInt(szStartAddr)
                End If
            End If


            If nStartAddr < 0 Or nStartAddr > &HFFFF Then
                Return -4
            Else
                m_bGotStartAddress = True
                Return nStartAddr
            End If
        Catch cast As InvalidCastException
            Return -4
        Catch outOfRange As IndexOutOfRangeException
            Return -4
        Catch argOutOfRange As ArgumentOutOfRangeException
            Return -4
        Catch format As FormatException
            Return -4
        Catch overFlow As OverflowException
            Return -4
        End Try
    End Function
    Private Sub ScanForLabelsAndVars()
        ' Rebuilds cLabels and cVars from the active text of the project's current source, so
        ' names from a previous scan do not linger.
        Dim szLineArray() As String = MiscFunctions.GetActiveText(frmMain.m_project.CurrentSource)
        Dim szLine As String
        Dim szVar As String = ""
        Dim nStrPos As Int32
        cLabels.Clear()
        cVars.Clear()
        For Each szLine In szLineArray
            nStrPos = szLine.IndexOf(";")
            ' IndexOf is 0-based, so Left with that count keeps exactly the text before ';'. A
            ' line that held only a comment becomes empty and is skipped.
            If Not nStrPos = -1 Then szLine = VB.Left(szLine, nStrPos)
            If Not szLine = "" Then
                szLine = szLine.Replace(vbTab, " ")
                ' Only lines starting in column one define names. Indented lines are skipped, as
                ' are lines starting with '*', the start-address form read by GetStartAddress.
                If szLine.Chars(0) <> " " And szLine.Chars(0) <> "*" Then
                    ' A '=' makes the line a variable, registered under the trimmed text before
                    ' '=' with value "0"; "SCREEN = $0400" registers SCREEN.
                    nStrPos = InStr(szLine, "=", CompareMethod.Text)
                    If nStrPos > 0 Then
                        szVar = Trim(VB.Left(szLine, nStrPos - 1))
                        AddVar(szVar, "0")
                    Else
                        ' Otherwise the first word is a label, added with address 0 in the current
                        ' scope and source file; "LOOP LDA #1" registers LOOP.
                        nStrPos = InStr(szLine, " ", CompareMethod.Text)
                        If nStrPos > 0 Then
                            szVar = VB.Trim(VB.Left(szLine, nStrPos))
                        Else
                            szVar = VB.Trim(szLine)
                        End If
                        If szVar <> "" Then
                            cLabels.Add(New cLabel(szVar, 0, m_szCurrentScope, m_oCurrentAssemblySource.FileName, 0, False))
                        End If
                    End If
                End If
            End If
        Next szLine
    End Sub
    Private Function MacroExists(ByVal szMacroName As String, ByRef oSearchMacro As cMacro) As Boolean
        ' Returns the first macro whose name matches, handing it back through oSearchMacro; Option
        ' Compare Text makes the match case-insensitive. oSearchMacro is left untouched on a miss.
        For Each mcro As cMacro In m_cMacros
            If mcro.Name.ToLower = szMacroName Then
                oSearchMacro = mcro
                Return True
            End If
        Next
        Return False
    End Function
    Private Function MacroExists(ByVal bGlobalMacros As Boolean, ByVal szFile As String, ByVal szMacroName As String) As Boolean
        Dim bFound As Boolean = False

        szMacroName = szMacroName.ToLower

        ' With bGlobalMacros set, a macro of that name in any file counts.
        If bGlobalMacros Then
            For Each mcro As cMacro In m_cMacros
                If mcro.Name.ToLower = szMacroName Then
                    Return True
                End If
            Next
        Else
            ' A name ending in '$' is matched in any file, while other names only match a macro
            ' defined in szFile. ExtractMacroDefinitions gives names containing '$' the global
            ' scope.
            If szMacroName.EndsWith("$") Then
                For Each mcro As cMacro In m_cMacros
                    If mcro.Name.ToLower = szMacroName Then
                        Return True
                    End If
                Next
            Else
                For Each mcro As cMacro In m_cMacros
                    If mcro.Name.ToLower = szMacroName And szFile = mcro.FileDefinedIn Then
                        Return True
                    End If
                Next
            End If
        End If
        ' bFound is never set, so reaching this line means no match was found.
        Return bFound
    End Function
    'Scan the entire program for any macro definitions
    Private Function ExtractMacroDefinitions(ByRef szLines() As String) As Collection
        Dim bInMacroDefinitionStarted As Boolean = False
        Dim bMacroDefinitionEnded As Boolean = False
        Dim colMacroErrors As Collection = New Collection
        Dim nCodeLineNr As Int32 = 1
        Dim sCurrentMacro As cMacro
        Dim szSavedMacroName As String = ""
        Dim bInMacro As Boolean = False
        Dim nMacroNameLine As Integer = 1
        Dim szSourceFile As String = m_oCurrentAssemblySource.FileName
        Dim bDuplicateMacro As Boolean = False
        Try
            ' Macros are collected only in pass 1; later passes get an empty error collection and
            ' leave m_cMacros as built.
            If m_nPass > 1 Then
                colMacroErrors.Clear()
                Return colMacroErrors
            End If
            For Each szSourceLine As String In szLines

                ' Pumping the message loop on each line keeps the UI responsive and lets a cancel
                ' through frmMain.m_bCancelBuild be seen. A cancel discards the gathered errors
                ' and returns only error -42.
                Application.DoEvents()
                If frmMain.m_bCancelBuild Then
                    colMacroErrors.Clear()
                    colMacroErrors.Add(New cMacroError(-42, 0, szSavedMacroName, szSourceFile), vbNullString)
                    Return colMacroErrors
                End If

                ' Comment lines are skipped, but nCodeLineNr still advances at the bottom of the
                ' loop, so reported numbers stay aligned with szLines.
                If Not LTrim(szSourceLine).StartsWith(";") Then

                    szSourceLine = szSourceLine.ToLower
                    ' A "##" line switches the current file name: after removing "##", everything
                    ' up to and including the first '}' is cut, and the rest names the file. The
                    ' name is lowercase because the whole line was lowered.
                    If szSourceLine.StartsWith("##") Then
                        szSourceFile = VB.Replace(szSourceLine, "##", "")
                        Dim nPos As Int32 = InStr(szSourceFile, "}")
                        Dim szRemove As String = VB.Left(szSourceFile, nPos)
                        szSourceFile = szSourceFile.Replace(szRemove, "")
                    End If
                    Dim bIsMacroDefinitionStart As Boolean = szSourceLine.StartsWith("defm", StringComparison.InvariantCultureIgnoreCase)
                    ' A defm inside an unfinished definition is reported as -33 against the line
                    ' of the open macro's name.
                    If (bIsMacroDefinitionStart) And (bInMacroDefinitionStarted) Then
                        colMacroErrors.Add(New cMacroError(-33, nMacroNameLine, szSavedMacroName, szSourceFile), vbNullString)
                    ElseIf (bIsMacroDefinitionStart) Then
                        bInMacroDefinitionStarted = True
                        bMacroDefinitionEnded = False
                        bDuplicateMacro = False
                        ' The comment is stripped, whitespace collapsed and "defm" removed,
                        ' leaving the name and possibly code; "defm inc16 lda #0" leaves "inc16
                        ' lda #0".
                        szSavedMacroName = MiscFunctions.StripAssemblyREM(szSourceLine)
                        szSavedMacroName = MiscFunctions.ReplaceMultipleWhiteSpaces(szSavedMacroName)
                        szSavedMacroName = VB.Trim(szSavedMacroName.Replace("defm", ""))
                        sCurrentMacro = New cMacro(szSourceFile, szSavedMacroName)

                        'A macro definition my have 1 or more code lines after the defm statement. its possible 
                        'to just continue building the source without the defm statement, so in that case we add those
                        'codelines to the source

                        Dim MacroCodeLine() = szSavedMacroName.Split(New [Char]() {" "c})
                        ' When text follows the name, the first word becomes the macro name and
                        ' the rest, with its leading space, becomes the macro's first code line.
                        If MacroCodeLine.Count > 1 Then
                            Dim SourceLineCode As String = szSavedMacroName.Substring(MacroCodeLine(0).Length)
                            ' A name already defined in this file (or anywhere, for a name ending
                            ' in '$') is reported as -34 and marked duplicate. Its body is still
                            ' read, but the macro is not stored.
                            If MacroExists(False, szSourceFile, MacroCodeLine(0)) Then
                                colMacroErrors.Add(New cMacroError(-34, nCodeLineNr, szSavedMacroName, szSourceFile), vbNullString)
                                bDuplicateMacro = True
                            Else
                                sCurrentMacro = New cMacro(szSourceFile, VB.Trim(MacroCodeLine(0)))
                                sCurrentMacro.AddCode(SourceLineCode)
                            End If

                        Else
                            If MacroExists(False, szSourceFile, MacroCodeLine(0)) Then
                                colMacroErrors.Add(New cMacroError(-34, nCodeLineNr, szSavedMacroName, szSourceFile), vbNullString)
                                bDuplicateMacro = True
                            Else
                                sCurrentMacro = New cMacro(szSourceFile, szSavedMacroName)
                            End If


                        End If

                        ' From here every following line up to endm is added to this macro as
                        ' code.
                        bInMacro = True
                        nMacroNameLine = nCodeLineNr
                        sCurrentMacro.NameLineNumber = nMacroNameLine
                    ElseIf (bInMacro And Not szSourceLine.Trim.StartsWith("endm", StringComparison.InvariantCultureIgnoreCase)) Then

                        'Code lines inside a macro definition belong to the macro
                        sCurrentMacro.AddCode(szSourceLine)

                    End If
                    Dim bIsMacroDefinitionEnd As Boolean = szSourceLine.Trim.StartsWith("endm", StringComparison.InvariantCultureIgnoreCase)
                    ' An endm with no open definition is reported as -32, numbered one line above
                    ' the endm.
                    If (bIsMacroDefinitionEnd) And (Not bInMacroDefinitionStarted) Then
                        colMacroErrors.Add(New cMacroError(-32, nCodeLineNr - 1, szSavedMacroName, szSourceFile), vbNullString)

                    ElseIf (bIsMacroDefinitionEnd) Then
                        ' Names containing '$' get the global scope marker; others are tied to the
                        ' file they were defined in, which the file-scoped MacroExists check
                        ' compares against.
                        If sCurrentMacro.Name.Contains("$") Then
                            sCurrentMacro.Scope = "~!~GLOBAL~!~"
                        Else
                            sCurrentMacro.FileDefinedIn = szSourceFile
                        End If
                        If Not bDuplicateMacro Then m_cMacros.Add(sCurrentMacro)

                        bMacroDefinitionEnded = True
                        bInMacroDefinitionStarted = False
                        bInMacro = False
                    End If
                End If
                nCodeLineNr += 1
            Next szSourceLine
            ' A definition still open when the input ends is reported as -33, numbered two lines
            ' before its defm line.
            If (Not bMacroDefinitionEnded) And (bInMacroDefinitionStarted) Then
                colMacroErrors.Add(New cMacroError(-33, nMacroNameLine - 2, szSavedMacroName, szSourceFile), vbNullString)
            End If
        Catch ex As Exception
            ' Any other exception ends the scan early, and the errors gathered so far are still
            ' returned.
            Debug.WriteLine("Error")
        End Try
        Return colMacroErrors
    End Function
End Class
