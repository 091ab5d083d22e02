Option Explicit On

Imports System.Text.RegularExpressions
Imports FastColoredTextBoxNS

''' <summary>
''' The Edit commands of the main menu, its tool strip and the editor's context menus. Each acts
''' on the editor of the project's current source window and does nothing when none is open.
''' </summary>
Module EditEventHandler

    ''' <summary>
    ''' The editor of the current source window; Nothing when no source window is open.
    ''' </summary>
    Friend Function CurrentEditor() As FastColoredTextBox
        If frmMain.m_project Is Nothing OrElse frmMain.m_project.CurrentSource Is Nothing Then Return Nothing
        Return frmMain.m_project.CurrentSource.FastColoredTextBox1
    End Function

    Public Sub EditCut()
        Dim fctb As FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing OrElse fctb.SelectionLength = 0 Then Exit Sub
        fctb.Copy()
        fctb.SelectedText = ""
    End Sub

    Public Sub EditCopy()
        Dim fctb As FastColoredTextBox = CurrentEditor()
        If fctb IsNot Nothing Then fctb.Copy()
    End Sub

    Public Sub EditPaste()
        Dim fctb As FastColoredTextBox = CurrentEditor()
        If fctb IsNot Nothing Then fctb.Paste()
    End Sub

    ''' <summary>
    ''' The comment start of the current source: "!-" (a line the BASIC build leaves out) for
    ''' BASIC, "//" for Kick Assembler, a semicolon for the other assemblers.
    ''' </summary>
    Private Function CommentPrefix() As String
        Select Case frmMain.m_project.CurrentSource.SourceType
            Case Constants.sourceFileType.BASIC, Constants.sourceFileType.PBASIC
                Return "!-"
            Case Constants.sourceFileType.KickAssembler
                Return "//"
            Case Else
                Return ";"
        End Select
    End Function

    ''' <summary>
    ''' Selects the whole lines the selection touches and puts each of them through fnChange; the
    ''' changed lines stay selected.
    ''' </summary>
    Friend Sub ChangeSelectedLines(ByVal fctb As FastColoredTextBox, ByVal fnChange As Func(Of String, String))
        Dim nFirst As Integer = Math.Min(fctb.Selection.Start.iLine, fctb.Selection.End.iLine)
        Dim nLast As Integer = Math.Max(fctb.Selection.Start.iLine, fctb.Selection.End.iLine)
        fctb.Selection = New Range(fctb, 0, nFirst, fctb.Lines(nLast).Length, nLast)
        Dim aszLines() As String = fctb.SelectedText.Split(New String() {vbCrLf}, StringSplitOptions.None)
        For i As Integer = 0 To aszLines.Length - 1
            aszLines(i) = fnChange(aszLines(i))
        Next
        fctb.SelectedText = String.Join(vbCrLf, aszLines)
        fctb.Selection = New Range(fctb, 0, nFirst, fctb.Lines(nLast).Length, nLast)
    End Sub

    ''' <summary>
    ''' Puts the comment start in front of each selected line.
    ''' </summary>
    Public Sub EditComment()
        Dim fctb As FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim szPrefix As String = CommentPrefix()
        ChangeSelectedLines(fctb, Function(s) szPrefix & s)
    End Sub

    ''' <summary>
    ''' Takes the comment start off each selected line that begins with one (spaces before it are
    ''' kept).
    ''' </summary>
    Public Sub EditUnComment()
        Dim fctb As FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        Dim szPrefix As String = CommentPrefix()
        ChangeSelectedLines(fctb, Function(s)
                                      Dim nIndent As Integer = s.Length - s.TrimStart().Length
                                      If s.Substring(nIndent).StartsWith(szPrefix) Then Return s.Remove(nIndent, szPrefix.Length)
                                      Return s
                                  End Function)
    End Sub

    ''' <summary>
    ''' The selected value (an address such as $D020) gets a name: "name = value" goes at the top
    ''' of the file and the name takes the selection's place.
    ''' </summary>
    Public Sub EditCreateLabel()
        Dim fctb As FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing OrElse fctb.SelectionLength = 0 Then Exit Sub
        Dim szValue As String = Trim(fctb.SelectedText)
        Dim szName As String = Trim(InputBox("Label for " & szValue & ":", My.Settings.cfgAppName))
        If szName = "" Then Exit Sub
        fctb.SelectedText = szName
        Dim pCaret As Place = fctb.Selection.Start
        fctb.Selection.Start = Place.Empty
        fctb.InsertText(szName & " = " & szValue & vbCrLf)
        fctb.Selection.Start = New Place(pCaret.iChar, pCaret.iLine + 1)
        fctb.DoCaretVisible()
    End Sub

    ''' <summary>
    ''' Takes the line number (and the spaces after it) off the front of every line of the file.
    ''' </summary>
    Public Sub EditRemoveLineNumbers()
        Dim fctb As FastColoredTextBox = CurrentEditor()
        If fctb Is Nothing Then Exit Sub
        fctb.SelectAll()
        ChangeSelectedLines(fctb, Function(s) Regex.Replace(s, "^\s*\d+\s?", ""))
    End Sub

End Module
