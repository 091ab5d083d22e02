' Holds the assembler's diagnostic dumps and the handlers for source directives, all working on
' the shared state of the partial Assembler65816 class. ParseDirectives matches a directive's
' leading keyword and hands the text to one Parse routine. Each routine strips any trailing ";"
' comment, reads its argument and updates assembler state such as the program counter, program
' size, the include stack or the debug options. Routines return NO_ERROR or a negative error code,
' and ParseDirectives passes any code below NO_ERROR straight back. Option Compare Text makes "="
' and the InStr and Replace calls here ignore case, so "ALIGN" and "align" are both removed.
Option Compare Text

Imports System.IO
Imports System.Text

Partial Public Class Assembler65816
#Region "Variables for eval operator precedence"

#End Region
#Region "Variables for parsing source"

    'Needed so the filelevel is decremented even if the line was a call to
    'Incbin, which returns 0 exiting the function. It also ensures the filestack
    'is popped when incbin is encountered e.g if we don't check this flag then a  call to Exitassembly in incbin will 
    'return an error as the file stack is still at level 1 (or greater)

#End Region
#Region "Properties for Emulator Page"
#End Region

#Region "Dump routines"


    ''' <summary>
    ''' Writes each macro's name, padded to 18 characters, and its scope to the trace output.
    ''' </summary>
    Private Sub DumpMacros()
        System.Diagnostics.Trace.WriteLine("******* Dumping " & m_cMacros.Count.ToString & " macros *******")

        For Each m As cMacro In m_cMacros
            System.Diagnostics.Trace.WriteLine("Macro : " + m.Name.PadRight(18) + " Scope " + m.Scope)
        Next
    End Sub

    ''' <summary>
    ''' Writes every label with its address in hex of at least two digits and its scope.
    ''' </summary>
    Private Sub DumpLabels()
        System.Diagnostics.Trace.WriteLine("******* Dumping " & cLabels.Count.ToString & " label(s) *******")

        For Each m As cLabel In cLabels
            System.Diagnostics.Trace.WriteLine("Label " + m.GetLabel.PadRight(18) + "Value $" + m.GetAddress.ToString("X2") + " Scope " + m.Scope)
        Next
    End Sub

    ''' <summary>
    ''' Builds a VICE monitor command file: an "al $XXXX .name" line for each label, with colons
    ''' stripped from the name, then one line for each enabled breakpoint.
    ''' </summary>
    Private Sub DumpVICEDebugInfo()

        Dim szDebugInfo As New StringBuilder


        szDebugInfo.AppendLine(";labels")
        'add labels first
        If (Me.cLabels.Count > 0) Then

            For Each label As cLabel In Me.cLabels
                ' X4 pads the address to four hex digits, so label START at 2049 becomes "al $0801
                ' .START".
                szDebugInfo.AppendLine("al $" + label.GetAddress.ToString("X4") + " ." + label.GetLabel.Replace(":", ""))
            Next
        End If

        'add breakpoints
        If (Not m_cBreakpoints Is Nothing AndAlso m_cBreakpoints.Count > 0) Then
            ' The breakpoint header is written only when there is at least one breakpoint, but a
            ' disabled breakpoint still produces the header.
            szDebugInfo.AppendLine(";breakpoints")
            For Each bp As cBreakpoint In Me.m_cBreakpoints
                If (bp.bEnabled) Then
                    szDebugInfo.AppendLine(bp.ToVICEString)
                End If
            Next
        End If
        szDebugInfo.AppendLine("")

        'write to file.
        File.WriteAllText(MiscFunctions.GetAutoPrgName.Replace(".prg", ".dup"), szDebugInfo.ToString)

    End Sub


    ''' <summary>
    ''' Traces every assembler variable with its value, headed by the current pass number, so output
    ''' from different passes can be told apart.
    ''' </summary>
    Private Sub DumpVars()
        System.Diagnostics.Trace.WriteLine("******* Dumping " & cVars.Count.ToString & " variable(s) *******")
        System.Diagnostics.Trace.WriteLine("** Pass " & Me.m_nPass.ToString & " *******")

        For Each m As cAsmVar In cVars
            System.Diagnostics.Trace.WriteLine("variable " + m.GetVarname + " value " + m.Value)
        Next

    End Sub

    ''' <summary>
    ''' Traces every label whose name equals szLabel; under Option Compare Text the match ignores
    ''' case, and duplicates are all printed.
    ''' </summary>
    Private Sub DumpLabel(szLabel As String)
        System.Diagnostics.Trace.WriteLine("**************")

        For Each m As cLabel In cLabels
            If (szLabel = m.GetLabel) Then

                System.Diagnostics.Trace.WriteLine("Label " + m.GetLabel + " value $" + m.GetAddress.ToString("X2"))

            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends one source line to the report file set in settings, laid out in fixed columns: first
    ''' word 15 wide, second 10, the remaining words 20, then the comment 50.
    ''' </summary>
    Private Sub DumpReport(szLine As String)

        Dim szLine1 As String = ""
        Dim szLine2 As String = ""
        Dim szLine3 As String = ""
        Dim szComment As String = ""

        ' The comment starts at the first ";", and the ";" is kept in szComment.
        Dim nStrPos As Integer = InStr(szLine, ";")

        If (nStrPos <> 0) Then

            szComment = Right(szLine, szLine.Length - nStrPos + 1)
            ' Replace removes every copy of the comment text from the line, not just the trailing
            ' one.
            szLine = szLine.Replace(szComment, "")

        End If

        ' Splitting on single spaces puts words three and later into szLine3, each followed by a
        ' space, so "loop lda #$01" gives "loop", "lda" and "#$01 ".
        Dim szTempLine() As String = szLine.Split(" ")

        Select Case szTempLine.Count

            Case 1

                szLine1 = szTempLine(0)
            Case 2

                szLine1 = szTempLine(0)
                szLine2 = szTempLine(1)
            Case Else

                szLine1 = szTempLine(0)
                szLine2 = szTempLine(1)
                For i As Integer = 2 To szTempLine.Count - 1
                    szLine3 = szLine3 + szTempLine(i) + " "
                Next i

        End Select

        ' PadRight only widens a field; a longer value is not cut, and the columns after it shift
        ' right.
        szLine1 = szLine1.PadRight(15)
        szLine2 = szLine2.PadRight(10)
        szLine3 = szLine3.PadRight(20)
        szComment = szComment.PadRight(50)

        Dim szReportFile As String = My.Settings.cfgDumpReport
        Dim oWriter As StreamWriter
        ' A missing report file is created and an existing one is appended to; any I/O exception
        ' is swallowed, and the line is lost.
        Try
            If (Not File.Exists(szReportFile)) Then

                oWriter = File.CreateText(szReportFile)

            Else

                oWriter = File.AppendText(szReportFile)

            End If
            szLine = szLine1 + szLine2 + szLine3 + szComment
            oWriter.WriteLine(szLine)
            oWriter.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Traces every breakpoint, enabled or not, as its source line followed by its value.
    ''' </summary>
    Private Sub DumpBreakPoints()

        For Each bp As cBreakpoint In Me.m_cBreakpoints

            System.Diagnostics.Trace.WriteLine(bp.nSourceLine.ToString + ", " + bp.nValue.ToString)

        Next

    End Sub
#End Region

#Region "Functions for ParseAsm"

    ''' <summary>
    ''' Checks the directive against each keyword in turn with a case-insensitive StartsWith, so the
    ''' first matching prefix wins and trailing text such as "longa on" is left to the handler.
    ''' bContinueLine is set False for most directives and True for Emulator and debug. It is left
    ''' unchanged for NoLoadAddr, GenerateTo and any unmatched text, and these return NO_ERROR.
    ''' </summary>
    Private Function ParseDirectives(szDirective As String, ByRef bContinueLine As Boolean) As Integer


        Dim nError As Integer = NO_ERROR

        If (szDirective.StartsWith("Checksum", StringComparison.CurrentCultureIgnoreCase)) Then
            'Checksum : 00E000

            Dim nChecksum As Integer
            ' Only codes below NO_ERROR count as failures here and in the branches below.
            nError = ParseChecksum(szDirective, nChecksum)

            If (nError < NO_ERROR) Then
                Return nError
            Else
                'assign checksum to program in case you decide to add validation in the future.
                m_oCurrentPrg.m_nExpectedChecksum = nChecksum

                ' The parsed checksum is stored on the current program, and nothing else reads it
                ' in this code.
                bContinueLine = False
                Return NO_ERROR
            End If
        ElseIf (szDirective.StartsWith("longa", StringComparison.CurrentCultureIgnoreCase)) Then
            'longa = [on|off] default is off

            nError = ParseLONGA(szDirective)

            If (nError < NO_ERROR) Then
                Return nError
            Else

                bContinueLine = False
                Return NO_ERROR
            End If


        ElseIf (szDirective.StartsWith("longi", StringComparison.CurrentCultureIgnoreCase)) Then
            'longi = [on|off] default is off

            nError = ParseLONGI(szDirective)

            If (nError < NO_ERROR) Then
                Return nError
            Else

                bContinueLine = False
                Return NO_ERROR
            End If


        ElseIf (szDirective.StartsWith("align", StringComparison.CurrentCultureIgnoreCase)) Then

            ' ParseAlign changes both the program size and m_nPC, so code assembled after this
            ' line starts at the aligned address.
            nError = ParseAlign(szDirective)
            If (nError < NO_ERROR) Then

                Return nError
            Else

                bContinueLine = False
                Return NO_ERROR
            End If


        ElseIf (szDirective.StartsWith("Emulator", StringComparison.CurrentCultureIgnoreCase)) Then
            nError = ParseEmulator(szDirective)
            If (nError < NO_ERROR) Then

                Return nError
            Else

                ' Emulator is accepted and then marked to continue, unlike the directives above.
                bContinueLine = True
                Return NO_ERROR
            End If

        ElseIf (szDirective.StartsWith("debug", StringComparison.CurrentCultureIgnoreCase)) Then
            nError = ParseDebug(szDirective)
            If (nError < NO_ERROR) Then

                Return nError
            Else

                bContinueLine = True
                Return NO_ERROR
            End If
        ElseIf (szDirective.StartsWith("incbin", StringComparison.CurrentCultureIgnoreCase)) Then

            ' ParseIncBin runs only while m_bParseLine is set; otherwise nError stays NO_ERROR and
            ' the directive is accepted without effect.
            If (m_bParseLine) Then

                nError = ParseIncBin(szDirective)

            End If
            If (nError < NO_ERROR) Then

                Return nError
            Else

                bContinueLine = False
                Return NO_ERROR
            End If

        ElseIf (szDirective.StartsWith("zpopt", StringComparison.CurrentCultureIgnoreCase)) Then
            nError = ParseZPOpt(szDirective)
            If (nError < NO_ERROR) Then
                Return nError
            Else
                bContinueLine = False
                Return NO_ERROR
            End If
        ElseIf (szDirective.StartsWith("Warning", StringComparison.CurrentCultureIgnoreCase)) Then
            nError = ParseNoWarn(szDirective)
            If (nError < NO_ERROR) Then
                Return nError
            Else
                bContinueLine = False
                Return NO_ERROR
            End If
        ElseIf (szDirective.StartsWith("incasm", StringComparison.CurrentCultureIgnoreCase)) Then
            ' When this succeeds, ParseIncAsm has already pushed the current file and made the
            ' included file current.
            nError = ParseIncAsm(szDirective)
            If (nError < NO_ERROR) Then
                Return nError
            Else
                bContinueLine = False
                Return NO_ERROR
            End If
        ElseIf (szDirective.StartsWith("charset", StringComparison.CurrentCultureIgnoreCase)) Then '**** not implemented
            ' ParseCharSet returns 1 without reading its argument, so this branch succeeds as long
            ' as 1 is not below NO_ERROR.
            nError = ParseCharSet(szDirective)
            If (nError < NO_ERROR) Then
                Return nError
            Else
                bContinueLine = False
                Return NO_ERROR
            End If
        ElseIf (szDirective.StartsWith("Operator", StringComparison.CurrentCultureIgnoreCase)) Then

            nError = ParseOperator(szDirective)
            If (nError < NO_ERROR) Then
                Return nError
            Else
                bContinueLine = False
                Return NO_ERROR
            End If
        ElseIf (szDirective.StartsWith("NoLoadAddr", StringComparison.CurrentCultureIgnoreCase)) Then

            'basically ignore.
            'increase start address by 1 at savetopfile.
            m_bIncludeStartAddress = False
            ' Clearing m_bIncludeStartAddress is the only effect, and bContinueLine is left as the
            ' caller passed it.
            Return NO_ERROR
        ElseIf (szDirective.StartsWith("GenerateTo", StringComparison.CurrentCultureIgnoreCase)) Then
            'basically ignore. Handled by savetofile.
        ElseIf (szDirective.StartsWith("ifdef", StringComparison.CurrentCultureIgnoreCase)) Then
            'ifdef
            'ifndef

            If (Not SetConditionalFlagForIF(szDirective)) Then
                ' A false result from SetConditionalFlagForIF is reported as an unknown label or
                ' symbol.
                Return ErrNo.UnknownLabelOrSymbol
            Else
                bContinueLine = False
                Return NO_ERROR
            End If

        ElseIf (szDirective.StartsWith("else", StringComparison.CurrentCultureIgnoreCase)) Then

            SetConditionalFlagForELSE()
            bContinueLine = False
            Return NO_ERROR


        ElseIf (szDirective.StartsWith("endif", StringComparison.CurrentCultureIgnoreCase)) Then

            SetConditionalFlagForENDIF()
            bContinueLine = False
            Return NO_ERROR

        ElseIf (szDirective.StartsWith("IGNOREBLOCKSTART##", StringComparison.CurrentCultureIgnoreCase)) Then

            ' The start and end markers only set the ignoring flag; the check that skips lines
            ' happens where m_bIgnoringLines is read.
            m_bIgnoringLines = True
            bContinueLine = False
            Return NO_ERROR

        ElseIf (szDirective.StartsWith("SuperCPU", StringComparison.CurrentCultureIgnoreCase)) Then

            bContinueLine = False
            Return NO_ERROR

        ElseIf (szDirective.StartsWith("IGNOREBLOCKEND##", StringComparison.CurrentCultureIgnoreCase)) Then

            m_bIgnoringLines = False
            ' Each end marker counts one finished ignored block in m_nIgnoredLines.
            m_nIgnoredLines += 1
            bContinueLine = False
            Return NO_ERROR


        End If

        ' Reached by GenerateTo and by any text that matches no keyword.
        Return NO_ERROR

    End Function

    ''' <summary>
    ''' Pads the current program up to an address boundary and moves the PC there; it returns -6 if
    ''' no start address has been set yet.
    ''' </summary>
    Private Function ParseAlign(szTempLine As String) As Integer

        If (Not m_bGotStartAddress) Then
            Return -6
        End If

        Dim nPos As Integer = InStr(szTempLine, ";")
        If Not (nPos = 0) Then

            szTempLine = Trim(Left(szTempLine, nPos - 1))

        End If

        ' The argument is a hex number after "$" or a decimal number; an empty argument keeps the
        ' default of 256.
        Dim szAlign As String = Trim(Replace(szTempLine, "align", ""))
        Dim nAlign As Integer = 256
        ' The aligned position is the program's current end, start address plus size, not m_nPC.
        Dim nAddress As Integer = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize
        ' With no argument the address rounds up to the next 256 boundary, and one already on a
        ' boundary stays put: $1234 becomes $1300 and $1200 stays $1200.
        Dim nNewAddress As Integer = CInt(-Int(-nAddress / nAlign) * nAlign)

        Try

            If (szAlign = "") Then

                ' The padding added to the size is the gap between the old and new address, and it
                ' is 0 when the address is already aligned.
                m_cPrograms(m_nCurrentPrg).m_nSize += nNewAddress - nAddress
                m_nPC = nNewAddress

            Else

                If (szAlign.StartsWith("$")) Then
                    szAlign = szAlign.Replace("$", "")
                    ' A value that is not a number makes Convert throw, and the Catch returns -41.
                    nAlign = Convert.ToInt32(szAlign, 16)
                Else
                    nAlign = Convert.ToInt32(szAlign, 10)
                End If

                ' Alignments from 1 to 32767 are accepted, and anything else returns -41.
                If (nAlign <= 0 Or nAlign >= 32768) Then
                    Return -41
                End If

                ' The two sides match only when nAlign divides nAddress exactly; otherwise the
                ' address rounds up. Example: align $10 at $1234 gives 4660/16 = 291.25, so the
                ' sides differ and the result is 292*16 = $1240.
                If ((Int(nAddress / nAlign) + 0) * nAlign = (nAddress / nAlign + 0) * nAlign) Then
                    nNewAddress = CInt((Int(nAddress / nAlign) + 0) * nAlign)
                Else
                    nNewAddress = CInt((Int(nAddress / nAlign) + 1) * nAlign)
                End If

                m_cPrograms(m_nCurrentPrg).m_nSize += nNewAddress - nAddress
                m_nPC = nNewAddress

            End If

            Return NO_ERROR

        Catch ex As Exception

            Return -41

        End Try

    End Function

    ''' <summary>
    ''' Handles debug output lines: a quoted string is logged as it stands, "option" subcommands set
    ''' the debug flags, and any other text is evaluated and its value logged. The result is always
    ''' NO_ERROR.
    ''' </summary>
    Private Function ParseDebug(szTempLine As String) As Integer

        Try

            ' Removes the first five characters, the length of "debug", whatever casing they have.
            szTempLine = Trim(szTempLine.Remove(0, 5))
            Dim szDebugLine As String = ""

            If (szTempLine.StartsWith("""")) Then

                ' Every double quote is removed, not just the outer pair.
                szDebugLine = szTempLine.Replace("""", "")

            Else
                Dim nTmpValue As Integer = 0

                'can be more than one value separated by spaces. There can be a max of only one variable per string
                GetVarLabelValue(szTempLine.Replace("""", ""), nTmpValue)

                Dim szTmp() As String = szTempLine.Split(" ")

                ' A missing second or third word throws IndexOutOfRange, which the Catch swallows,
                ' so the option is left unchanged.
                If (szTmp(0).ToLower = "option") Then

                    Select Case szTmp(1).ToLower

                        Case "highlight" : If (szTmp(2).ToLower = "on") Then
                                m_bDebugHighlight = True
                            Else
                                m_bDebugHighlight = False
                            End If

                        Case "auto" : If (szTmp(2).ToLower = "on") Then
                                m_bDebugAuto = True
                            Else
                                m_bDebugAuto = False
                            End If

                        Case "base" : If (szTmp(2).ToLower = "hex") Then
                                m_bDebugBaseHex = True
                            Else
                                m_bDebugBaseHex = False
                            End If
                        ' Val gives 0 for non-numeric text, and every value outside 1 to 3 becomes
                        ' 0.
                        Case "pass" : m_nDebugPass = Val(szTmp(2))
                            If (m_nDebugPass < 1 Or m_nDebugPass > 3) Then
                                m_nDebugPass = 0 ' output in all passes
                            End If

                    End Select

                    ' Option lines return here, so they are never logged.
                    Return NO_ERROR 'all done.
                Else

                    ' if auto is on then add the variable name
                    If (m_bDebugAuto) Then

                        ' if hex then...
                        If (m_bDebugBaseHex) Then
                            ' With auto and hex both on, an expression starting with "count" and
                            ' worth 255 prints as "count=$00FF"; szTmp(0) is only the first
                            ' space-separated word.
                            szDebugLine = szTmp(0) + "=$" + nTmpValue.ToString("X4") ' fx output
                        Else
                            szDebugLine = szTmp(0) + "=" + nTmpValue.ToString ' fx output
                        End If

                    Else ' we only add the value
                        If (m_bDebugBaseHex) Then
                            szDebugLine = nTmpValue.ToString("X4") ' fx output
                        Else
                            szDebugLine = nTmpValue.ToString ' fx output
                        End If

                    End If

                End If


            End If

            'output if we should

            If (m_nPass = m_nDebugPass Or m_nDebugPass = 0) Then
                ' Logs only on the chosen pass, or on every pass when m_nDebugPass is 0, so values
                ' are not repeated for each pass.
                frmMain.m_Logger.LogOutput(szDebugLine, m_bDebugHighlight)
            End If

        Catch ex As Exception

            'basically swallow, we do not care.

        End Try

        Return NO_ERROR

    End Function

    ''' <summary>
    ''' Chooses the expression operator precedence: "hilo" and "lohi" both set m_bHiLoPrecedence,
    ''' "calc" clears it, and any other word returns -55.
    ''' </summary>
    Private Function ParseOperator(szTempLine As String) As Integer
        Try

            Dim nPos As Integer = InStr(szTempLine, ";")
            If Not (nPos = 0) Then

                szTempLine = Left(szTempLine, nPos - 1)
                szTempLine = Trim(szTempLine)

            End If

            szTempLine = Trim(Replace(szTempLine, "Operator", ""))
            szTempLine = szTempLine.ToLower
            If (szTempLine = "calc" Or szTempLine = "hilo" Or szTempLine = "lohi") Then

                If (szTempLine = "hilo" Or szTempLine = "lohi") Then
                    m_bHiLoPrecedence = True
                Else
                    m_bHiLoPrecedence = False
                End If

            Else
                Return -55
            End If

            Return NO_ERROR
        Catch ex As Exception

            Return -55

        End Try

    End Function

    ''' <summary>
    ''' Reads an expected checksum written as ": 0x" followed by hex digits, returning -51 on any
    ''' format or conversion failure.
    ''' </summary>
    Private Function ParseChecksum(szTempLine As String, ByRef nChecksum As Integer) As Integer

        Try

            Dim nPos As Integer = InStr(szTempLine, ";")
            If Not (nPos = 0) Then

                szTempLine = Left(szTempLine, nPos - 1)
                szTempLine = Trim(szTempLine)

            End If

            szTempLine = Trim(Replace(szTempLine, "Checksum", ""))
            szTempLine = szTempLine.ToLower
            If (Not (szTempLine.Contains(":"))) Then

                Return -51

            End If

            ' Only a colon followed by a space is removed, so ":0x00e000" still starts with ":"
            ' and is rejected below.
            Dim szChecksum As String = Trim(szTempLine.Replace(": ", ""))

            If (Not szChecksum.StartsWith("0x")) Then

                Return -51

            End If

            szChecksum = szChecksum.Replace("0x", "")
            ' "checksum : 0x00E000" reaches here as "00e000" and converts to 57344.
            nChecksum = Convert.ToInt32(szChecksum, 16)

            Return NO_ERROR
        Catch ex As Exception

            Return -51

        End Try

    End Function


    ''' <summary>
    ''' Reads "saveblock start,end" into the override start and end addresses, each in hex after "$"
    ''' or in decimal. It returns -69 on a wrong count, an empty value, a range outside 0 to 65536,
    ''' or an end not above the start.
    ''' </summary>
    Private Function ParseSaveBlock(szTempLine As String) As Integer
        Try

            Dim nPos As Integer = InStr(szTempLine, ";")
            If Not (nPos = 0) Then

                szTempLine = Left(szTempLine, nPos - 1)
                szTempLine = Trim(szTempLine)

            End If

            szTempLine = Trim(Replace(szTempLine, "saveblock", ""))
            szTempLine = szTempLine.ToLower


            ' Exactly two comma-separated values are needed. "$0801,$0900" gives 2049 and 2304,
            ' which pass every check.
            Dim szValues() As String = szTempLine.Split(","c)
            If (szValues.Count <> 2) Then
                Return -69
            End If

            Dim szHexStart As String = ""
            Dim szHexEnd As String = ""

            If (szValues(0) = "" Or szValues(1) = "") Then
                Return -69
            End If

            'get start address
            If (szValues(0).StartsWith("$")) Then
                szHexStart = szValues(0).Replace("$", "")
                m_nOverrideStartAddress = Convert.ToInt32(szHexStart, 16)
            Else
                m_nOverrideStartAddress = Convert.ToInt32(szValues(0), 10)
            End If

            'get end address
            If (szValues(1).StartsWith("$")) Then
                szHexEnd = szValues(1).Replace("$", "")
                m_nOverrideEndAddress = Convert.ToInt32(szHexEnd, 16)
            Else
                m_nOverrideEndAddress = Convert.ToInt32(szValues(1), 10)
            End If

            'check it's valid
            If (m_nOverrideStartAddress < 0 Or m_nOverrideStartAddress > 65536) Then
                Return -69
            End If

            If (m_nOverrideEndAddress < 0 Or m_nOverrideEndAddress > 65536) Then
                Return -69
            End If

            If (m_nOverrideEndAddress <= m_nOverrideStartAddress) Then
                Return -69
            End If

            Return NO_ERROR

        Catch ex As Exception

            ' Parse failures clear both overrides and return -69.
            m_nOverrideStartAddress = 0
            m_nOverrideEndAddress = 0
            Return -69

        End Try

    End Function
    ''' <summary>
    ''' Accepts the charset directive without reading its argument.
    ''' </summary>
    Private Function ParseCharSet(szTempLine As String) As Integer
        Try

            ' screencode is always on, rest ignored
            ' all UPPER or Lower are same.

            Return 1
        Catch ex As Exception

            Return NO_ERROR

        End Try
    End Function

    ''' <summary>
    ''' Switches assembly to an included source file named relative to the project location. It
    ''' saves and pushes the current file's position and scope, then loads the new file and reads
    ''' its macro definitions.
    ''' </summary>
    Private Function ParseIncAsm(szTempLine As String) As Integer

        Try

            Dim nPos As Integer = InStr(szTempLine, ";")
            If Not (nPos = 0) Then

                szTempLine = Left(szTempLine, nPos - 1)
                szTempLine = Trim(szTempLine)

            End If
            ' Lower-casing before the name is taken also lower-cases the file name.
            szTempLine = szTempLine.ToLower

            Dim szTempLineSplitByWhitespace() As String = szTempLine.Split(" "c)
            ' Fewer than two space-separated words means no file name, and returns -44.
            If (szTempLineSplitByWhitespace.Count < 2) Then
                Return -44
            End If

            ' Only the first occurrence of incasm is removed, and the name was lower-cased above.
            Dim szIncAsmFileName = Trim(Replace(szTempLine, "incasm", "", 1, 1))
            szIncAsmFileName = szIncAsmFileName.Replace("""", "")

            ' The path is formed by plain concatenation, so Location must already end with a
            ' separator for the file to be found.
            If Not File.Exists(frmMain.m_project.Location + szIncAsmFileName) Then

                Return -43
            End If

            ' can't call self, or an incasm file that has already been added

            If m_oCurrentAssemblySource.FileName = frmMain.m_project.Location + szIncAsmFileName Then

                ' Under Option Compare Text this self-include check ignores case.
                Return -46
            End If

            If DetectCircularIncludes(frmMain.m_project.Location + szIncAsmFileName) Then

                Return -45
            End If
            ' save this asm file's current position. And last line processed.

            m_oCurrentAssemblySource.LastLineNumber = m_oCurrentAssemblySource.CurrentLine

            ' save this file's current scope

            m_oCurrentAssemblySource.Scope = m_szCurrentScope

            ' Get current error line number
            Me.m_nIncAsmLineNumber = m_nErrLineNo

            ' we need to add this file detail to stack

            Me.m_lAssemblyStack.Push(m_oCurrentAssemblySource)

            'now, start on next file

            m_oCurrentAssemblySource = New cAssemblyFile
            ' The pushed entry keeps LastLineNumber, Scope and the caller's line number in
            ' m_nIncAsmLineNumber, so the outer file can be resumed at the same place.
            m_oCurrentAssemblySource.FileName = frmMain.m_project.Location + szIncAsmFileName
            m_oCurrentAssemblySource.Source = System.IO.File.ReadAllLines(m_oCurrentAssemblySource.FileName)
            m_oCurrentAssemblySource.LastLineNumber = 0
            ' CurrentLine starts at -1 and LastLineNumber at 0 for the newly loaded file.
            m_oCurrentAssemblySource.CurrentLine = -1
            ' The new file records the level in use before the increment, so the first include
            ' from the top file gets that file's level and the counter moves one higher.
            m_oCurrentAssemblySource.FileLevel = m_nCurrentFileLevel
            m_nCurrentFileLevel += 1

            ' if we start another file for processing, set error line number to 0
            Me.m_nErrLineNo = 1
            ' Macro definitions in the new file are collected before any of its lines are
            ' assembled. The first error with code -33, -32 or -34 is logged against the new file
            ' and returned, and other codes are passed over.
            Dim cMacroErrors As Collection = ExtractMacroDefinitions(m_oCurrentAssemblySource.Source)
            If (Not cMacroErrors.Count = 0) Then
                For Each error_loop As cMacroError In cMacroErrors

                    Select Case error_loop.m_nError

                        Case -33
                            frmMain.m_Logger.LogError("No Matching End Definition " + error_loop.m_szName, m_oCurrentAssemblySource.FileName, error_loop.m_nLine)
                            Return -33
                        Case -32
                            frmMain.m_Logger.LogError("No Matching Start Definition " + error_loop.m_szName, m_oCurrentAssemblySource.FileName, error_loop.m_nLine)
                            Return -32
                        Case -34
                            frmMain.m_Logger.LogError("Macro already defined " + error_loop.m_szName, m_oCurrentAssemblySource.FileName, error_loop.m_nLine)
                            Return -34
                    End Select
                Next
            End If

            ' Setting this flag marks that a new file has been pushed, for the code that reads
            ' m_bProcessedIncAsm.
            Me.m_bProcessedIncAsm = True ' a cheat, handled in the detection of it there. This avoid additional calls up the stack of ParseIncAsm.

            Return NO_ERROR 'finally return. m_bParseLine is overridden to return false

        Catch ex As Exception

            ' Any exception, including one from reading the file, returns -43.
            Return -43

        End Try

    End Function
    ''' <summary>
    ''' Accepts the Emulator directive and ignores its argument, so the result is always NO_ERROR.
    ''' </summary>
    Private Function ParseEmulator(szTempLine As String) As Integer

        ' we can ignore Emulator directives for now,

        Return NO_ERROR ' always ignore

    End Function

    ''' <summary>
    ''' Sets 16-bit index mode on for "on" and off for any other word, and returns -56 when no word
    ''' follows. It records the change in cLongAITransitions.
    ''' </summary>
    Private Function ParseLONGI(szTempLine As String) As Integer
        'longi = [on|off] default is off

        Dim nPos As Integer = InStr(szTempLine, ";")
        If Not (nPos = 0) Then

            szTempLine = Left(szTempLine, nPos - 1)
            szTempLine = Trim(szTempLine)
        End If

        ' Now get pragma
        szTempLine = Trim(Replace(szTempLine, "longi", ""))
        szTempLine = szTempLine.ToLower
        ' Any non-empty word other than "on", for example "off" or "yes", turns the mode off.
        If (Not (Trim(szTempLine) = "")) Then
            If (szTempLine = "on") Then
                m_bLongIActive = True
            Else
                m_bLongIActive = False
            End If
        Else
            Return -56
        End If

        ' The transition is tied to the program's current end, start address plus size, so "longi
        ' on" at $1000 with 16 bytes already output is recorded at $1010.
        Dim nStartAddress As Integer = Me.m_cPrograms(m_nCurrentPrg).m_nStartAddress + Me.m_cPrograms(m_nCurrentPrg).m_nSize

        If (m_bLongIActive = True) Then
            Me.cLongAITransitions.Add(New cLongAITrans(nStartAddress, LongAITransType.TypeLONGI, LongAITransStatus.longAION))
        Else
            Me.cLongAITransitions.Add(New cLongAITrans(nStartAddress, LongAITransType.TypeLONGI, LongAITransStatus.longAIOFF))
        End If

        Return NO_ERROR   ' Return no-error

    End Function

#End Region


End Class
