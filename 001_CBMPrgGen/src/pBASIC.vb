Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace pBASIC

    ''' <summary>
    ''' Turns a pBASIC source into a numbered BASIC V2 listing. pBASIC is BASIC without line
    ''' numbers, one statement a line:
    ''' - labels: a line "@name" (the prefix is cfgPBASICLabelPrefix) names the line after it;
    '''   "@name" in a statement (goto @loop, gosub @draw, then @end) becomes that line's number;
    ''' - typed variables: "declare int|byte|string name[, name...]" gives each name a short BASIC
    '''   variable (int "%", string "$", byte a plain one). A declaration belongs to the procedure
    '''   or, outside one, to the namespace ("namespace name") it is in; a name is looked up in the
    '''   procedure, then the namespace, then the global scope. Every variable must be declared;
    ''' - blocks: if ... then / else / endif, while / wend, repeat (or do) / until, for / next
    '''   (an int counter is counted with IF and GOTO, BASIC's FOR taking no integer variables),
    '''   defproc name / endproc (a subroutine, called with "proc name");
    ''' - "let" and the BASIC keywords, strings and numbers pass through; "!-" lines and
    '''   #region/#endregion are left out, REM lines too unless they are kept.
    ''' </summary>
    Public Class cProcBASIC

        Private Const GLOBAL_SCOPE As String = "global"

        ''' <summary>
        ''' The BASIC V2 words an identifier may be besides a variable.
        ''' </summary>
        Private Shared ReadOnly m_aszBASICWords() As String = {
            "abs", "and", "asc", "atn", "chr$", "close", "clr", "cmd", "cont", "cos", "data", "def", "dim", "end", "exp",
            "fn", "for", "fre", "get", "go", "gosub", "goto", "if", "input", "int", "left$", "len", "let", "list", "load",
            "log", "mid$", "new", "next", "not", "on", "open", "or", "peek", "pi", "poke", "pos", "print", "read", "rem",
            "restore", "return", "right$", "rnd", "run", "save", "sgn", "sin", "spc", "sqr", "st", "status", "step", "stop",
            "str$", "sys", "tab", "tan", "then", "ti", "ti$", "time", "time$", "to", "usr", "val", "verify", "wait"}

        ''' <summary>
        ''' Two-letter names BASIC would read as a keyword or a system variable.
        ''' </summary>
        Private Shared ReadOnly m_aszReservedNames() As String = {"fn", "go", "if", "on", "or", "st", "ti", "to"}

        Private m_lVariables As List(Of tVariable)
        Private m_lLabels As List(Of tLabel)
        Private m_lLines As List(Of String)
        Private m_cErrors As Collection
        Private m_nNextVariable As Integer
        Private m_nNextInternalLabel As Integer
        Private m_nSourceLine As Integer
        Private m_szNamespace As String
        Private m_szProcedure As String
        Private m_szLabelPrefix As String

        ''' <summary>
        ''' An open block: its keyword and the labels its lines jump to.
        ''' </summary>
        Private Class cBlock
            Public szKind As String
            Public szStartLabel As String
            Public szEndLabel As String
            Public szElseLabel As String
            Public oFor As tForNext
            Public nSourceLine As Integer
        End Class

        ''' <summary>
        ''' Compiles the lines of cSource (strings). On success cResult gets the name of the file
        ''' the listing was written to and True is returned; otherwise cResult holds the errors.
        ''' bKeepREMs keeps REM lines in the listing.
        ''' </summary>
        Public Function CompileProgram(ByVal cSource As Collection, ByRef cResult As Collection, ByVal bKeepREMs As Boolean) As Boolean
            m_lVariables = New List(Of tVariable)
            m_lLabels = New List(Of tLabel)
            m_lLines = New List(Of String)
            m_cErrors = New Collection
            m_nNextVariable = 0
            m_nNextInternalLabel = 0
            m_szNamespace = GLOBAL_SCOPE
            m_szProcedure = ""
            m_szLabelPrefix = My.Settings.cfgPBASICLabelPrefix
            Dim stBlocks As New Stack(Of cBlock)

            m_nSourceLine = 0
            For Each oLine As Object In cSource
                m_nSourceLine += 1
                Dim szLine As String = Trim(CStr(oLine))
                Dim szLower As String = szLine.ToLower
                Dim szWord As String = Regex.Match(szLower, "^[a-z_#!-]*").Value

                If szLine = "" OrElse szLine.StartsWith("!-") OrElse szLower.StartsWith("#region") OrElse szLower.StartsWith("#endregion") Then
                    Continue For
                End If

                If szLine.StartsWith(m_szLabelPrefix) Then
                    AddLabel(szLine.Substring(m_szLabelPrefix.Length).Trim.TrimEnd(":"c).ToLower)
                    Continue For
                End If

                Select Case szWord
                    Case "rem"
                        If bKeepREMs Then Emit(szLine)

                    Case "namespace"
                        m_szNamespace = Trim(szLine.Substring(9)).ToLower
                        If m_szNamespace = "" Then m_szNamespace = GLOBAL_SCOPE

                    Case "declare"
                        DeclareVariables(Trim(szLine.Substring(7)))

                    Case "defproc"
                        Dim szName As String = Trim(szLine.Substring(7)).ToLower
                        If m_szProcedure <> "" Then AddError("defproc inside procedure '" & m_szProcedure & "'")
                        m_szProcedure = szName
                        AddLabel("proc:" & szName)
                        stBlocks.Push(New cBlock With {.szKind = "defproc", .nSourceLine = m_nSourceLine})

                    Case "endproc"
                        If CloseBlock(stBlocks, "defproc") IsNot Nothing Then
                            Emit("return")
                            m_szProcedure = ""
                        End If

                    Case "proc"
                        Emit("gosub {@proc:" & Trim(szLine.Substring(4)).ToLower & "}")

                    Case "while"
                        Dim oBlock As New cBlock With {.szKind = "while", .szStartLabel = NewLabel(), .szEndLabel = NewLabel(), .nSourceLine = m_nSourceLine}
                        AddLabel(oBlock.szStartLabel)
                        Emit("if not(" & Translate(szLine.Substring(5)) & ") then {@" & oBlock.szEndLabel & "}")
                        stBlocks.Push(oBlock)

                    Case "wend"
                        Dim oBlock As cBlock = CloseBlock(stBlocks, "while")
                        If oBlock IsNot Nothing Then
                            Emit("goto {@" & oBlock.szStartLabel & "}")
                            AddLabel(oBlock.szEndLabel)
                        End If

                    Case "repeat", "do"
                        Dim oBlock As New cBlock With {.szKind = "repeat", .szStartLabel = NewLabel(), .nSourceLine = m_nSourceLine}
                        AddLabel(oBlock.szStartLabel)
                        stBlocks.Push(oBlock)

                    Case "until"
                        Dim oBlock As cBlock = CloseBlock(stBlocks, "repeat")
                        If oBlock IsNot Nothing Then
                            Emit("if not(" & Translate(szLine.Substring(5)) & ") then {@" & oBlock.szStartLabel & "}")
                        End If

                    Case "if"
                        If Regex.IsMatch(szLower, "\bthen\s*$") Then
                            Dim oBlock As New cBlock With {.szKind = "if", .szElseLabel = NewLabel(), .szEndLabel = NewLabel(), .nSourceLine = m_nSourceLine}
                            Dim szCondition As String = Regex.Replace(szLine.Substring(2), "(?i)\bthen\s*$", "")
                            Emit("if not(" & Translate(szCondition) & ") then {@" & oBlock.szElseLabel & "}")
                            stBlocks.Push(oBlock)
                        Else
                            Emit(Translate(szLine))
                        End If

                    Case "else"
                        If stBlocks.Count = 0 OrElse stBlocks.Peek.szKind <> "if" OrElse stBlocks.Peek.szElseLabel = "" Then
                            AddError("else without if")
                        Else
                            Emit("goto {@" & stBlocks.Peek.szEndLabel & "}")
                            AddLabel(stBlocks.Peek.szElseLabel)
                            stBlocks.Peek.szElseLabel = ""
                        End If

                    Case "endif"
                        Dim oBlock As cBlock = CloseBlock(stBlocks, "if")
                        If oBlock IsNot Nothing Then
                            If oBlock.szElseLabel <> "" Then AddLabel(oBlock.szElseLabel)
                            AddLabel(oBlock.szEndLabel)
                        End If

                    Case "for"
                        Dim mFor As Match = Regex.Match(szLine, "(?i)^for\s+([a-z_][a-z0-9_]*[$%]?)\s*=\s*(.+?)\s+to\s+(.+?)(\s+step\s+(.+))?$")
                        If Not mFor.Success Then
                            AddError("for without 'variable = start to end'")
                            Continue For
                        End If
                        Dim oFor As New tForNext With {.szVariable = Translate(mFor.Groups(1).Value), .szStartValue = Translate(mFor.Groups(2).Value),
                                                      .szEndValue = Translate(mFor.Groups(3).Value), .szStepValue = If(mFor.Groups(5).Success, Translate(mFor.Groups(5).Value), ""),
                                                      .szScope = CurrentScope()}
                        Dim oBlock As New cBlock With {.szKind = "for", .oFor = oFor, .nSourceLine = m_nSourceLine}
                        If oFor.szVariable.EndsWith("%") Then
                            oFor.szLoopLabel = NewLabel()
                            oBlock.oFor = oFor
                            Emit(oFor.szVariable & "=" & oFor.szStartValue)
                            AddLabel(oFor.szLoopLabel)
                        Else
                            Emit("for " & oFor.szVariable & "=" & oFor.szStartValue & " to " & oFor.szEndValue & If(oFor.szStepValue <> "", " step " & oFor.szStepValue, ""))
                        End If
                        stBlocks.Push(oBlock)

                    Case "next"
                        Dim oBlock As cBlock = CloseBlock(stBlocks, "for")
                        If oBlock IsNot Nothing Then
                            Dim oFor As tForNext = oBlock.oFor
                            If oFor.szLoopLabel <> "" Then
                                Dim szStep As String = If(oFor.szStepValue = "", "1", oFor.szStepValue)
                                Dim szTest As String = If(szStep.StartsWith("-"), ">=", "<=")
                                Emit(oFor.szVariable & "=" & oFor.szVariable & "+(" & szStep & "):if " & oFor.szVariable & szTest & "(" & oFor.szEndValue & ") then {@" & oFor.szLoopLabel & "}")
                            Else
                                Emit("next " & oFor.szVariable)
                            End If
                        End If

                    Case "let"
                        Emit(Translate(Trim(szLine.Substring(3))))

                    Case Else
                        Emit(Translate(szLine))
                End Select
            Next

            For Each oBlock As cBlock In stBlocks
                m_cErrors.Add("Line " & oBlock.nSourceLine.ToString & " : " & oBlock.szKind & " is not closed")
            Next

            Dim szListing As String = ResolveLabels()
            If m_cErrors.Count > 0 Then
                cResult = m_cErrors
                Return False
            End If

            Dim szFile As String = Path.Combine(Path.GetTempPath(), "pBASIC.bas")
            File.WriteAllText(szFile, szListing)
            cResult = New Collection
            cResult.Add(szFile)
            Return True
        End Function

        Private Sub AddError(ByVal szMessage As String)
            m_cErrors.Add("Line " & m_nSourceLine.ToString & " : " & szMessage)
        End Sub

        Private Sub Emit(ByVal szStatement As String)
            m_lLines.Add(szStatement)
        End Sub

        Private Function NewLabel() As String
            m_nNextInternalLabel += 1
            Return "#" & m_nNextInternalLabel.ToString
        End Function

        ''' <summary>
        ''' The label stands for the next line emitted.
        ''' </summary>
        Private Sub AddLabel(ByVal szLabel As String)
            If m_lLabels.Exists(Function(l) l.szLabel = szLabel) Then
                AddError("label '" & szLabel & "' defined twice")
                Exit Sub
            End If
            m_lLabels.Add(New tLabel With {.szLabel = szLabel, .nLine = m_lLines.Count})
        End Sub

        Private Function CloseBlock(ByVal stBlocks As Stack(Of cBlock), ByVal szKind As String) As cBlock
            If stBlocks.Count = 0 OrElse stBlocks.Peek.szKind <> szKind Then
                AddError("no open " & szKind & " to close")
                Return Nothing
            End If
            Return stBlocks.Pop
        End Function

        Private Function CurrentScope() As String
            If m_szProcedure <> "" Then Return "proc:" & m_szProcedure
            Return m_szNamespace
        End Function

        ''' <summary>
        ''' "type name[, name...]": each name gets the next free BASIC variable with the type's
        ''' suffix.
        ''' </summary>
        Private Sub DeclareVariables(ByVal szDeclaration As String)
            Dim mDeclare As Match = Regex.Match(szDeclaration, "(?i)^(int|byte|string)\s+(.+)$")
            If Not mDeclare.Success Then
                AddError("declare needs a type (int, byte or string) and a name")
                Exit Sub
            End If
            Dim byType As Byte
            Dim szSuffix As String = ""
            Select Case mDeclare.Groups(1).Value.ToLower
                Case "int"
                    byType = PB_VAR_TYPE_INT
                    szSuffix = "%"
                Case "byte"
                    byType = PB_VAR_TYPE_BYTE
                Case Else
                    byType = PB_VAR_TYPE_STRING
                    szSuffix = "$"
            End Select

            For Each szName As String In mDeclare.Groups(2).Value.Split(","c)
                szName = Trim(szName).ToLower.TrimEnd("$"c, "%"c)
                If Not Regex.IsMatch(szName, "^[a-z_][a-z0-9_]*$") Then
                    AddError("'" & szName & "' is not a variable name")
                    Continue For
                End If
                Dim szScope As String = CurrentScope()
                If m_lVariables.Exists(Function(v) v.szVariable = szName AndAlso v.szScope = szScope) Then
                    AddError("'" & szName & "' declared twice")
                    Continue For
                End If
                m_lVariables.Add(New tVariable With {.szVariable = szName, .szScope = szScope, .byType = byType, .szCodeVar = NextVariableName() & szSuffix})
            Next
        End Sub

        ''' <summary>
        ''' a, b ... z, then aa, ab ... z9, skipping the names BASIC reserves.
        ''' </summary>
        Private Function NextVariableName() As String
            Const CHARS As String = "abcdefghijklmnopqrstuvwxyz0123456789"
            Do
                Dim n As Integer = m_nNextVariable
                m_nNextVariable += 1
                Dim szName As String
                If n < 26 Then
                    szName = CHARS(n)
                Else
                    n -= 26
                    szName = CHARS(n \ CHARS.Length) & CHARS(n Mod CHARS.Length)
                End If
                If Array.IndexOf(m_aszReservedNames, szName) < 0 Then Return szName
            Loop
        End Function

        ''' <summary>
        ''' A statement with its declared variables replaced by their BASIC names and "@label"
        ''' references marked for numbering; strings are left alone.
        ''' </summary>
        Private Function Translate(ByVal szStatement As String) As String
            Dim sbOut As New StringBuilder
            Dim i As Integer = 0
            szStatement = Trim(szStatement)
            While i < szStatement.Length
                Dim c As Char = szStatement(i)
                If c = """"c Then
                    Dim nEnd As Integer = szStatement.IndexOf(""""c, i + 1)
                    If nEnd < 0 Then nEnd = szStatement.Length - 1
                    sbOut.Append(szStatement.Substring(i, nEnd - i + 1))
                    i = nEnd + 1
                ElseIf szStatement.Substring(i).StartsWith(m_szLabelPrefix) AndAlso m_szLabelPrefix <> "" Then
                    Dim mLabel As Match = Regex.Match(szStatement.Substring(i + m_szLabelPrefix.Length), "^[A-Za-z0-9_]+")
                    sbOut.Append("{@" & mLabel.Value.ToLower & "}")
                    i += m_szLabelPrefix.Length + mLabel.Length
                ElseIf (c = "e"c Or c = "E"c) AndAlso i > 0 AndAlso (Char.IsDigit(szStatement(i - 1)) Or szStatement(i - 1) = "."c) Then
                    ' the exponent of a number such as 1e5
                    sbOut.Append(c)
                    i += 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim szWord As String = Regex.Match(szStatement.Substring(i), "^[A-Za-z_][A-Za-z0-9_]*[$%]?").Value
                    i += szWord.Length
                    sbOut.Append(TranslateWord(szWord.ToLower))
                    ' The rest of a REM statement is its text.
                    If szWord.ToLower = "rem" Then
                        sbOut.Append(szStatement.Substring(i))
                        i = szStatement.Length
                    End If
                Else
                    sbOut.Append(c)
                    i += 1
                End If
            End While
            Return sbOut.ToString
        End Function

        Private Function TranslateWord(ByVal szWord As String) As String
            If Array.IndexOf(m_aszBASICWords, szWord) >= 0 Then Return szWord
            Dim szName As String = szWord.TrimEnd("$"c, "%"c)
            For Each szScope As String In New String() {CurrentScope(), m_szNamespace, GLOBAL_SCOPE}
                For Each oVar As tVariable In m_lVariables
                    If oVar.szVariable = szName AndAlso oVar.szScope = szScope Then Return oVar.szCodeVar
                Next
            Next
            AddError("'" & szWord & "' is not declared")
            Return szWord
        End Function

        ''' <summary>
        ''' Numbers the lines from cfgPBASICStart in steps of cfgPBASICIncrement and puts the line
        ''' numbers in place of the label marks.
        ''' </summary>
        Private Function ResolveLabels() As String
            Dim nStart As Integer = My.Settings.cfgPBASICStart
            Dim nIncrement As Integer = Math.Max(1, My.Settings.cfgPBASICIncrement)
            Dim sbListing As New StringBuilder
            ' A label after the last statement jumps to a final line that ends the program.
            If m_lLabels.Exists(Function(l) l.nLine >= m_lLines.Count) Then m_lLines.Add("end")
            For nLine As Integer = 0 To m_lLines.Count - 1
                Dim szLine As String = Regex.Replace(m_lLines(nLine), "\{@([^}]*)\}",
                    Function(m As Match)
                        Dim szLabel As String = m.Groups(1).Value
                        Dim nIndex As Integer = m_lLabels.FindIndex(Function(l) l.szLabel = szLabel)
                        If nIndex < 0 Then
                            ' The labels of a block left open were reported with the block.
                            If Not szLabel.StartsWith("#") Then m_cErrors.Add("Label '" & szLabel.Replace("proc:", "") & "' is not defined")
                            Return m.Value
                        End If
                        Return (nStart + m_lLabels(nIndex).nLine * nIncrement).ToString
                    End Function)
                sbListing.AppendLine((nStart + nLine * nIncrement).ToString & " " & szLine)
            Next
            Return sbListing.ToString
        End Function

    End Class

End Namespace
