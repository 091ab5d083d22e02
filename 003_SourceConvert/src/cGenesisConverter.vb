''' <summary>
''' Turns a program loaded by cImportEngine into assembler source text. Convert splits the imported
''' text into lines and drops each line's prefix up to its first colon. It then separates a leading
''' label from the instruction and rewrites the ASC, BYT, WOR, ORG and EQU directives into TEXT,
''' BYTE, WORD, *= and = forms. Labels are padded so instructions start at a fixed column. The
''' finished text goes to a file, or to a preview dialog when no destination is given.
''' </summary>
Public Class cGenesisConverter
    Private Const gszPadString As String = "          "
    Private Const gszBytePadString As String = "          "

    Public Function Convert(ByVal szSourceFile As String, ByVal szDest As String) As Boolean
        Try
            Dim prgImporter As New cImportEngine
            Dim stOutput As New System.Text.StringBuilder
            Dim szFilelines As String = ""
            Dim aszLines As String()
            Dim nStart As Integer
            Dim szInstruction As String
            Dim szLabel As String
            Dim nFirstSpace As Integer

            ' If the import fails, the text stays empty, the output is a single line of eight
            ' spaces, and Convert still returns True.
            If prgImporter.ImportFromPrg(szSourceFile) = True Then
                szFilelines = prgImporter.ImportedPrg
            End If

            ' Lines are split at carriage returns only, so a line feed after one stays at the
            ' start of the next piece.
            aszLines = szFilelines.Split(Chr(13))

            Dim szLineText As String = ""

            For Each szSourceline As String In aszLines

                ' With no colon IndexOf gives -1, so nStart is 0 and nothing is removed; for "10:
                ' LDA #1" everything through the colon goes, leaving " LDA #1".
                nStart = szSourceline.IndexOf(":") + 1
                szLineText = szSourceline.Remove(0, nStart)

                szLabel = ""
                szInstruction = ""
                Dim szOutput As String

                ' A label runs up to the first space; with no space the label stays empty and the
                ' whole text is taken as the instruction.
                If szLineText.StartsWith(" ") = False Then
                    nFirstSpace = szLineText.IndexOf(" ")

                    If nFirstSpace > -1 Then
                        szLabel = Left(szLineText, nFirstSpace)
                    End If

                    szInstruction = Trim(szLineText.Remove(0, szLabel.Length))
                Else
                    szInstruction = Trim(szLineText)
                End If

                If szInstruction = ":" Then
                    szInstruction = ""
                End If

                ' Convert any PrgStudio-specific statements
                ' so it's cross assembler compatible
                If szInstruction.StartsWith("ASC", StringComparison.CurrentCultureIgnoreCase) Then
                    ' The first matching prefix wins, and the space after the directive is kept,
                    ' so "ASC 'hi'" becomes "TEXT  'HI'".
                    szInstruction = "TEXT " + szInstruction.Remove(0, 3).ToUpper
                ElseIf szInstruction.StartsWith("BYT", StringComparison.CurrentCultureIgnoreCase) Then
                    szInstruction = "BYTE " + szInstruction.Remove(0, 3)
                ElseIf szInstruction.StartsWith("WOR", StringComparison.CurrentCultureIgnoreCase) Then
                    szInstruction = "WORD " + szInstruction.Remove(0, 3)
                ElseIf szInstruction.StartsWith("ORG", StringComparison.CurrentCultureIgnoreCase) Then
                    ' The directive and any spaces after it go: ORG $C000 becomes *=$C000. A bare
                    ' ORG becomes *=.
                    szInstruction = "*=" + Trim(szInstruction.Remove(0, 3))
                ElseIf szInstruction.StartsWith("EQU", StringComparison.CurrentCultureIgnoreCase) Then
                    ' The leading EQU is replaced, whatever its case.
                    szInstruction = "=" + szInstruction.Remove(0, 3)
                End If

                ' PadRight never truncates, so a space always separates even a long label from the
                ' instruction.
                szOutput = szLabel.PadRight(7) + " " + szInstruction
                stOutput.AppendLine(szOutput)
            Next

            ' Output the file if a dest has been passed in
            If szDest = "" Then
                ' An empty destination shows the text in the preview dialog instead of writing a
                ' file.
                Dim oPreview As New dlgPreview

                oPreview.txtPreview.Text = stOutput.ToString
                oPreview.ShowDialog()
            Else
                System.IO.File.WriteAllText(szDest, stOutput.ToString)
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ByRef, so the caller's string is shortened: "LDA #1 ;hi" returns " ;hi" and leaves "LDA #1",
    ''' while a line without a semicolon returns "" unchanged.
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
