Option Compare Text
Imports System.Text.RegularExpressions
Imports System.Text


''' <summary>
''' Text tools over arrays of source lines; several methods change the passed array's elements in
''' place. Option Compare Text makes = and Select Case string comparisons in this file ignore letter
''' case.
''' </summary>
Public Class BasicV2Tools

    ''' <summary>
    ''' Rewrites jump targets first, while the old numbers are still in place, then replaces each
    ''' line's leading number. A target's new number is nStart plus its index in cLineNumbers times
    ''' nIncrement. With nStart 100, nIncrement 10 and the target third in the list (index 2), it
    ''' becomes 120. szSrc is changed in place. Returns "##INVALID##" after logging when a blank
    ''' line sits before the last line or a target cannot be found.
    ''' </summary>
    Public Function Renumber(ByVal nStart As Long, ByVal nIncrement As Integer, ByVal szSrc() As String, ByVal fileName As String) As String


        'Search for ON in a line and then search for line number after "then".
        Dim target As Integer
        Dim szThen, strOSLineNum As String
        Dim OSLineCnt As Integer
        Dim nLines As Integer
        Dim nOnPos As Integer
        Dim cLineNumbers As Collection
        Dim p, x, y, ctr As Integer
        Dim szNewNum As String
        Dim szLine As String
        Dim szRetVal As String

        y = 1
        cLineNumbers = New Collection

        'Log errors
        frmMain.m_Logger.ClearErrorLog()

        'Put all Cbm BASIC line numbers in a collection
        nLines = szSrc.GetUpperBound(0) + 1
        Dim strLine As String = ""
        For Each strLine In szSrc
            'Blank lines are an error
            If Trim(strLine) = "" Then
                ' y starts at 1 and advances only on non-blank lines. It equals szSrc.Count only
                ' for a blank last line with no blank line before it. That line is dropped from
                ' nLines so the later passes skip it.
                If y = szSrc.Count Then
                    nLines -= 1
                Else
                    frmMain.m_Logger.LogError("There are 1 or more blank lines. Operation aborted.", fileName, y)
                    Return "##INVALID##"
                End If
            Else
                Dim szTemp As String = ""
                Dim nChar As Integer = 0

                Dim strTemp As String = strLine.ToLower()

                ' Lines opening with "!" or one of these markers carry no line number and are kept
                ' out of cLineNumbers, so list positions count numbered lines only.
                If strTemp(0) = "!" _
                    Or strTemp.StartsWith("generateto", True, Nothing) _
                    Or strTemp.StartsWith("todo", True, Nothing) _
                    Or strTemp.StartsWith("#region", True, Nothing) _
                    Or strTemp.StartsWith("#endregion", True, Nothing) Then
                Else
                    ' The number is kept as its digit text, so a target matches only when written
                    ' with the same digits: "010" and "10" are different entries. With duplicate
                    ' numbers, lookups stop at the first match.
                    Do While IsNumeric(strLine(nChar)) And nChar < Len(strLine)
                        szTemp = szTemp & strLine(nChar)
                        nChar += 1
                    Loop
                    cLineNumbers.Add(szTemp)
                End If
                y += 1
            End If
        Next

        Dim bOutOfRange As Boolean = False
        y = 0
        Do While y <= nLines - 1
            Dim blnCodeLine As Boolean = False
            Trace.WriteLine(szSrc(y))
            szLine = szSrc(y)
            Dim szWholeLine As String = szLine

            If Not szWholeLine.StartsWith("!", True, Nothing) _
                And Not szWholeLine.StartsWith("generateto", True, Nothing) _
                And Not szWholeLine.StartsWith("todo", True, Nothing) _
                And Not szWholeLine.StartsWith("#region", True, Nothing) _
                And Not szWholeLine.StartsWith("#endregion", True, Nothing) Then

                Dim szUpdatedLine As String = ""
                Dim bLookForCodeLine As Boolean = True

                Do While szWholeLine.Length > 0

                    ' A double quote flips scanning off or on, so keywords inside string literals
                    ' are not rewritten. After REM or DATA, blnCodeLine stays set, quotes no
                    ' longer flip the state and the rest of the line is copied untouched.
                    If szWholeLine.StartsWith("""") And Not blnCodeLine Then bLookForCodeLine = Not bLookForCodeLine

                    If szWholeLine.StartsWith("rem", True, Nothing) _
                    Or szWholeLine.StartsWith("data", True, Nothing) Then
                        bLookForCodeLine = False
                        blnCodeLine = True
                    End If

                    If bLookForCodeLine Then

                        If szWholeLine.StartsWith("on", True, Nothing) Then

                            'Locate all line numbers after on
                            nOnPos = 0
                            Dim strLineNums(100) As String
                            ' The targets are read backwards from the end of the ON statement, which
                            ' runs up to the next colon; the scan goes on after it.
                            Dim nColon As Integer = InStr(szWholeLine & ":", ":")
                            szLine = Left(szWholeLine, nColon - 1)
                            OSLineCnt = GetONLineNumbers(szLine, nOnPos, strLineNums)

                            ctr = 0
                            szThen = szLine
                            Dim nEnd As Integer = Len(szLine)
                            Do
                                ' Each target is found left of the one after it, so a number already
                                ' written, or other digits on the line, are not changed again.
                                Dim nAt As Integer = InStrRev(szLine, strLineNums(ctr), nEnd)
                                nEnd = nAt - 1
                                target = GetONTargetLineNumber(cLineNumbers, szSrc, strLineNums(ctr))
                                If target <> -1 Then
                                    szNewNum = CStr(nStart + target * nIncrement)
                                    szThen = Left(szLine, nAt - 1) & szNewNum & Mid(szLine, nAt + Len(strLineNums(ctr)))
                                Else
                                    frmMain.m_Logger.LogWarning("Line """ & szSrc(y) & """ does not refer to an existing line number.", fileName, y + 1)
                                    bOutOfRange = True
                                End If
                                ctr += 1
                                szLine = szThen
                            Loop Until strLineNums(ctr) = ""

                            szUpdatedLine += szThen
                            szWholeLine = Mid(szWholeLine, nColon)
                            szLine = szSrc(y)

                        ElseIf szWholeLine.StartsWith("goto", True, Nothing) Then

                            'Locate line number after goto
                            nOnPos = 0
                            strOSLineNum = ""
                            target = GetTargetLineNumber(cLineNumbers, szSrc, szWholeLine, nOnPos, 4, strOSLineNum)

                            If target <> -1 Then
                                szNewNum = CStr(nStart + target * nIncrement)
                                Dim strCmd As String = ""
                                ' The keyword is written back in upper case when its second
                                ' character is upper case, otherwise in lower case.
                                If Char.IsUpper(szWholeLine(1)) Then
                                    strCmd = "GOTO"
                                Else
                                    strCmd = "goto"
                                End If
                                ' One space after the keyword is kept. It is also part of strCmd,
                                ' so the Replace below removes it together with the keyword.
                                If szWholeLine(4) = " " Then strCmd = strCmd & " "
                                szUpdatedLine += strCmd & szNewNum
                                'Update code string with the updated line number
                                szWholeLine = Replace(szWholeLine, strCmd, "", 1, 1)
                                szWholeLine = Replace(szWholeLine, strOSLineNum, "", 1, 1)
                            Else
                                frmMain.m_Logger.LogWarning("Line """ & szLine & """ does not refer to an existing line number.", fileName, y + 1)
                                bOutOfRange = True
                            End If

                        ElseIf szWholeLine.StartsWith("gosub", True, Nothing) Then

                            'Locate line number after gosub
                            nOnPos = 0
                            strOSLineNum = ""
                            target = GetTargetLineNumber(cLineNumbers, szSrc, szWholeLine, nOnPos, 5, strOSLineNum)

                            If target <> -1 Then
                                szNewNum = CStr(nStart + target * nIncrement)
                                Dim strCmd As String = ""
                                If Char.IsUpper(szWholeLine(1)) Then
                                    strCmd = "GOSUB"
                                Else
                                    strCmd = "gosub"
                                End If
                                If szWholeLine(5) = " " Then strCmd = strCmd & " "
                                szUpdatedLine += strCmd & szNewNum

                                szWholeLine = Replace(szWholeLine, strCmd, "", 1, 1)
                                szWholeLine = Replace(szWholeLine, strOSLineNum, "", 1, 1)
                            Else
                                frmMain.m_Logger.LogWarning("Line """ & szLine & """ does not refer to an existing line number.", fileName, y + 1)
                                bOutOfRange = True
                            End If

                        ElseIf szWholeLine.StartsWith("then", True, Nothing) Then

                            'Locate line number after then
                            nOnPos = 0
                            Dim strLineNum As String = ""
                            target = GetTargetLineNumber(cLineNumbers, szSrc, szWholeLine, nOnPos, 4, strLineNum)
                            If target <> -1 Then
                                szNewNum = CStr(nStart + target * nIncrement)
                                Dim strCmd As String = ""
                                If Char.IsUpper(szWholeLine(1)) Then
                                    strCmd = "THEN"
                                Else
                                    strCmd = "then"
                                End If
                                If szWholeLine(4) = " " Then strCmd = strCmd & " "
                                szUpdatedLine += strCmd & szNewNum

                                szWholeLine = Replace(szWholeLine, strCmd, "", 1, 1)
                                szWholeLine = Replace(szWholeLine, strLineNum, "", 1, 1)

                            End If
                        ElseIf szWholeLine.StartsWith("run", True, Nothing) Then

                            'Locate line number after run
                            nOnPos = 0
                            strOSLineNum = ""
                            target = GetTargetLineNumber(cLineNumbers, szSrc, szWholeLine, nOnPos, 3, strOSLineNum)
                            If target <> -1 Then
                                szNewNum = CStr(nStart + target * nIncrement)
                                Dim strCmd As String = ""
                                If Char.IsUpper(szWholeLine(1)) Then
                                    strCmd = "RUN"
                                Else
                                    strCmd = "run"
                                End If
                                If szWholeLine(3) = " " Then strCmd = strCmd & " "
                                szUpdatedLine += strCmd & szNewNum

                                szWholeLine = Replace(szWholeLine, strCmd, "", 1, 1)
                                szWholeLine = Replace(szWholeLine, strOSLineNum, "", 1, 1)
                            ElseIf strOSLineNum <> "" Then
                                ' Only a number that names no line is refused; a RUN with no number stays as it is.
                                frmMain.m_Logger.LogWarning("Line """ & szLine & """ does not refer to an existing line number.", fileName, y + 1)
                                bOutOfRange = True
                            End If
                        End If
                    End If
                    szUpdatedLine += Left(szWholeLine, 1)
                    If szWholeLine.Length > 0 Then
                        szWholeLine = Right(szWholeLine, szWholeLine.Length - 1)
                    End If
                Loop
                szSrc(y) = szUpdatedLine
            End If
            y += 1
        Loop

        ' Every unresolved target has been logged by now; leading numbers are not replaced when
        ' any target failed.
        If bOutOfRange Then Return "##INVALID##"

        y = 0
        Do While y <= nLines - 1

            ' Renumber the line
            If szSrc(y) = "" Then
                Return 1
            End If

            szLine = szSrc(y)
            Dim strTemp As String = szLine.ToLower()

            If Not strTemp(0) = "!" _
                And Not strTemp.StartsWith("generateto", True, Nothing) _
                And Not strTemp.StartsWith("todo", True, Nothing) _
                And Not strTemp.StartsWith("#region", True, Nothing) _
                And Not strTemp.StartsWith("#endregion", True, Nothing) Then

                ' Leading spaces before the number are counted and written back in front of the
                ' new number.
                x = 0
                Do While szLine(x) = " "
                    x += 1
                Loop

                ' Advance over the line number.
                p = x
                ' The old digits are skipped and replaced by nStart; the rest of the line,
                ' including any space after the number, is kept.
                Do While (IsNumeric(szLine(p)) And p < Len(szLine))
                    p += 1
                Loop

                ' Add the line number.
                szNewNum = ""
                For n As Integer = 0 To x - 1
                    szNewNum &= " "
                Next n
                szNewNum &= CStr(nStart)
                szNewNum &= Right(szLine, Len(szLine) - p)

                szSrc(y) = szNewNum
                ' nStart advances only for lines that received a number, in the same order
                ' cLineNumbers was filled. The Nth numbered line therefore gets nStart + N *
                ' nIncrement, which is the value the first pass already wrote into jump targets.
                nStart = nStart + nIncrement
            End If

            y += 1
        Loop

        'Rebuild string
        'To avoid adding a superfluous CRLF, the last line is appended without one
        Dim s_szRetVal As System.Text.StringBuilder = New System.Text.StringBuilder
        y = 0
        Do While y <= nLines - 1
            If y = nLines - 1 Then
                s_szRetVal.Append(szSrc(y))
            Else
                s_szRetVal.Append(szSrc(y) & vbCrLf)
            End If
            y += 1
        Loop

        Return s_szRetVal.ToString

    End Function

    ''' <summary>
    ''' Reads the line backwards, collecting digit runs. A non-digit after a run moves on to the next
    ''' slot, so blanks and commas between targets leave no empty slot, and the first letter stops
    ''' the scan. Runs are reversed back to normal digit order but listed right to left:
    ''' "on x goto 100, 200" fills "200" then "100" and returns 2. strLineNumbers is filled in the
    ''' caller's array.
    ''' </summary>
    Public Function GetONLineNumbers(ByVal szLine As String, ByVal nStartPos As Integer, ByVal strLineNumbers() As String) As Integer
        Dim nPos As Integer
        Dim nCounter As Integer
        Dim nTargetLineNum As Integer
        Dim strCode, szReversed As String

        szReversed = ReverseString(szLine)

        'Reverse string as we may not know how many digits the line number comprises
        'Step one character at a time until we encounter a non-numeric character
        nPos = 0
        nCounter = 0
        Dim bBuildingLineNum As Boolean = True
        strLineNumbers(nCounter) = ""
        ' A statement with no digits after its last letter leaves slot 0 empty, which the caller
        ' reports as a missing target.
        Do While bBuildingLineNum = True
            If IsNumeric(szReversed(nPos)) Then
                strLineNumbers(nCounter) &= szReversed(nPos)
            Else
                ' Only the first non-digit after a run ends it; the slot count is then the number
                ' of runs, the one next to the keyword included.
                If strLineNumbers(nCounter) <> "" Then nCounter += 1
                'We check for alpha characters in case the BASIC interpreter errors due to an undefined statement
                If szReversed(nPos) >= "a" And szReversed(nPos) <= "z" _
                    Or szReversed(nPos) >= "A" And szReversed(nPos) <= "Z" Then
                    bBuildingLineNum = False
                End If

            End If
            nPos += 1
        Loop

        'Reverse strings back to the regular readable format
        For q As Integer = 0 To nCounter - 1
            strLineNumbers(q) = ReverseString(strLineNumbers(q))
        Next

        Return nCounter
    End Function

    Private Function ReverseString(ByVal strString As String)
        Dim s As String = ""
        Dim i As Integer
        Dim o As Integer
        o = 0
        For i = Len(strString) - 1 To 0 Step -1
            s &= strString(i)
        Next i

        Return s
    End Function

    ''' <summary>
    ''' Reads the digits that follow the first nCmdLen characters of szLine and returns them through
    ''' strLine so the caller can remove them. Gives the target's position in cLineNumbers, or -1
    ''' when no entry matches. Marker entries are skipped, and each one lowers the index by two.
    ''' </summary>
    Public Function GetTargetLineNumber(ByVal cLineNumbers As Collection, ByVal szSrc() As String, ByVal szLine As String, ByVal nCharPos As Integer, ByVal nCmdLen As Integer, ByRef strLine As String) As Integer
        Dim nPos As Integer
        Dim n As Integer = 0
        Dim y As Integer = 0
        Dim strSearch As String = ""

        'Read the line number after the command
        strLine = Trim(Right(szLine, Len(szLine) - nCmdLen))
        nPos = 0
        strSearch = ""
        ' With no digits after the command, strLine comes back empty.
        Do While nPos < Len(strLine) AndAlso IsNumeric(strLine(nPos))
            strSearch &= strLine(nPos)
            nPos += 1
            If nPos >= Len(strLine) Then Exit Do
        Loop
        strLine = strSearch

        'After finding the line number, find the index number from cBasicV2LineNumbers
        'Then subtract the count of REM lines above it.
        Dim nTargetIndex As Integer = -1
        Dim i As Integer = 0
        For Each str As String In cLineNumbers

            Dim strTemp As String = str.ToLower()

            ' If the line matches any of the hidden element, above continue to the next line
            If strTemp = "!" Or _
               strTemp.StartsWith("generateto", True, Nothing) Or _
               strTemp.StartsWith("todo", True, Nothing) Or _
               strTemp.StartsWith("#region", True, Nothing) Or _
               strTemp.StartsWith("#endregion", True, Nothing) Then
                n += 1
                Continue For
            End If
            If str = strSearch Then
                nTargetIndex = i - (n * 2)
                Exit For
            End If
            i += 1
        Next

        'Exclude REM lines above the target as they will no longer exist in the file.
        Return nTargetIndex
    End Function

    ''' <summary>
    ''' Same lookup as GetTargetLineNumber, but a GOTO or GOSUB after the command is skipped. It is
    ''' handed back in szInsertAfter with a trailing space, in the case of its second character.
    ''' szInsertAfter is left untouched when neither keyword is present.
    ''' </summary>
    Public Function GetTargetLineNumberAfterThen(ByVal cLineNumbers As Collection, ByVal szSrc() As String, ByVal szLine As String, ByVal nCharPos As Integer, ByVal nCmdLen As Integer, ByRef strLine As String, ByRef szInsertAfter As String) As Integer
        Dim nPos As Integer
        Dim n As Integer = 0
        Dim y As Integer = 0
        Dim strSearch As String = ""

        'Read the line number after the command, skipping a goto or gosub
        Dim szTempString As String = Trim(Right(szLine, Len(szLine) - nCmdLen))
        If szTempString.StartsWith("goto", True, Nothing) Then
            If Char.IsUpper(szTempString(1)) Then
                szInsertAfter = "GOTO "
            Else
                szInsertAfter = "goto "
            End If
            szTempString = Trim(Right(szTempString, szTempString.Length - 4))
        End If
        If szTempString.StartsWith("gosub", True, Nothing) Then
            If Char.IsUpper(szTempString(1)) Then
                szInsertAfter = "GOSUB "
            Else
                szInsertAfter = "gosub "
            End If
            szTempString = Trim(Right(szTempString, szTempString.Length - 5))
        End If

        nPos = 0
        strSearch = ""
        Do While IsNumeric(szTempString(nPos))
            strSearch &= szTempString(nPos)
            nPos += 1
            If nPos >= Len(szTempString) Then Exit Do
        Loop
        strLine = strSearch

        'After finding the line number, find the index number from cBasicV2LineNumbers
        'Then subtract the count of REM lines above it.
        Dim nTargetIndex As Integer = -1
        Dim i As Integer = 0
        For Each str As String In cLineNumbers

            Dim strTemp As String = str.ToLower()

            ' If the line matches any of the hidden element, above continue to the next line
            If strTemp = "!" Or _
               strTemp.StartsWith("generateto", True, Nothing) Or _
               strTemp.StartsWith("todo", True, Nothing) Or _
               strTemp.StartsWith("#region", True, Nothing) Or _
               strTemp.StartsWith("#endregion", True, Nothing) Then
                n += 1
                Continue For
            End If
            If str = strSearch Then
                nTargetIndex = i - (n * 2)
                Exit For
            End If
            i += 1
        Next

        'Exclude REM lines above the target as they will no longer exist in the file.
        Return nTargetIndex
    End Function

    'Should be replaced with the previous function
    Public Function GetTargetLineNumber(ByVal szSrc() As String, ByVal szLine As String, ByVal nCharPos As Integer, ByVal nCmdLen As Integer, ByRef strLine As String) As Integer
        ' Looks the number up in szSrc directly. The text after the command starts nCharPos +
        ' nCmdLen - 1 characters in: for "10 goto 50", nCharPos 4 and nCmdLen 4 skip seven
        ' characters, leaving "50". Each line starting with "!" above the match lowers the result
        ' by one.
        Dim nPos As Integer
        Dim n As Integer = 0
        'Read the line number after the command
        strLine = Trim(Right(szLine, Len(szLine) - nCharPos - nCmdLen + 1))
        nPos = 0
        Dim strSearch = ""
        Do While IsNumeric(strLine(nPos))
            strSearch &= strLine(nPos)
            nPos += 1
            If nPos >= Len(strLine) Then Exit Do
        Loop
        strLine = strSearch

        'After finding the line number, find the index number from cBasicV2LineNumbers
        'Then subtract the count of REM lines above it.
        Dim nTargetIndex As Integer = -1
        For nPos = 0 To szSrc.GetUpperBound(0)
            'If REM go to the next line
            If InStr(szSrc(nPos), "!") = 1 Then
                n += 1
            End If
            ' The match is on the start of the whole line, so the first line whose text begins
            ' with these digits wins.
            If InStr(szSrc(nPos), strSearch) = 1 Then
                nTargetIndex = nPos - n

                Exit For
            End If
        Next


        'Exclude REM lines above the target as they will no longer exist in the file.
        Return nTargetIndex
    End Function


    ''' <summary>
    ''' Returns -1 for an empty or Nothing number or when no entry matches. Entries equal to "!"
    ''' count twice against the index.
    ''' </summary>
    Public Function GetONTargetLineNumber(ByVal cLineNumbers As Collection, ByVal szSrc() As String, ByVal strLineNumber As String) As Integer

        'Return value -1 means the target line number is not valid
        If strLineNumber = "" Or strLineNumber = Nothing Then Return -1

        'Manage REMs in the returned value
        Dim n As Integer = 0

        'After finding the line number, find the index number from cBasicV2LineNumbers
        'Then subtract the count of REM lines above it.
        Dim nTargetIndex As Integer = -1
        Dim i As Integer = 0
        For Each str As String In cLineNumbers

            If str = "!" Then
                n += 1
            End If
            If str = strLineNumber Then
                nTargetIndex = i - (n * 2)
                Exit For
            End If
            i += 1
        Next

        'Exclude REM lines above the target as they will no longer exist in the file.
        Return nTargetIndex

    End Function

    ''' <summary>
    ''' Returns the lines trimmed and indented, each ending in CRLF. CodeOpt 1 upper-cases and 4
    ''' lower-cases first, while 0 keeps case. Under Option Compare Text the keyword cases match in
    ''' any letter case. The first word is taken up to the first space only. With nColWidth 2, FOR
    ''' sits at column 0, its body at 2 and NEXT back at 0.
    ''' </summary>
    Public Function TidyPBASICCodeAdjustWidth(ByVal szSrc() As String, ByVal nColWidth As Integer, ByVal CodeOpt As Integer) As String
        Dim n As Integer
        Dim y As Integer
        Dim nIndentCounter As Integer = 0
        Dim szIndent As String = ""
        Dim p As Integer = 0
        Dim sz As String = ""
        Dim szText As String = ""
        Dim r As String
        Dim s As String()

        For y = 0 To szSrc.GetUpperBound(0)
            Select Case CodeOpt
                Case 0
                    sz = szSrc(y)
                Case 1
                    sz = szSrc(y).ToUpper
                Case 4
                    sz = szSrc(y).ToLower
            End Select

            sz = Trim(sz)
            s = sz.Split(" ")
            r = s(0)
            Select Case r
                Case Is = "for",
                    Is = "repeat",
                    Is = "while",
                    Is = "if",
                    Is = "defproc", Is = "do"
                    szText = szText & szIndent & sz & vbCrLf
                    nIndentCounter += nColWidth
                    szIndent = CreateIndentString(nIndentCounter)

                Case Is = "next",
                    Is = "until",
                    Is = "wend",
                    Is = "endif",
                    Is = "endproc"
                    nIndentCounter -= nColWidth
                    ' Extra closing keywords clamp the indent at zero instead of going negative.
                    If nIndentCounter < 0 Then nIndentCounter = 0
                    szIndent = CreateIndentString(nIndentCounter)
                    szText = szText & szIndent & sz & vbCrLf


                ' ELSE lines up with its IF, then the branch below is indented again.
                Case Is = "else"
                    nIndentCounter -= nColWidth
                    If nIndentCounter < 0 Then nIndentCounter = 0
                    szIndent = CreateIndentString(nIndentCounter)
                    szText = szText & szIndent & sz & vbCrLf
                    nIndentCounter += nColWidth
                    szIndent = CreateIndentString(nIndentCounter)
                Case Else
                    szText = szText & szIndent & sz & vbCrLf

            End Select

        Next

        TidyPBASICCodeAdjustWidth = szText


    End Function

    ''' <summary>
    ''' Returns nColWidth spaces; zero or less gives "".
    ''' </summary>
    Private Function CreateIndentString(ByVal nColWidth As Integer) As String
        Dim n As Integer
        Dim sz As String = ""

        n = 0
        For n = 1 To nColWidth
            sz = sz & " "
        Next n
        CreateIndentString = sz

    End Function

    ''' <summary>
    ''' Keeps non-blank lines as they are, except the last, which is trimmed and gets no CRLF. A
    ''' blank last line leaves a trailing CRLF from the line before it. szSrc needs at least one
    ''' element.
    ''' </summary>
    Public Function TidyAssyCodeRemoveBlankLines(ByVal szSrc() As String) As String
        Dim y As Integer
        Dim p As Integer = 0
        Dim szRetVal As String = ""

        For y = 0 To szSrc.GetUpperBound(0) - 1
            If Trim(szSrc(y)) <> "" Then
                szRetVal &= szSrc(y) & vbCrLf
            End If
        Next
        If Trim(szSrc(szSrc.GetUpperBound(0))) <> "" Then

            szRetVal &= Trim(szSrc(szSrc.GetUpperBound(0)))
        End If

        Return szRetVal


    End Function

    ''' <summary>
    ''' Like TidyAssyCodeRemoveBlankLines, but every kept line is trimmed.
    ''' </summary>
    Public Function TidyCodeRemoveBlankLines(ByVal szSrc() As String) As String
        Dim y As Integer
        Dim p As Integer = 0
        Dim szRetVal As String = ""

        For y = 0 To szSrc.GetUpperBound(0) - 1
            If Trim(szSrc(y)) <> "" Then
                szRetVal &= Trim(szSrc(y)) & vbCrLf
            End If
        Next
        If Trim(szSrc(szSrc.GetUpperBound(0))) <> "" Then

            szRetVal &= Trim(szSrc(szSrc.GetUpperBound(0)))
        End If

        Return szRetVal


    End Function


    ''' <summary>
    ''' Reformats each non-blank line in place; lines reported as "##NOCHANGE##" keep their text.
    ''' </summary>
    Public Sub TidyCodeAdjustColumnWidth(ByVal szSrc() As String, ByVal nColWidth As Integer)
        'Split lines into their component parts. count = lenght of string(0)
        'No for, while repeat loops. Should contain little or no cmds.
        Dim y As Integer
        Dim p As Integer = 0
        Dim szText As String = ""

        For y = 0 To szSrc.GetUpperBound(0)

            If Trim(szSrc(y)) <> "" Then

                Dim szLine As String = szSrc(y)
                Dim szRetVal As String = ReformatLine(szLine)

                'Return modified string
                If szRetVal <> "##NOCHANGE##" Then

                    szSrc(y) = szRetVal

                Else
                    szSrc(y) = szLine
                End If


            End If

        Next y

    End Sub

    ''' <summary>
    ''' Checks run in this order: comment lines, "*=" lines, lines containing "=", lines starting
    ''' with a letter (label in the first column), then lines starting with a space or tab. Anything
    ''' else returns "##NOCHANGE##". The comment, from the first ";" on, is cut off first and
    ''' appended last, and spacing is rebuilt with tabs. AssemblerFunction.ContainsDirective returns
    ''' "##NODIRECTIVES##" or text that is used as the line.
    ''' </summary>
    Private Function ReformatLine(ByVal szline As String) As String
        'split by spaces after accounting for comments
        'determine if string stars with a space or tab
        Dim n As Integer
        Dim s_szRetVal As String = ""
        Dim s_szComment As String = ""
        Dim szOutput As String = szline
        Dim s_szDirective As String = ""
        Try

            If szline.StartsWith(";") Then
                Return "##NOCHANGE##"
            End If
            'Leave *=$x lines unchanged
            If Microsoft.VisualBasic.InStr(szline, "*=") > 0 Then
                Return "##NOCHANGE##"
            End If

            ' All spaces and tabs are removed before splitting on "=". "COUNT = $10 ; n" becomes
            ' "COUNT", tab, "= $10", tab, "; n". Only the first two parts of the split are used.
            If Microsoft.VisualBasic.InStr(szline, "=") > 0 Then


                'Find position of semicolon if any
                n = Microsoft.VisualBasic.InStr(szline, ";")
                If n > 0 Then
                    'Text from comment position to end of line
                    s_szComment = Microsoft.VisualBasic.Mid(szline, n)
                    'Remove comment from string
                    szline = Microsoft.VisualBasic.Replace(szline, s_szComment, "", 1, -1, CompareMethod.Text)
                End If


                'remove multiple spaces/tabs
                s_szRetVal = StripWhitespaces(szline)
                s_szRetVal = s_szRetVal.Replace(" ", "")
                s_szRetVal = s_szRetVal.Replace(vbTab, "")

                'equ directives
                Dim s() As String = s_szRetVal.Split("=")
                'If no spaces until the second parameter insert a tab
                If s.GetUpperBound(0) < 1 Then
                    Return szOutput & vbCrLf
                End If
                If s_szComment = "" Then
                    s_szRetVal = Trim(s(0)) & vbTab & "= " & Trim(s(1))
                Else
                    s_szRetVal = Trim(s(0)) & vbTab & "= " & Trim(s(1)) & vbTab & Trim(s_szComment)
                End If
                Return s_szRetVal

            End If
            If szline(0) >= "a" And szline(0) <= "z" Or szline(0) >= "A" And szline(0) <= "Z" Then
                'Find comment position if any
                n = Microsoft.VisualBasic.InStr(szline, ";")
                If n > 0 Then
                    s_szComment = Microsoft.VisualBasic.Mid(szline, n)
                    szline = Microsoft.VisualBasic.Replace(szline, s_szComment, "", 1, -1, CompareMethod.Text)
                End If
                s_szRetVal = StripWhitespaces(szline)

                'split along spaces
                Dim s() As String = s_szRetVal.Split(" ")
                Select Case s.GetUpperBound(0)
                    Case Is = 0
                        'Nmemonics that accept no parameters
                        s_szDirective = AssemblerFunction.ContainsDirective(s_szRetVal)
                        If s_szDirective = "##NODIRECTIVES##" Then
                            Trace.WriteLine("one part")
                            If s_szComment = "" Then
                                s_szRetVal = Trim(s(0))
                            Else
                                s_szRetVal = Trim(s(0)) & vbTab & vbTab & vbTab & Trim(s_szComment)
                                ' Clearing the comment stops the append after the Select from
                                ' adding it a second time.
                                s_szComment = ""
                            End If
                        Else
                            ' The comment is still appended to directive text after the Select.
                            s_szRetVal = s_szDirective
                        End If
                    Case Is = 1
                        s_szDirective = AssemblerFunction.ContainsDirective(s_szRetVal)
                        If s_szDirective = "##NODIRECTIVES##" Then
                            Trace.WriteLine("two parts")
                            If s_szComment = "" Then
                                s_szRetVal = Trim(s(0)) & vbTab & Trim(s(1))
                            Else
                                s_szRetVal = Trim(s(0)) & vbTab & Trim(s(1)) & vbTab & vbTab & Trim(s_szComment)
                                s_szComment = ""
                            End If
                        Else
                            s_szRetVal = s_szDirective
                        End If
                    Case Is = 2
                        Trace.WriteLine("three parts")
                        s_szDirective = AssemblerFunction.ContainsDirective(s_szRetVal)
                        If s_szDirective = "##NODIRECTIVES##" Then
                            If s_szComment = "" Then
                                s_szRetVal = Trim(s(0)) & vbTab & Trim(s(1)) & vbTab & Trim(s(2))
                            Else
                                s_szRetVal = Trim(s(0)) & vbTab & Trim(s(1)) & vbTab & Trim(s(2)) & vbTab & Trim(s_szComment)
                                s_szComment = ""
                            End If
                        Else
                            s_szRetVal = s_szDirective
                        End If
                    ' In this branch directive text is returned without the comment.
                    Case Else
                        'Too many parts, maybe it contains a pseudocode directive
                        Trace.WriteLine("too many parts")
                        s_szDirective = AssemblerFunction.ContainsDirective(s_szRetVal)
                        If s_szDirective = "##NODIRECTIVES##" Then
                            Return "##NOCHANGE##"
                        Else
                            Return s_szDirective
                        End If
                End Select
                If s_szComment <> "" Then
                    s_szRetVal &= vbTab & Trim(s_szComment)
                End If
                Return s_szRetVal
            End If
            ' Output starts with a tab so mnemonics line up in the column after labels.
            If szline.StartsWith(" ") Or szline.StartsWith(vbTab) Then
                'Find comment position if any
                n = Microsoft.VisualBasic.InStr(szline, ";")
                If n > 0 Then
                    s_szComment = Microsoft.VisualBasic.Mid(szline, n)
                    szline = Microsoft.VisualBasic.Replace(szline, s_szComment, "", 1, -1, CompareMethod.Text)
                End If
                s_szRetVal = StripWhitespaces(szline)
                Dim s() As String = s_szRetVal.Split(" ")
                Select Case s.GetUpperBound(0)
                    Case Is = 0
                        'Nmemonics that accept no parameters
                        s_szDirective = AssemblerFunction.ContainsDirective(s_szRetVal)
                        If s_szDirective = "##NODIRECTIVES##" Then
                            Trace.WriteLine("one part")
                            If s_szComment = "" Then
                                s_szRetVal = vbTab & Trim(s(0))
                            Else
                                s_szRetVal = vbTab & Trim(s(0)) & vbTab & vbTab & Trim(s_szComment)
                                s_szComment = ""
                            End If
                        Else
                            s_szRetVal = s_szDirective
                        End If
                    Case Is = 1
                        s_szDirective = AssemblerFunction.ContainsDirective(s_szRetVal)
                        If s_szDirective = "##NODIRECTIVES##" Then
                            Trace.WriteLine("two parts")
                            If s_szComment = "" Then
                                s_szRetVal = vbTab & Trim(s(0)) & vbTab & Trim(s(1))
                            Else
                                s_szRetVal = vbTab & Trim(s(0)) & vbTab & Trim(s(1)) & vbTab & Trim(s_szComment)
                                s_szComment = ""
                            End If
                        Else
                            s_szRetVal = s_szDirective
                        End If
                    Case Is = 2
                        s_szDirective = AssemblerFunction.ContainsDirective(s_szRetVal)
                        If s_szDirective = "##NODIRECTIVES##" Then
                            Trace.WriteLine("three parts")
                            If s_szComment = "" Then
                                s_szRetVal = vbTab & Trim(s(0)) & vbTab & Trim(s(1)) & vbTab & Trim(s(2))
                            Else
                                s_szRetVal = vbTab & Trim(s(0)) & vbTab & Trim(s(1)) & vbTab & Trim(s(2)) & vbTab & Trim(s_szComment)
                                s_szComment = ""
                            End If
                        Else
                            s_szRetVal = s_szDirective
                        End If
                    Case Else
                        'Too many parts, maybe it contains a pseudocode directive
                        Trace.WriteLine("too many parts")

                        s_szDirective = AssemblerFunction.ContainsDirective(s_szRetVal)
                        If s_szDirective = "##NODIRECTIVES##" Then
                            Return "##NOCHANGE##"
                        Else
                            Return s_szDirective
                        End If

                End Select
                If s_szComment <> "" Then s_szRetVal &= vbTab & Trim(s_szComment)
                Return s_szRetVal

            End If
            ' Lines starting with a digit or another symbol are left alone.
            Return "##NOCHANGE##"
        Catch ex As Exception
            Return szline
        End Try
    End Function


    ''' <summary>
    ''' Same layout rules as ReformatLine without directive handling. It returns the line itself
    ''' rather than "##NOCHANGE##", and a line with too many parts comes back with whitespace
    ''' collapsed.
    ''' </summary>
    Private Function ReformatLineBAK(ByVal szline As String) As String
        'split by spaces after accounting for comments
        'determine if string stars with a space or tab
        Dim n As Integer
        Dim s_szRetVal As String = ""
        Dim s_szComment As String = ""
        Dim szOutput As String = szline
        Try

            If szline.StartsWith(";") Then
                Return szline
            End If
            'Leave *=$x lines unchanged
            If Microsoft.VisualBasic.InStr(szline, "*=") > 0 Then
                Return szline
            End If

            If Microsoft.VisualBasic.InStr(szline, "=") > 0 Then


                'Find position of semicolon if any
                n = Microsoft.VisualBasic.InStr(szline, ";")
                If n > 0 Then
                    'Text from comment position to end of line
                    s_szComment = Microsoft.VisualBasic.Mid(szline, n)
                    'Remove comment from string
                    szline = Microsoft.VisualBasic.Replace(szline, s_szComment, "", 1, -1, CompareMethod.Text)
                End If


                'remove multiple spaces/tabs
                s_szRetVal = StripWhitespaces(szline)
                s_szRetVal = s_szRetVal.Replace(" ", "")
                s_szRetVal = s_szRetVal.Replace(vbTab, "")

                'equ directives
                Dim s() As String = s_szRetVal.Split("=")
                'If no spaces until the second parameter insert a tab
                If s.GetUpperBound(0) < 1 Then
                    Return szOutput & vbCrLf
                End If
                If s_szComment = "" Then
                    s_szRetVal = Trim(s(0)) & vbTab & "= " & Trim(s(1))
                Else
                    s_szRetVal = Trim(s(0)) & vbTab & "= " & Trim(s(1)) & vbTab & Trim(s_szComment)
                End If
                Return s_szRetVal

            End If
            If szline(0) >= "a" And szline(0) <= "z" Or szline(0) >= "A" And szline(0) <= "Z" Then
                'Find comment position if any
                n = Microsoft.VisualBasic.InStr(szline, ";")
                If n > 0 Then
                    s_szComment = Microsoft.VisualBasic.Mid(szline, n)
                    szline = Microsoft.VisualBasic.Replace(szline, s_szComment, "", 1, -1, CompareMethod.Text)
                End If
                s_szRetVal = StripWhitespaces(szline)

                'split along spaces
                Dim s() As String = s_szRetVal.Split(" ")
                Select Case s.GetUpperBound(0)
                    Case Is = 0
                        'Nmemonics that accept no parameters
                        Trace.WriteLine("one part")
                        s_szRetVal = Trim(s(0))
                    Case Is = 1
                        Trace.WriteLine("two parts")
                        s_szRetVal = Trim(s(0)) & vbTab & Trim(s(1))
                    Case Is = 2
                        Trace.WriteLine("three parts")
                        s_szRetVal = Trim(s(0)) & vbTab & Trim(s(1)) & vbTab & Trim(s(2))
                    Case Else
                        Trace.WriteLine("too many parts")
                End Select
                If s_szComment <> "" Then
                    s_szRetVal &= vbTab & Trim(s_szComment)
                End If
                Return s_szRetVal
            End If
            If szline.StartsWith(" ") Or szline.StartsWith(vbTab) Then
                'Find comment position if any
                n = Microsoft.VisualBasic.InStr(szline, ";")
                If n > 0 Then
                    s_szComment = Microsoft.VisualBasic.Mid(szline, n)
                    szline = Microsoft.VisualBasic.Replace(szline, s_szComment, "", 1, -1, CompareMethod.Text)
                End If
                s_szRetVal = StripWhitespaces(szline)
                Dim s() As String = s_szRetVal.Split(" ")
                Select Case s.GetUpperBound(0)
                    Case Is = 0
                        'Nmemonics that accept no parameters
                        Trace.WriteLine("one part")
                        s_szRetVal = vbTab & Trim(s(0))
                    Case Is = 1
                        Trace.WriteLine("two parts")
                        s_szRetVal = vbTab & Trim(s(0)) & vbTab & Trim(s(1))
                    Case Is = 2
                        Trace.WriteLine("three parts")
                        s_szRetVal = vbTab & Trim(s(0)) & vbTab & Trim(s(1)) & vbTab & Trim(s(2))
                    Case Else
                        Trace.WriteLine("too many parts")
                End Select
                If s_szComment <> "" Then s_szRetVal &= vbTab & Trim(s_szComment)
                Return s_szRetVal

            End If

            Return szline & vbCrLf
        Catch ex As Exception


            Return szline

        End Try
    End Function

    ''' <summary>
    ''' Collapses each run of whitespace, tabs included, to one space and drops leading and trailing
    ''' whitespace. A tab, "lda  #1 " and a tab gives "lda #1".
    ''' </summary>
    Public Function StripWhitespaces(ByVal szLine As String) As String

        Dim s_IsWhitespace As Boolean
        Dim s_StringBuilder As New System.Text.StringBuilder(szLine.Length)

        Dim index As Integer
        For index = 0 To szLine.Length - 1
            Dim s_WasWhitespace As Boolean = s_IsWhitespace
            s_IsWhitespace = Char.IsWhiteSpace(szLine(index))
            If Not s_IsWhitespace Then
                If s_WasWhitespace AndAlso s_StringBuilder.Length > 0 Then
                    s_StringBuilder.Append(Space(1))
                End If
                s_StringBuilder.Append(szLine(index))
            End If
        Next
        Return s_StringBuilder.ToString()
    End Function

    ''' <summary>
    ''' Trims each non-empty line and makes sure one space follows its leading number, so "10print"
    ''' becomes "10 print". The digit scan has no length check, so each line must hold a non-digit
    ''' after its number and must not be only spaces.
    ''' </summary>
    Public Sub TidyCodeInsertSpace(ByVal szSrc() As String)

        'Add a space between the line number and the code
        Dim y As Integer
        Dim p As Integer = 0
        Dim szText As String = ""
        Dim w As String
        Dim s As String()

        For y = 0 To szSrc.GetUpperBound(0)
            If szSrc(y) <> "" Then

                p = 0
                w = Trim(szSrc(y))

                Do While IsNumeric(w(p))
                    p += 1
                Loop

                If w(p) <> " " Then 'New code. Insert space after line number
                    szSrc(y) = w.Insert(p, " ")
                Else

                    szSrc(y) = w

                End If
            End If

        Next y

    End Sub

    ''' <summary>
    ''' nOpts 0 makes no change. 1 and 4 change case outside the first quoted string, 2 and 5 change
    ''' the whole line, and 3 and 6 change only the first quoted string.
    ''' </summary>
    Public Sub TidyCodeWithOpts(ByVal szSrc() As String, ByVal nOpts As Integer)

        ' The order of the integers must match MdiMain.cmdTidyCode_ButtonClick
        Select Case nOpts
            Case Constants.TidyCodeOpts.tdyNoChange

            Case Constants.TidyCodeOpts.tdyKeyToUpper 'Turn all to uppercase. Leave anything in quotes
                'parse each line. Convert each character until a double quote found on the right hand side
                Dim p As Integer
                Dim x As Integer
                Dim y As Integer = 0
                Dim p1 As Integer = 0
                For p = 0 To szSrc.GetUpperBound(0)
                    If szSrc(p) <> "" Then
                        Dim ln As String = szSrc(p)
                        ' x is the 1-based position of the opening quote, so Left(ln, x) ends with
                        ' it, and y stops on the closing quote, which goes into the middle part.
                        ' `10 print "Hi":a=1` becomes `10 PRINT "Hi":A=1`. Only the first quoted
                        ' string is protected, and with no closing quote the rest of the line is
                        ' protected.
                        x = InStr(ln, Chr(34), CompareMethod.Binary) 'Pos of first quote char
                        If x > 0 Then
                            y = x
                            Do While ln(y) <> Chr(34) And y <> Len(ln) - 1
                                y += 1
                            Loop
                            Dim szLeft As String = Left(ln, x)
                            Dim szLeftPart As String = Right(ln, Len(ln) - y - 1)
                            Dim szCenterPart As String = Mid(ln, x + 1, y - x + 1)
                            'Move found characters to a new string
                            szLeft = szLeft.ToUpper
                            szLeftPart = szLeftPart.ToUpper
                            'Concatenate the strings, then replace the original with the updated string
                            ln = szLeft & szCenterPart & szLeftPart
                            'Update the original string
                            szSrc(p) = ln
                        Else


                            szSrc(p) = szSrc(p).ToUpper

                        End If

                    End If

                Next

            Case Constants.TidyCodeOpts.tdyKeyAndTextToUpper
                'Turn all to uppercase
                For y As Integer = 0 To szSrc.GetUpperBound(0)
                    If szSrc(y) <> "" Then

                        szSrc(y) = szSrc(y).ToUpper

                    End If

                Next

            ' Only the text of the first quoted string, with its closing quote, changes case. Code
            ' around it and lines without a quote stay as they are.
            Case Constants.TidyCodeOpts.tdyTextToUpper 'Turn all to uppercase. Start in code segment only. Leave anything in quotes
                'parse each line. Convert each character until a double quote found on the right hand side
                Dim p As Integer
                Dim x As Integer
                Dim y As Integer
                For p = 0 To szSrc.GetUpperBound(0)
                    If szSrc(p) <> "" Then
                        Dim ln As String = szSrc(p)
                        x = InStr(ln, Chr(34), CompareMethod.Binary) 'Pos of first quote char
                        If x > 0 Then
                            y = x
                            Do While ln(y) <> Chr(34) And y <> Len(ln) - 1
                                y += 1
                            Loop
                            Dim szLeft As String = Left(ln, x)
                            Dim szRight As String = Right(ln, Len(ln) - y - 1)
                            Dim szCtr As String = Mid(ln, x + 1, y - x + 1)
                            'Move found characters to a new string
                            szCtr = szCtr.ToUpper
                            'Concatenate the strings, then replace the original with the updated string
                            ln = szLeft & szCtr & szRight
                            'Update the original string
                            szSrc(p) = ln
                        End If

                    End If

                Next


            ' Same split as case 1, with the text outside the first quoted string lowered instead.
            Case Constants.TidyCodeOpts.tdyKeyToLower 'Turn all to lowercase. Leave anything in quotes

                Dim p As Integer
                Dim x As Integer = 0
                Dim y As Integer = 0
                For p = 0 To szSrc.GetUpperBound(0)
                    If szSrc(p) <> "" Then
                        Dim ln As String = szSrc(p)
                        x = InStr(ln, Chr(34), CompareMethod.Binary) 'Pos of first quote char
                        If x > 0 Then
                            y = x
                            Do While ln(y) <> Chr(34) And y <> Len(ln) - 1
                                y += 1
                            Loop
                            Dim szLeft As String = Left(ln, x)
                            Dim szRight As String = Right(ln, Len(ln) - y - 1)
                            Dim szCtr As String = Mid(ln, x + 1, y - x + 1)
                            'Move found characters to a new string
                            szLeft = szLeft.ToLower
                            szRight = szRight.ToLower
                            'Concatenate the strings, then replace the original with the updated string
                            ln = szLeft & szCtr & szRight
                            'Update the original string
                            szSrc(p) = ln
                        Else

                            szSrc(p) = szSrc(p).ToLower

                        End If

                    End If

                Next

            Case Constants.TidyCodeOpts.tdyKeyAndTextToLower
                'Turn all to lowercase
                For y As Integer = 0 To szSrc.GetUpperBound(0)
                    If szSrc(y) <> "" Then

                        szSrc(y) = szSrc(y).ToLower

                    End If

                Next

            ' Only the text of the first quoted string, with its closing quote, changes case. Code
            ' around it and lines without a quote stay as they are.
            Case Constants.TidyCodeOpts.tdyTextToLower 'Turn all to lowercase. Start in code segment only. Leave anything in quotes
                'parse each line. Convert each character until a double quote found on the right hand side
                Dim p As Integer
                Dim x As Integer
                Dim y As Integer
                For p = 0 To szSrc.GetUpperBound(0)
                    If szSrc(p) <> "" Then
                        Dim ln As String = szSrc(p)
                        x = InStr(ln, Chr(34), CompareMethod.Binary) 'Pos of first quote char
                        If x > 0 Then
                            y = x
                            Do While ln(y) <> Chr(34) And y <> Len(ln) - 1
                                y += 1
                            Loop
                            Dim szLeft As String = Left(ln, x)
                            Dim szRight As String = Right(ln, Len(ln) - y - 1)
                            Dim szCtr As String = Mid(ln, x + 1, y - x + 1)
                            'Move found characters to a new string
                            szCtr = szCtr.ToLower
                            'Concatenate the strings, then replace the original with the updated string
                            ln = szLeft & szCtr & szRight
                            'Update the original string
                            szSrc(p) = ln
                        End If

                    End If

                Next

        End Select

    End Sub

End Class
