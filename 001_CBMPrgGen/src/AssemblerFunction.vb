Option Compare Text
Option Explicit On
Option Infer Off

Module AssemblerFunction
    ''' <summary>
    ''' Cuts a trailing ';' comment but keeps a semicolon that sits inside quoted text. Left drops
    ''' the semicolon and what follows, keeping any spaces before it. A line with no semicolon comes
    ''' back unchanged.
    ''' </summary>
    Public Function StripComments(szLine As String, Optional ByRef szComment As String = "") As String
        Dim i As Integer
        Dim bInText As Boolean = False
        Dim szTextDelimiter As Char = """"
        Dim iTextDelimiterDouble As Integer = 0
        Dim iTextDelimiterSingle As Integer = 0
        Dim iCommentDelimiter As Integer = 0
        Dim szNewLine As String = szLine

        ' Quotes and semicolons are counted first so the quote character and the scan direction
        ' are chosen before anything is cut.
        For i = 0 To szLine.Length - 1
            If szLine.Chars(i) = """" Then
                iTextDelimiterDouble += 1
            ElseIf szLine.Chars(i) = "'" Then
                iTextDelimiterSingle += 1
            ElseIf szLine.Chars(i) = ";" Then
                iCommentDelimiter += 1
            End If
        Next
        ' Double quotes win when both kinds appear at least twice. With one quote or none of
        ' either kind, the delimiter stays a double quote.
        If iTextDelimiterDouble > 1 Then
            szTextDelimiter = """"
        ElseIf iTextDelimiterSingle > 1 Then
            szTextDelimiter = "'"
        End If
        ' Without any quote no string can hide a semicolon, so the first one starts the comment.
        If iTextDelimiterDouble = 0 And iTextDelimiterSingle = 0 Then
            For i = 0 To szLine.Length - 1
                If szLine.Chars(i) = ";" Then
                    szNewLine = Left(szLine, i)
                    Exit For
                End If
            Next
        Else
            ' With several semicolons, scan forward and stop at the first one outside text. In
            ' .text "a;b" ; x the cut falls just before " ; x".
            If iCommentDelimiter > 1 Then
                For i = 0 To szLine.Length - 1
                    If szLine.Chars(i) = szTextDelimiter Then
                        bInText = Not bInText
                    End If
                    If szLine.Chars(i) = ";" And bInText = False Then
                        szNewLine = Left(szLine, i)
                        Exit For
                    End If
                Next
            Else
                ' With at most one semicolon, scan from the end, toggling on the chosen quote, and
                ' cut at the first semicolon found outside text.
                For i = szLine.Length - 1 To 0 Step -1
                    If szLine.Chars(i) = szTextDelimiter Then
                        bInText = Not bInText
                    End If
                    If szLine.Chars(i) = ";" And bInText = False Then
                        szNewLine = Left(szLine, i)
                        Exit For
                    End If
                Next
            End If
        End If
        Return szNewLine
    End Function

    Public Function StripCommentsBAK(szLine As String, Optional ByRef szComment As String = "") As String
        Dim i As Integer
        Dim bInText As Boolean = False
        Dim iCountApostrophes As Integer = 0
        Dim szNewLine As String = szLine

        For Each c As Char In szLine
            If c = "'" Then
                iCountApostrophes += 1
            End If
        Next
        If iCountApostrophes Mod 2 = 0 Then
            iCountApostrophes = 1
        End If
        ' Cuts at the first semicolon only when the line has no double quote and its apostrophe
        ' count is even or exactly one. Otherwise it scans from the end, treating either quote as
        ' a text boundary.
        If Not ((szLine.Contains("""")) Or iCountApostrophes <> 1) Then
            For i = 1 To szLine.Length - 1
                If szLine.Chars(i) = ";" Then
                    szNewLine = Trim(Left(szLine, i))
                    Exit For
                End If
            Next
        Else
            For i = szLine.Length - 1 To 1 Step -1
                If szLine.Chars(i) = """" Or szLine.Chars(i) = "'" Then
                    bInText = Not bInText
                ElseIf szLine.Chars(i) = ";" And bInText = False Then
                    szNewLine = Left(szLine, i)
                    Exit For
                End If
            Next
        End If
        Return szNewLine
    End Function
    ''' <summary>
    ''' InStr with CompareMethod.Text ignores case and matches anywhere in the line. Branches are
    ''' tried in order and the first match wins. The trailing space keeps "byte " from matching
    ''' "bytes".
    ''' </summary>
    Public Function ContainsDirective(szLine As String) As String
        Dim sNewLIne As String = szLine

        If InStr(sNewLIne, "byte ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "byte")
        ElseIf InStr(sNewLIne, "bytes ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "bytes")
        ElseIf InStr(sNewLIne, "word ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "word")
        ElseIf InStr(sNewLIne, "words ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "word")
        ElseIf InStr(sNewLIne, "long ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "long")
        ElseIf InStr(sNewLIne, "longs ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "longs")
        ElseIf InStr(sNewLIne, "text ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "text")
        ElseIf InStr(sNewLIne, "fltp ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "fltp")
        ElseIf InStr(sNewLIne, "null ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "null")
        ElseIf InStr(sNewLIne, "ptext ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "ptext")
        ElseIf InStr(sNewLIne, "bits ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "bits")
        ElseIf InStr(sNewLIne, "dcb ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "DCB")
        ElseIf InStr(sNewLIne, "dcw ", CompareMethod.Text) > 0 Then
            Return ProcessDirective(sNewLIne, "DCW")
        Else
            ' Callers compare against this marker when no keyword is found.
            Return "##NODIRECTIVES##"
        End If

    End Function
    Public Function ProcessDirective(szLine As String, szDirective As String) As String
        Dim s As String = szLine

        Try
            ' 65 to 90 are ASCII 'A' to 'Z'. On an empty line Chars(0) throws, and the catch
            ' returns the line unchanged.
            If Asc(szLine.Chars(0)) >= 65 And Asc(szLine.Chars(0)) <= 90 Then
                szDirective = szDirective.ToUpper
            End If
            Return s
        Catch ex As Exception
            Return szLine
        End Try

    End Function

    Public Function StringToNum(szString As String) As Integer
        szString = Trim(szString)
        ' A leading "$" marks hex, so "$D020" gives 53280. Eight digits above 7FFFFFFF wrap
        ' negative, so "$FFFFFFFF" gives -1.
        If szString.StartsWith("$") Then
            szString = szString.Remove(0, 1)
            Return Convert.ToInt32(szString, 16)
        Else
            ' Other text goes through the implicit String to Integer conversion, which throws when
            ' the text is not numeric.
            Return szString
        End If
    End Function


End Module
