' Applies the user's saved editor settings to the FastColoredTextBox and supplies the highlighting
' used for SEQ text. UpdateFCTBStyles either sets a single foreground colour or rebuilds each
' highlighting style from its colour and italic settings. It then copies layout, caret and colour
' settings onto the control and adds BASIC autocomplete where the source type calls for it.
' CBMSEQSyntaxHighlight relies on TextStyle and NumberStyle, which the rebuild branch replaces.
Imports FastColoredTextBoxNS

Partial Public Class frmProgram
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Public Sub UpdateFCTBStyles()

        m_bUpdatingText = True

        ' Cached here because it decides below whether IllegalStyle is rebuilt. When it is False,
        ' IllegalStyle keeps whatever value it already had.
        m_bUseIllegalOpcodes = My.Settings.cfgUseIllegalOpcodes

        ' With a global colour only ForeColor changes. InitStylesPriority is skipped and none of
        ' the style fields are replaced, so styles from an earlier call stay as they were.
        If (My.Settings.cfgUseGlobalTextColour) Then
            FastColoredTextBox1.ForeColor = My.Settings.cfgGlobalTextColour
        Else

            ' Runs before any style is rebuilt in this branch.
            InitStylesPriority()

            ' Each style follows the same pattern: a solid brush in the configured colour, no
            ' background brush, and italic or regular chosen by the matching flag.
            If (My.Settings.cfgItalicKeyword) Then
                KeywordStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgKeywordColour), Nothing, FontStyle.Italic)
            Else
                KeywordStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgKeywordColour), Nothing, FontStyle.Regular)
            End If
            If (m_bUseIllegalOpcodes) Then
                If (My.Settings.cfgItalicOpcode) Then
                    IllegalStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgIllegalOpcodeColour), Nothing, FontStyle.Italic)
                Else
                    IllegalStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgIllegalOpcodeColour), Nothing, FontStyle.Regular)
                End If
            End If
            If (My.Settings.cfgItalicText) Then
                TextStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgTextColour), Nothing, FontStyle.Italic)
            Else
                TextStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgTextColour), Nothing, FontStyle.Regular)
            End If
            If (My.Settings.cfgItalicComment) Then
                CommentStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgCommentColour), Nothing, FontStyle.Italic)
            Else
                CommentStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgCommentColour), Nothing, FontStyle.Regular)
            End If
            If (My.Settings.cfgItalicNumber) Then
                NumberStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgNumberColour), Nothing, FontStyle.Italic)
            Else
                NumberStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgNumberColour), Nothing, FontStyle.Regular)
            End If

            If (My.Settings.cfgItalicDirective) Then
                DataStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgDirectiveTextColour), Nothing, FontStyle.Italic)
            Else
                DataStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgDirectiveTextColour), Nothing, FontStyle.Regular)
            End If

            ' Both styles reuse the keyword colour but are always regular, whatever the
            ' cfgItalicKeyword setting is.
            KickDTVStyle = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgKeywordColour), Nothing, FontStyle.Regular)
            Kick65c02Style = New FastColoredTextBoxNS.TextStyle(New SolidBrush(My.Settings.cfgKeywordColour), Nothing, FontStyle.Regular)

            FastColoredTextBox1.ForeColor = My.Settings.cfgNormalTextColour
        End If

        ' Every setting from here on applies in both branches above.
        FastColoredTextBox1.PreferredLineWidth = My.Settings.cfgColumnIndicator
        FastColoredTextBox1.WordWrap = My.Settings.cfgWordWrap
        FastColoredTextBox1.TabLength = My.Settings.cfgTabSpaces
        ' Only a value of 1 selects wrapping at word boundaries. Any other value, such as 0 or 2,
        ' gives character wrapping at the preferred width.
        If (My.Settings.cfgWordWrapMode = 1) Then
            FastColoredTextBox1.WordWrapMode = WordWrapMode.WordWrapPreferredWidth
        Else
            FastColoredTextBox1.WordWrapMode = WordWrapMode.CharWrapPreferredWidth
        End If
        FastColoredTextBox1.LineInterval = My.Settings.cfgLineSpacing
        FastColoredTextBox1.Font = My.Settings.cfgFontName
        FastColoredTextBox1.BackColor = My.Settings.cfgEditBackgroundColour
        FastColoredTextBox1.SelectionColor = My.Settings.cfgEditSelectionColour
        FastColoredTextBox1.CaretColor = My.Settings.cfgEditCursorColour
        FastColoredTextBox1.CaretBlinking = My.Settings.cfgBlinkCursor
        FastColoredTextBox1.CurrentLineColor = My.Settings.cfgCurrentLineColour
        FastColoredTextBox1.IndentBackColor = My.Settings.cfgIDELineNoBackground
        FastColoredTextBox1.LineNumberColor = My.Settings.cfgIDELineNoText
        FastColoredTextBox1.AllowDrop = My.Settings.cfgAllowDragDrop
        ' Only BASIC and pBASIC source get BASIC autocomplete and bracket completion. Other types
        ' keep whatever bracket setting they already had.
        Select Case m_nSourceType
            Case Constants.sourceFileType.BASIC, Constants.sourceFileType.PBASIC
                InitAutoCompleteBASICMenu()
                FastColoredTextBox1.AutoCompleteBrackets = My.Settings.cfgAutoCompleteBrackets
            Case Else
                ' do nothing matey
        End Select


        ' Called only after every editor setting above has been applied.
        frmMain.m_project.DocMapUpdateColours()

        ' Makes the control recompute its layout after the font, tab length, line spacing and wrap
        ' changes.
        FastColoredTextBox1.NeedRecalc()
    End Sub

    Public Sub CBMSEQSyntaxHighlight(ByVal e As TextChangedEventArgs)
        ' Only these two styles are cleared, so text that is no longer inside braces after an edit
        ' loses its number colour.
        e.ChangedRange.ClearStyle(TextStyle, NumberStyle)
        ' The lazy ".*?" stops at the first closing brace, so "{a}x{b}" gives two styled spans,
        ' "{a}" and "{b}", and leaves "x" plain. An opening brace with no closing brace gets no
        ' style.
        e.ChangedRange.SetStyle(NumberStyle, "{.*?}")
    End Sub
End Class
