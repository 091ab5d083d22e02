''' <summary>
''' Stores the source lines of one assembler macro and expands them on each invocation. Lines are
''' appended through AddCode. GetExpandedCode then rewrites local "@" labels into numbered labels,
''' puts the caller's label on the first line, and substitutes "/n" parameter references with the
''' comma-separated arguments. When local labels exist, the rewritten lines replace the stored code,
''' so later expansions find "~~~" labels and renumber those instead. Label numbers come from
''' CBMPrgGen.frmMain, and GenerateLabelID is called there at the end of each expansion that does
''' not return early.
''' </summary>
Public Class cMacro
    Private m_szFile As String
    Private m_szName As String
    Private m_szUniqueName As String
    Private m_szCode As New Collection
    Private m_szScope As String = "~!~GLOBAL~!~"
    Private m_nNameLineNumber As Integer

    Public Property NameLineNumber As Integer
        Get
            Return m_nNameLineNumber
        End Get
        Set(ByVal value As Integer)
            m_nNameLineNumber = value
        End Set
    End Property

    Public Property FileDefinedIn As String
        Get
            Return m_szFile
        End Get
        Set(ByVal value As String)
            m_szFile = value
        End Set
    End Property
    Public Property Scope As String
        Get
            Return m_szScope
        End Get
        Set(ByVal value As String)
            m_szScope = value
        End Set
    End Property
    Public ReadOnly Property Name
        Get
            Return m_szName
        End Get
    End Property

    Public ReadOnly Property GetUniqueName
        Get
            Return m_szUniqueName
        End Get
    End Property
    Public Sub New(ByVal szFile As String, ByVal szName As String)
        m_szFile = szFile
        m_szName = szName
    End Sub

    Public Sub New()
        m_szFile = ""
        m_szName = ""
    End Sub


    Public Function CreateUniqueName() As String
        ' A Static local in an instance method, so each cMacro keeps one Random across calls.
        Static cr As New Random
        ' The result is "macro", the macro name, "|" and a number from 0 to 9999, e.g.
        ' "macrocopy|4821". Because the number is random, two calls can give the same name.
        m_szUniqueName = "macro" & m_szName & "|" & cr.Next(0, 10000).ToString

        Return m_szUniqueName
    End Function

    Public Function GetCode() As Collection
        Return m_szCode
    End Function
    Public Sub AddCode(ByVal szLine As String)
        ' When the collection is empty and the first line added is non-empty, a blank entry goes
        ' in first, so AddCode("lda #1") on a new macro stores "" and then "lda #1".
        If m_szCode.Count = 0 Then
            If szLine <> "" Then
                m_szCode.Add("", , , )
            End If
        End If

        m_szCode.Add(szLine, , , )
    End Sub
    ''' <summary>
    ''' Fills szCodeLines with the expanded lines and returns 0 or an error. It returns -35 for 20
    ''' or more arguments or a parameter number above 20, -77 for "/0" or a "/" not followed by a
    ''' number, and -52 (also placed in nErrCode) when there are fewer non-empty arguments than
    ''' distinct parameter numbers referenced.
    ''' </summary>
    Public Function GetExpandedCode(ByVal szParameters As String, _
                                  ByRef szCodeLines As List(Of String), _
                                  ByRef nErrCode As Integer, _
                                  ByVal szLabelName As String, _
                                  ByVal nAssemblyPass As Integer) As Integer
        Dim szTemp As String
        Dim nOffset As Integer

        For li = 0 To szCodeLines.Count - 1
            szCodeLines(li) = ""
        Next
        Dim szRegisterValue(20) As String
        Dim nUsed(20) As Integer
        Dim szParameterArray As String()
        Dim szParameter As String

        szParameterArray = szParameters.Split(",")
        ' Split ALWAYS returns at least one member so we haven't to check to see if it's not less than 1
        If szParameterArray.Count > 19 Then
            Return -35
        End If
        Dim k As Integer = 0
        Do While k <= 19
            szRegisterValue(k) = "0"
            nUsed(k) = 0
            k += 1
        Loop
        k = 0
        Dim nHit As Integer = 0
        ' Arguments fill the slots from 0 upward. Empty ones, such as the middle of "1,,3", stay
        ' "0" and are not counted in nHit.
        For Each szParameter In szParameterArray
            If szParameter = "" Then
                szRegisterValue(k) = "0"
            Else
                szRegisterValue(k) = szParameter
                nHit += 1
            End If
            k = k + 1
        Next
        Dim szCode As Collection = GetCode()

        ' We have to do the following 2 steps:
        ' 1. look for cheap label
        ' 2. do the paramters replacement

        Dim nCodeline As Integer
        Dim szCheapLabels As New Collection
        Dim myCheapLabel As cCheapLabel
        Dim szReplaceLabel As String

        ' First pass: on the whitespace-normalised line, a first token that is not a comment, a
        ' "!" directive, "defm" or part of an assignment is a label candidate.
        For Each szCodeLine As String In szCode
            szCodeLine = szCodeLine.Replace(vbTab, "    ")
            szCodeLine = ReplaceMultipleWhiteSpaces(szCodeLine)

            If Not Trim(szCodeLine).StartsWith(";") Then
                If szCodeLine <> "" Then
                    Dim szLineArray() As String

                    szLineArray = szCodeLine.Split(" ")

                    If szLineArray(0) <> "" And szLineArray(0) <> " " Then
                        If Not szLineArray(0).StartsWith("!") And Not szLineArray(0).StartsWith(";") Then
                            If szLineArray(0) <> "defm" Then
                                If InStr(szCodeLine, "=") = 0 Then

                                    If szLineArray(0).StartsWith("@") Then
                                        ' Example: "@loop" with ID 42 becomes "~~~loop{00042}".
                                        szReplaceLabel = szLineArray(0) & "{" & CBMPrgGen.frmMain.GetLabelID.ToString("d5") & "}"
                                        szReplaceLabel = szReplaceLabel.Replace("@", "~~~")
                                        szCheapLabels.Add(New cCheapLabel(m_szUniqueName, szLineArray(0), szReplaceLabel))
                                    Else
                                        If szLineArray(0).StartsWith("~~~") Then
                                            ' A label rewritten by an earlier expansion drops its
                                            ' old seven-character "{nnnnn}" suffix and takes the
                                            ' current ID.
                                            szReplaceLabel = Left(szLineArray(0), Len(szLineArray(0)) - 7) & "{" & CBMPrgGen.frmMain.GetLabelID.ToString("d5") & "}"
                                            szCheapLabels.Add(New cCheapLabel(m_szUniqueName, szLineArray(0), szReplaceLabel))
                                        End If

                                    End If


                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        nCodeline = 0

        ' Holds lowercased copies of the stored lines; the fixed array takes at most 1001 lines.
        Dim szWorkLines(1000) As String
        Dim k1 As Integer

        k1 = 0
        Do While k1 <= szWorkLines.Count - 1
            szWorkLines(k1) = ""
            k1 += 1
        Loop

        Dim szLowerLine As String
        For nCodeline = 1 To szCode.Count
            szLowerLine = szCode(nCodeline).ToLower
            If szLowerLine Is Nothing Then
                szWorkLines(nCodeline - 1) = ""
            Else
                szWorkLines(nCodeline - 1) = szLowerLine.Replace(vbTab, " ")
            End If
        Next

        ' The caller's label goes in front of the first line, or replaces its first token unless
        ' that token is a local "@" label.
        If szLabelName <> "" And szWorkLines(0).StartsWith(" ") Then
            szWorkLines(0) = szLabelName & " " & szWorkLines(0)
        Else
            If szWorkLines(0) <> "" Then
                If Not szWorkLines(0).StartsWith("@") Then
                    Dim nPos As Integer

                    nPos = szWorkLines(0).IndexOf(" ")
                    szWorkLines(0) = szWorkLines(0).Remove(0, nPos)
                    szWorkLines(0) = szLabelName & " " & szWorkLines(0)
                End If
            End If
        End If


        ' Each original label is replaced in every line that does not start with "!" or ";".
        For Each myCheapLabel In szCheapLabels
            For nCodeline = 1 To szCode.Count
                If szWorkLines(nCodeline - 1) Is Nothing Then
                    szWorkLines(nCodeline - 1) = ""
                Else
                    If Not szWorkLines(nCodeline - 1).StartsWith("!") And Not szWorkLines(nCodeline - 1).StartsWith(";") Then
                        szWorkLines(nCodeline - 1) = szWorkLines(nCodeline - 1).Replace(myCheapLabel.m_szLabel, myCheapLabel.m_szReplaceLabel)
                        If szWorkLines(nCodeline - 1) Is Nothing Then
                            szWorkLines(nCodeline - 1) = ""
                        End If
                    Else
                        szWorkLines(nCodeline - 1) = szWorkLines(nCodeline - 1)
                    End If
                End If
            Next
        Next

        If szCheapLabels.Count > 0 Then
            szCode.Clear()

            ' After the For loop, nCodeline equals szCode.Count + 1, so every work line is copied
            ' back, lowercased and carrying "~~~" labels for the next expansion.
            For k = 0 To nCodeline - 2
                szCode.Add(szWorkLines(k))
            Next
        End If

        szCodeLines.Clear()
        Dim i As Integer = 1
        Dim bFirst As Boolean = True

        ' Second pass: comment lines are skipped and remarks are stripped. Each "/n" or "/nn" is
        ' then replaced by argument n (slot n-1) in lowercase until no "/" remains, so any other
        ' "/" on a code line fails.
        For Each szTemp In szWorkLines
            bFirst = True
            If Not Trim(szTemp).StartsWith(";") Then
                szTemp = StripAssemblyREM(szTemp)
                Do While bFirst
                    nOffset = InStr(szTemp, "/")
                    If nOffset <> 0 Then
                        Dim nActParameter As Integer

                        nActParameter = Val(Mid(szTemp, nOffset + 1, 2))
                        If nActParameter > 20 Then
                            Return -35
                        End If
                        nUsed(nActParameter) += 1
                        Dim szRepVar As String
                        If nActParameter - 1 < 0 Then
                            Return -77
                        End If

                        szRepVar = szRegisterValue(nActParameter - 1)
                        Dim szDigits As String = Mid(szTemp, nOffset + 1, 2)
                        ' Only digits are consumed. In "/1," Val reads 1 and the comma is kept,
                        ' giving "5," for argument "5".
                        If szDigits.Length = 2 AndAlso Not Char.IsDigit(szDigits(1)) Then szDigits = Left(szDigits, 1)
                        szTemp = Left(szTemp, nOffset - 1) & szRepVar.ToLower & Mid(szTemp, nOffset + 1 + szDigits.Length)
                    Else
                        bFirst = False
                    End If
                Loop
                szCodeLines.Add(szTemp)
                ' i counts only the non-comment lines emitted, so output stops after szCode.Count
                ' of them.
                If i = szCode.Count Then Exit For
                i += 1
            End If
        Next
        Dim nTotal As Integer = 0

        ' Counts distinct parameter numbers referenced, over slots 0 to 20.
        For k = 0 To 20
            If nUsed(k) <> 0 Then nTotal += 1
        Next
        ' Example: "lda /1" and "sta /2" called with "5" give nHit 1 and nTotal 2, so the result
        ' is -52.
        If nHit >= nTotal Then
            nErrCode = 0
        Else
            nErrCode = -52
        End If

        CBMPrgGen.frmMain.GenerateLabelID()
        Return nErrCode
    End Function
End Class
