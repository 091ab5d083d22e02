''' <summary>
''' Converts one listing. A file ending in .TXT, in any case, is read as text lines; any other file
''' is read as raw bytes, with CR ending each line.
''' </summary>
Public Class cDevelop64Converter
    ''' <summary>
    ''' Ten spaces. In the SEQ path its length is the label column width, and unlabelled code lines
    ''' get the same indent so the two line up.
    ''' </summary>
    Private Const gszPadString As String = "          "
    ''' <summary>
    ''' Indent put before every TXT instruction result and before each continuation line of
    ''' multi-line BYT text.
    ''' </summary>
    Private Const gszBytePadString As String = "          "

    Public Function Convert(ByVal szSourceFile As String, ByVal szDest As String) As Boolean
        Try
            Dim stOutput As New System.Text.StringBuilder
            Dim szLine As String
            Dim szOutput As String
            Dim nEndComment As Integer
            Dim szCodeLine As String
            Dim szPrevLine As String = ""

            If szSourceFile.ToUpper.EndsWith(".TXT") Then
                Dim asOutput As String()

                ' Read the source file into an array, one line per item
                asOutput = System.IO.File.ReadAllLines(szSourceFile)
                For Each szLine In asOutput
                    ' Is it a relocation declaration?
                    If szLine.StartsWith("STRADR") Or szLine.StartsWith("@") Then
                        ' Yes, handle the relocation declaration
                        szOutput = ProcessSTRADR(szLine)
                        szOutput = szOutput.Replace(";;", ";")
                        stOutput.AppendLine(szOutput)
                    ElseIf szLine.StartsWith(" ") Then
                        ' It starts with a space, so it's a code or comment line
                        szOutput = ProcessInstructionTXT(szLine)
                        szOutput = szOutput.Replace(";;", ";")
                        ' Unlike relocation lines, code lines are upper-cased here.
                        stOutput.AppendLine(szOutput.ToUpper)
                    Else
                        ' Check for a pure comment line
                        If Trim(szLine.StartsWith(";")) = False Then
                            ' Not a comment line, but have to see if a space or data bytes follow
                            nEndComment = InStr(szLine, " ")
                            szLine = szLine.Replace(";;", ";")
                            If nEndComment > 0 Then
                                ' Extract the label
                                szCodeLine = Left(szLine.ToUpper, nEndComment - 1)
                                ' The label gets one space, then the processed text adds its own
                                ' ten-space pad.
                                stOutput.Append(szCodeLine + " ")

                                ' Process all but the label part
                                szOutput = ProcessInstructionTXT(Right(szLine, szLine.Length - nEndComment))
                                szOutput = szOutput.Replace(";;", ";")
                                stOutput.AppendLine(szOutput.ToUpper)
                            Else
                                ' A line with no space, such as a lone label, is copied
                                ' upper-cased without parsing.
                                stOutput.AppendLine(szLine.ToUpper)
                            End If
                        Else
                            ' Pure comment line, just output it
                            stOutput.AppendLine(szLine.ToUpper)
                        End If
                    End If

                    szPrevLine = szLine.ToUpper
                Next
            Else
                Dim stAllLines As New List(Of String)
                Dim stLine As String = ""

                ' It's a SEQ file, so we need to read it as CBM-ASCII
                Using stReader As New System.IO.BinaryReader(System.IO.File.Open(szSourceFile, IO.FileMode.Open))
                    For i As Integer = 0 To stReader.BaseStream.Length - 1
                        Dim nByte As Byte = stReader.ReadByte()
                        ' LF becomes a space and CR ends the line. Bytes after the final CR are
                        ' never added, and an empty file gives no lines.
                        Select Case nByte
                            Case 10
                                stLine &= " "
                            Case 13
                                ' Append current line as new line
                                stAllLines.Add(stLine)
                                stLine = ""
                            Case Else
                                ' Chr maps each remaining byte to one character with no other
                                ' translation.
                                stLine &= Chr(nByte)
                        End Select
                    Next
                End Using

                ' Now read all lines and convert any code lines
                For Each szLine In stAllLines
                    ' Is it a relocation declaration?
                    If szLine.StartsWith("STRADR") Or szLine.StartsWith("@") Then
                        ' Yes, handle the relocation declaration
                        szOutput = ProcessSTRADR(szLine)
                        szOutput = szOutput.Replace(";;", ";")
                        stOutput.AppendLine(szOutput)
                    ElseIf szLine.StartsWith(" ") Then
                        ' It starts with a space, so it's a code or comment line
                        szOutput = ProcessInstructionSEQ(szLine)
                        szOutput = szOutput.Replace(";;", ";")
                        ' Unlabelled code lines get the label column width as padding so they
                        ' align with labelled ones.
                        szOutput = gszPadString + szOutput
                        stOutput.AppendLine(szOutput)
                    Else
                        ' A line starting with / is blanked and falls through to an empty output
                        ' line, so line count is kept.
                        If szLine.StartsWith("/") Then
                            ' DevLine commented out
                            szLine = ""
                        End If

                        ' Check for a pure comment line
                        If Trim(szLine.StartsWith(";")) = False Then
                            ' Not a comment line, but have to see if a space or data bytes follow
                            nEndComment = InStr(szLine, " ")
                            szLine = szLine.Replace(";;", ";")
                            If nEndComment > 0 Then
                                ' Extract the label and put it at head of line
                                szCodeLine = Left(szLine.ToUpper, nEndComment - 1).PadRight(gszPadString.Length - 1, " ") + " "
                                ' PadRight never truncates, so a space always separates even a
                                ' long label from the instruction.
                                stOutput.Append(szCodeLine)

                                ' Process all but the label part
                                szOutput = LTrim(ProcessInstructionSEQ(Right(szLine, szLine.Length - nEndComment)))
                                ' LTrim on the processed text strips the leading spaces of an EQU
                                ' result, so '=' starts at the code column.
                                szOutput = szOutput.Replace(";;", ";")
                                stOutput.AppendLine(szOutput.ToUpper)
                            Else
                                stOutput.AppendLine(szLine.ToUpper)
                            End If
                        Else
                            ' Pure comment line, just output it
                            stOutput.AppendLine(szLine.ToUpper)
                        End If
                    End If
                Next
            End If

            ' Output the file if a dest has been passed in
            If szDest = "" Then
                ' An empty destination shows the result in a modal preview instead of writing a
                ' file.
                Dim oPreview As New dlgPreview

                oPreview.txtPreview.Text = stOutput.ToString
                oPreview.ShowDialog()
            Else
                System.IO.File.WriteAllText(szDest, stOutput.ToString)
            End If

            Return True
        Catch ex As Exception
            ' Output is built in memory first, so a failure before the write shows the exception
            ' text, returns False and leaves the destination untouched.
            MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' STRADR EQU $C000 becomes '*=  $C000'. The match is case-sensitive and needs exactly one
    ''' space before EQU; otherwise only junk removal and Trim apply.
    ''' </summary>
    Private Function ProcessSTRADR(ByVal szLine As String) As String
        Dim szReturn As String

        szReturn = RemoveJunk(szLine)
        If szReturn.Contains("STRADR") = True Then
            szReturn = Trim(szReturn.Replace("STRADR EQU", "*= "))
        Else
            szReturn = Trim(szReturn.Replace("@ EQU", "*= "))
        End If

        Return szReturn
    End Function

    ''' <summary>
    ''' Keeps only codes 32 to 126; control bytes and codes from 127 up are dropped.
    ''' </summary>
    Private Function RemoveJunk(ByVal szLine As String) As String
        Dim szReturn As String = ""

        For Each chChar As Char In szLine
            If Asc(chChar) >= 32 And Asc(chChar) < 127 Then
                szReturn &= chChar
            End If
        Next

        Return szReturn
    End Function

    ''' <summary>
    ''' The operand follows the mnemonic directly, then a space and comment. After the last two
    ''' characters are cut, LDA#$00 SET gives 'LDA #$00 ;SET'.
    ''' </summary>
    Private Function ProcessInstructionSEQ(ByVal szLine As String) As String
        Dim szOutput As String = ""
        Dim szPrefix As String = ""
        Dim szComment As String = ""
        Dim szTempLine As String = ""
        Dim nIndex As Integer = 0
        Dim nCurrentCode As Integer = 0
        Dim nStart As Integer = 0
        Dim bIsUncommented As Boolean

        Try
            Do Until nIndex >= szLine.Length
                nCurrentCode = Asc(szLine(nIndex))
                szTempLine &= Chr(nCurrentCode)
                nIndex += 1
            Loop

            ' The last two characters are always dropped; a line shorter than two makes Left throw
            ' and the result is empty.
            szTempLine = Left(szTempLine, szTempLine.Length - 2)
            szLine = LTrim(szTempLine.ToUpper)

            ' If the line is blank or a comment, just return it
            If szLine = "" Or LTrim(szLine).StartsWith(";") Then
                ProcessInstructionSEQ = szLine
                Exit Function
            End If

            ' The first three characters are always taken as the mnemonic; a shorter line makes
            ' Remove throw and the result is empty.
            szOutput = Left(szLine, 3)

            ' Remove the instruction from the line
            szLine = szLine.Remove(0, 3)

            bIsUncommented = False
            If szOutput <> "" And szOutput <> "BYT" Then
                ' Is this an uncommented comment?
                If szLine.StartsWith(" ") Then
                    ' Since operands follow the mnemonic with no space, a space here means no
                    ' operand; the whole rest becomes comment.
                    szComment = " ;" + szLine
                Else
                    ' Get the line without any comments so we can check for operand
                    If szLine.StartsWith("_") Then
                        ' Every underscore goes, not only the leading one, and the flag skips the
                        ' hex widening below.
                        szLine = szLine.Replace("_", "")
                        bIsUncommented = True
                    End If
                    Dim sParts() As String = szLine.Split(" ")
                    If sParts.Count > 1 Then
                        Dim pos As Integer = InStr(szLine, " ")
                        If pos <> 0 Then
                            ' Extract the comment
                            szComment = " ;" + Right(szLine, szLine.Length - pos)
                            ' A trailing space alone would leave a bare ' ;', which is dropped.
                            If szComment = " ;" Then
                                szComment = ""
                            End If

                            'Strip the comment off the line, if any
                            szLine = Trim(Left(szLine, pos))

                            ' Strip out the operand, byte, etc.
                            szPrefix = sParts(0)
                        End If
                    Else
                        ' No comment, so the remainder of the line is the operand, byte, etc.
                        szPrefix = sParts(0)
                    End If

                    ' Fix up hex byte codes like $00A to be $00+2byte codes ($00A0)
                    If bIsUncommented = False And szPrefix.StartsWith("$") Then
                        ' Only '$' plus two characters is widened, digits kept in order: $D0
                        ' becomes $00D0.
                        If szPrefix.Length = 3 Then
                            szPrefix = "$00" + szPrefix.Chars(1) + szPrefix.Chars(2)
                        End If
                    End If
                End If
            End If

            Dim bTextData As Boolean = False

            ' Is it a BYTE operator?
            If szOutput.StartsWith("BYT", StringComparison.CurrentCultureIgnoreCase) Then
                ' BYT skips the operand split, so szLine still holds the whole operand and any
                ' comment.
                szPrefix = ProcessByt(szLine)
                bTextData = True
                szOutput = ""
            End If

            ' Is it an EQU?
            If szOutput.StartsWith("EQU", StringComparison.CurrentCultureIgnoreCase) Then
                ' EQU goes through the split, so szLine holds only the value and the comment stays
                ' in szComment.
                szPrefix = ProcessEQU(szLine)
                szOutput = ""
            End If

            ' Handle single chars
            If szPrefix = ")" Then
                szPrefix = ""
            End If

            ' Collapses '; ;' when the comment text began with a spaced ';'; plain ';;' is
            ' collapsed by the caller.
            szComment = szComment.Replace("; ;", " ;")
            ' No separating space for text data, since szOutput is empty and the ProcessByt result
            ' starts with its keyword.
            If bTextData Then
                szLine = szOutput + szPrefix + szComment
            Else
                szLine = szOutput + " " + szPrefix + szComment
            End If
            ProcessInstructionSEQ = szLine
        Catch ex As Exception
            ' Any exception gives an empty string, so the caller writes only padding or the label.
            ProcessInstructionSEQ = ""
        End Try
    End Function

    ''' <summary>
    ''' Unlike the SEQ form, all underscores go, there is no hex widening and every result starts
    ''' with the ten-space pad.
    ''' </summary>
    Private Function ProcessInstructionTXT(ByVal szLine As String) As String
        Dim szOutput As String = ""
        Dim szComment As String = ""
        Dim szPrefix As String = ""
        Dim szNewLine As String = ""
        Dim nIndex As Integer = 0
        Dim nCurrentCode As Integer = 0
        Dim nStart As Integer

        Try
            Do Until nIndex >= szLine.Length
                ' Convert non-critical chars
                nCurrentCode = System.Convert.ToInt32(szLine(nIndex))
                ' Codes from 255 up are skipped before Convert.ToByte, which throws above 255;
                ' codes below 32 are dropped.
                If nCurrentCode < 255 Then
                    If System.Convert.ToByte(szLine(nIndex)) >= 32 Then
                        szNewLine &= szLine(nIndex)
                    End If
                End If
                nIndex += 1
            Loop

            nStart = 0
            ' One trailing marker is cut: '*', an apostrophe, '!' or a letter A to Z. Any other
            ' final character stays.
            If szNewLine.EndsWith("*") Or szNewLine.EndsWith("'") Or szNewLine.EndsWith("!") Then
                nStart = 1
            End If

            ' An empty cleaned line makes this index throw, so the result is empty.
            If szNewLine(szNewLine.Length - 1) >= "A" And szNewLine(szNewLine.Length - 1) <= "Z" Then
                nStart = 1
            End If

            ' Get the line without the end character
            szLine = Trim(szNewLine.ToUpper)
            szLine = Left(szLine, szLine.Length - nStart)

            ' If the line is blank or a comment, just return it
            If szLine = "" Or LTrim(szLine).StartsWith(";") Then
                ProcessInstructionTXT = szLine
                Exit Function
            End If

            szOutput = Left(szLine, 3)

            ' Remove the instruction from the line
            szLine = szLine.Remove(0, 3)

            If szOutput <> "" And szOutput <> "BYT" Then
                ' Is this an uncommented comment?
                If szLine.StartsWith(" ") Then
                    szComment = " ;" + szLine
                Else
                    ' Get the line without any comments so we can check for operand
                    If szLine.Contains("_") Then
                        szLine = szLine.Replace("_", "")
                    End If
                    If szLine.Contains("#") = True Then

                    End If
                    Dim sParts() As String = szLine.Split(" ")
                    If sParts.Count > 1 Then
                        Dim pos As Integer = InStr(szLine, " ")
                        If pos <> 0 Then
                            ' Extract the comment
                            szComment = " ;" + Right(szLine, szLine.Length - pos)

                            'Strip the comment off the line, if any
                            szLine = Trim(Left(szLine, pos))

                            ' Strip out the operand, byte, etc.
                            szPrefix = sParts(0)
                        End If
                    Else
                        ' No comment, so the remainder of the line is the operand, byte, etc.
                        szPrefix = sParts(0)
                    End If
                End If
            End If

            ' Is it a BYTE operator?
            If szOutput.StartsWith("BYT", StringComparison.CurrentCultureIgnoreCase) Then
                szPrefix = ProcessByt(szLine)
                szOutput = ""
            End If

            ' Is it an EQU?
            If szOutput.StartsWith("EQU", StringComparison.CurrentCultureIgnoreCase) Then
                szPrefix = ProcessEQU(szLine)
                szOutput = ""
            End If

            ' Handle single chars
            If szPrefix = ")" Then
                szPrefix = ""
            End If

            ' The pad is added even for EQU and BYT; a labelled line gets label, one space, then
            ' this pad.
            szLine = gszBytePadString + szOutput + " " + szPrefix + " " + szComment
            ProcessInstructionTXT = szLine
        Catch ex As Exception
            ProcessInstructionTXT = ""
        End Try
    End Function

    ''' <summary>
    ''' '$' gives BYTE data, an apostrophe gives TEXT/BYTE entries, anything else becomes WORD.
    ''' </summary>
    Private Function ProcessByt(ByVal szLine As String) As String
        If szLine.StartsWith("$") Then
            Return FormByteData(szLine)
        ElseIf szLine.StartsWith("'") Then
            Dim szBytes As New List(Of String)
            szBytes = FormTextData(szLine)
            Dim szData As String = ""
            Dim nIndex = 1

            ' The first entry is bare because the caller supplies its indent; later ones get the
            ' byte pad, and no CRLF follows the last since the caller ends the line.
            If szBytes.Count = 1 Then
                szData = szBytes(0)
            Else
                For Each SZLINE1 As String In szBytes
                    If nIndex = 1 Then
                        szData &= SZLINE1 & Chr(13) & Chr(10)
                    ElseIf nIndex < szBytes.Count Then
                        szData &= gszBytePadString & SZLINE1 & Chr(13) & Chr(10)
                    Else
                        szData &= gszBytePadString & SZLINE1
                    End If
                    nIndex += 1
                Next
            End If

            Return szData
        Else
            Return "WORD " + szLine
        End If
    End Function

    Private Function ProcessEQU(ByVal szLine As String) As String
        Return " = " + szLine
    End Function

    ''' <summary>
    ''' An odd digit count gets a 0 before the last digit: $123 gives BYTE $12,$03 and $A gives BYTE
    ''' $0A.
    ''' </summary>
    Private Function FormByteData(ByVal szLine As String) As String
        Dim nIndex As Integer
        Dim szOutput As String = "BYTE "
        Dim szComment As String

        szComment = StripComment(szLine)
        ' As after any other operand, words after a space are a comment.
        Dim nSpace As Integer = InStr(szLine, " ")
        If nSpace > 0 Then
            If Trim(Mid(szLine, nSpace)) <> "" Then szComment = " ;" + Trim(Mid(szLine, nSpace)) + szComment
            szLine = Left(szLine, nSpace - 1)
        End If
        Dim nBytes As Integer = 0

        szLine = szLine.Replace("$", "")

        If (szLine.Length Mod 2) <> 0 Then
            ' Odd digits, so add a trailing 0
            szLine = Left(szLine, szLine.Length - 1) + "0" + Right(szLine, 1)
        End If

        For nIndex = 1 To szLine.Length Step 2
            szOutput &= "$" + Mid(szLine, nIndex, 2) + ","
        Next

        ' Get rid of trailing comma
        szOutput = Left(szOutput, szOutput.Length - 1)

        Return szOutput + szComment
    End Function

    ''' <summary>
    ''' Codes below 32 or above 127 become hex bytes. 'HI, byte 1, X gives TEXT "HI", BYTE $01 and
    ''' TEXT "X".
    ''' </summary>
    Private Function FormTextData(ByVal szLine As String) As List(Of String)
        Dim lszOutput As New List(Of String)
        Dim szComment As String

        szComment = StripComment(szLine)

        Dim nChar As Integer = 0
        Dim nIndex As Integer = 0
        Dim bLongByteSeq As Boolean = False
        Dim szData As String = ""

        ' Strip off the starting quote
        szLine = Replace(szLine, "'", "", 1, 1)

        ' Only the first apostrophe was removed. A single character gives exactly one entry.
        If szLine.Length = 1 Then
            ' Special case - data is a single char...it it's special we
            ' format it as a $byte
            Dim nItem As Byte = Asc(szLine(nIndex))
            If nItem < 32 Or nItem > 127 Then
                szData = "BYTE " + "$" + nItem.ToString("X2")
            Else
                szData = "TEXT " + Chr(34) + Chr(nItem) + Chr(34)
            End If
            lszOutput.Add(szData + szComment)
            Return lszOutput
        End If

        Do While nIndex < szLine.Length
            Dim nItem As Byte = Asc(szLine(nIndex))

            If nItem < 32 Or nItem > 127 Then
                If nIndex = 0 Then
                    szData = "BYTE " + "$"
                End If

                If bLongByteSeq = True Then
                    szData &= "$" + nItem.ToString("X2") + ","
                Else

                    If szData.EndsWith(",") Then
                        szData = Left(szData, szData.Length - 1)
                    End If

                    ' 'BYTE $' set when the first character is a byte means nothing is collected
                    ' yet, so no empty entry is added.
                    If szData <> "BYTE $" Then
                        lszOutput.Add(szData + Chr(34))
                    End If
                    szData = "BYTE $" + nItem.ToString("X2") + ","
                    bLongByteSeq = True
                End If
            Else
                If nIndex = 0 Then
                    szData = "TEXT " + Chr(34)
                End If

                ' Leaving a byte run: its trailing comma goes, it is stored, and a TEXT entry
                ' starts with this character.
                If bLongByteSeq = True Then
                    If szData.EndsWith(",") Then
                        szData = Left(szData, szData.Length - 1)
                    End If

                    lszOutput.Add(szData)
                    szData = "TEXT " + Chr(34) + Chr(nItem)
                    bLongByteSeq = False
                Else
                    szData &= Chr(nItem)
                End If
            End If

            nIndex += 1
        Loop

        ' Text gets its closing quote; a byte run loses its trailing comma.
        If bLongByteSeq = False Then
            lszOutput.Add(szData + Chr(34) + szComment)
        Else
            If szData.EndsWith(",") Then
                szData = Left(szData, szData.Length - 1)
            End If
            lszOutput.Add(szData + szComment)
        End If

        Return lszOutput
    End Function

    ''' <summary>
    ''' ByRef: cuts the first ';' and the rest off the caller's string. 'HI ;X leaves 'HI and
    ''' returns ' ;X'.
    ''' </summary>
    Private Function StripComment(ByRef szLine As String) As String
        Dim nPart As Integer
        Dim szComment As String = ""

        ' Extract any comments
        nPart = InStr(szLine, ";")

        ' Strip off the comment and use it later
        If nPart <> 0 Then
            szComment = " ;" + Right(szLine, szLine.Length - nPart)
            szLine = Trim(Left(szLine, nPart - 1))
        End If

        Return szComment
    End Function
End Class
