' An editor form for structured BASIC source. The constructor builds the highlighting styles from
' user settings before the designer controls exist. Every text change re-styles only the edited
' range. Files can be loaded into the editor. Generate passes the editor's lines to the compiler,
' then either previews the written listing or shows the compiler's messages.
Imports System.Text.RegularExpressions

Public Class frmPBasic
    Private fragment As FastColoredTextBoxNS.Range
    Dim KeywordStyle As FastColoredTextBoxNS.Style
    Dim TextStyle As FastColoredTextBoxNS.Style
    Dim CommentStyle As FastColoredTextBoxNS.Style
    ''' <summary>
    ''' Data lines reuse the string colour and are always drawn upright, because no italic setting
    ''' is read for them.
    ''' </summary>
    Dim DataStyle As FastColoredTextBoxNS.Style = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgTextColour), Nothing, FontStyle.Regular)
    Dim TODOStyle As FastColoredTextBoxNS.Style = New FastColoredTextBoxNS.TextStyle(Brushes.YellowGreen, Nothing, FontStyle.Bold)
    Dim NumberStyle As FastColoredTextBoxNS.Style
    Dim SameWordsStyle As FastColoredTextBoxNS.MarkerStyle = New FastColoredTextBoxNS.MarkerStyle(Brushes.Yellow)

    Private Sub pBASICSyntaxHighlight(ByVal e As FastColoredTextBoxNS.TextChangedEventArgs)
        FastColoredTextBox1.LeftBracket = "("
        FastColoredTextBox1.RightBracket = ")"
        ' Old styles are cleared first so that text edited out of a comment, string or keyword
        ' loses its former colour; only the changed range is touched.
        e.ChangedRange.ClearStyle(TextStyle, CommentStyle, DataStyle, NumberStyle, KeywordStyle, TODOStyle)

        ' Both alternatives are lazy, so each quoted run stops at its first closing quote: in "a"
        ' + "b" the two strings match separately.
        e.ChangedRange.SetStyle(TextStyle, """.*?""|'.+?'")
        e.ChangedRange.SetStyle(TODOStyle, "(?i)(todo).*$", RegexOptions.Multiline)
        ' Either REM or the two-character marker !- starts a comment that runs to the end of the
        ' line, in any letter case.
        e.ChangedRange.SetStyle(CommentStyle, "(?i)(REM|!-).*$", RegexOptions.Multiline)
        e.ChangedRange.SetStyle(DataStyle, "(?i)(data).*$", RegexOptions.Multiline)
        ' Matches integers, decimals and exponents with an optional type suffix, such as 12, 3.5,
        ' 1e-3 and 2.0f, as well as hex such as 0x1F.
        e.ChangedRange.SetStyle(NumberStyle, "\b\d+[\.]?\d*([eE]\-?\d+)?[lLdDfF]?\b|\b0x[a-fA-F\d]+\b")
        e.ChangedRange.SetStyle(KeywordStyle, "(?i)\b(declare|let|poke|peek|repeat|until|while|wend|for|next|defproc|endproc)\b|#region\b|#endregion\b")

        e.ChangedRange.ClearFoldingMarkers()
        ' Folding markers are rebuilt for the changed range so that each #region pairs with a
        ' later #endregion as a collapsible block.
        e.ChangedRange.SetFoldingMarkers("(?i)#region\b", "(?i)#endregion\b")
    End Sub

    Private Sub InitStylesPriority()
        ' Empties the control's style buffer and then registers the marker style as its only
        ' entry.
        FastColoredTextBox1.ClearStylesBuffer()
        FastColoredTextBox1.AddStyle(SameWordsStyle)
    End Sub

    Public Sub New()
        If My.Settings.cfgItalicKeyword = True Then
            KeywordStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgKeywordColour), Nothing, FontStyle.Italic)
        Else
            KeywordStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgKeywordColour), Nothing, FontStyle.Regular)
        End If

        If My.Settings.cfgItalicText = True Then
            TextStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgTextColour), Nothing, FontStyle.Italic)
        Else
            TextStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgTextColour), Nothing, FontStyle.Regular)
        End If

        If My.Settings.cfgItalicComment = True Then
            CommentStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgCommentColour), Nothing, FontStyle.Italic)
        Else
            CommentStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgCommentColour), Nothing, FontStyle.Regular)
        End If

        If My.Settings.cfgItalicNumber = True Then
            NumberStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgNumberColour), Nothing, FontStyle.Italic)
        Else
            NumberStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgNumberColour), Nothing, FontStyle.Regular)
        End If

        InitializeComponent()
        InitStylesPriority()
    End Sub

    Private Sub FastColoredTextBox1_TextChanged(sender As Object, e As FastColoredTextBoxNS.TextChangedEventArgs) Handles FastColoredTextBox1.TextChanged
        pBASICSyntaxHighlight(e)
    End Sub

    Private Sub FastColoredTextBox1_Load(sender As Object, e As EventArgs) Handles FastColoredTextBox1.Load
        ' Appending a space changes the text, which raises TextChanged and so highlights whatever
        ' text the control starts with.
        FastColoredTextBox1.Text = FastColoredTextBox1.Text + " "
    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Structured BASIC Files (*.pbas)|*.pbas|All Files (*.*)|*.*"
        dlg.InitialDirectory = MiscFunctions.GetLastDirectory()
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        FastColoredTextBox1.Text = IO.File.ReadAllText(dlg.FileName)
        MiscFunctions.SaveLastDirectory(dlg.FileName)
    End Sub

    Private Sub GenerateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateToolStripMenuItem.Click
        Dim pBASICProgram As New pBASIC.cProcBASIC
        Dim Program As New Collection
        Dim SourceLines As New Collection
        Dim CBMResult As Boolean
        Dim ProgramLines As String()
        Dim sCBMInstance As String
        Dim ReportString As System.Text.StringBuilder
        Dim I As Integer = 1

        ProgramLines = MiscFunctions.GetActiveText(FastColoredTextBox1)

        ' The loop stops one short of the upper bound, so the array's last element is not added.
        ' For three lines, only indices 0 and 1 are passed on.
        For I1 As Integer = 0 To ProgramLines.GetUpperBound(0) - 1
            SourceLines.Add(ProgramLines(I1), Nothing, Nothing, Nothing)
        Next

        ' The compiler fills Program, which holds the output file on success or the messages on
        ' failure.
        CBMResult = pBASICProgram.CompileProgram(SourceLines, Program, False)

        If CBMResult = True Then
            ' Collection is 1-based. On success, item 1 is the file the listing was written to,
            ' which opens in a preview window.
            txtOutput.Text = "Generation finished with zero errors" : sCBMInstance = Program.Item(1).ToString
            Dim oPreview As New frmPreview
            oPreview.Text = sCBMInstance
            oPreview.txtPreview.Text = IO.File.ReadAllText(sCBMInstance)
            oPreview.Show()
        Else
            txtOutput.Text = "" : ReportString = New System.Text.StringBuilder
            ReportString.AppendLine("Generation finished with error(s)")
            ' Every collected message gets its own line under the heading, from item 1 through
            ' Count.
            For I = 1 To Program.Count
                ReportString.AppendLine(CStr(Program.Item(I)))
            Next
            txtOutput.Text = ReportString.ToString
        End If
    End Sub
End Class
