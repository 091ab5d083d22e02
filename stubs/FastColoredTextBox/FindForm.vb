' Stand-in written for this project for the outside FastColoredTextBox editor control, which is
' not served here. It holds only the members that CBMPrgGen calls, written from those callers.

Imports System.Text.RegularExpressions

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' The editor's find and replace window. Find next selects the next match after the
    ''' selection, from the top again after the last; case is ignored.
    ''' </summary>
    Friend Class FindReplaceForm
        Inherits Form

        Private ReadOnly m_oTB As FastColoredTextBox
        Private ReadOnly m_txtFind As New TextBox With {.Location = New Point(70, 8), .Width = 170}
        Private ReadOnly m_txtReplace As New TextBox With {.Location = New Point(70, 36), .Width = 170}
        Private ReadOnly m_lblReplace As New Label With {.Text = "Replace:", .Location = New Point(8, 39), .AutoSize = True}
        Private ReadOnly m_btnFind As New Button With {.Text = "Find next", .Location = New Point(250, 6), .Width = 90}
        Private ReadOnly m_btnReplace As New Button With {.Text = "Replace", .Location = New Point(250, 34), .Width = 90}
        Private ReadOnly m_btnReplaceAll As New Button With {.Text = "Replace all", .Location = New Point(250, 62), .Width = 90}

        Friend Sub New(ByVal oTB As FastColoredTextBox)
            m_oTB = oTB
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            ShowInTaskbar = False
            KeyPreview = True
            ClientSize = New Size(350, 94)
            Controls.Add(New Label With {.Text = "Find:", .Location = New Point(8, 11), .AutoSize = True})
            Controls.AddRange(New Control() {m_txtFind, m_lblReplace, m_txtReplace, m_btnFind, m_btnReplace, m_btnReplaceAll})
            AcceptButton = m_btnFind
            AddHandler m_btnFind.Click, Sub() FindNext()
            AddHandler m_btnReplace.Click, Sub() ReplaceOne()
            AddHandler m_btnReplaceAll.Click, Sub() ReplaceAll()
        End Sub

        Friend Sub ShowFor(ByVal bReplace As Boolean)
            Text = If(bReplace, "Replace", "Find")
            m_lblReplace.Visible = bReplace
            m_txtReplace.Visible = bReplace
            m_btnReplace.Visible = bReplace
            m_btnReplaceAll.Visible = bReplace
            Dim szSelected As String = m_oTB.SelectedText
            If szSelected <> "" AndAlso Not szSelected.Contains(vbLf) Then m_txtFind.Text = szSelected
            If Not Visible Then Show(m_oTB.FindForm())
            Activate()
            m_txtFind.Focus()
        End Sub

        Private Sub FindNext()
            If m_txtFind.Text = "" Then Return
            Dim szText As String = m_oTB.Text
            Dim nStart As Integer = m_oTB.PlaceToPosition(m_oTB.Selection.ToPlace)
            Dim n As Integer = szText.IndexOf(m_txtFind.Text, Math.Min(nStart, szText.Length), StringComparison.OrdinalIgnoreCase)
            If n < 0 Then n = szText.IndexOf(m_txtFind.Text, StringComparison.OrdinalIgnoreCase)
            If n < 0 Then Return
            m_oTB.Selection.SetPlaces(m_oTB.PositionToPlace(n + m_txtFind.Text.Length), m_oTB.PositionToPlace(n))
            m_oTB.DoSelectionVisible()
        End Sub

        ' Replaces the selection when it is a match, then finds the next one.
        Private Sub ReplaceOne()
            If m_oTB.[ReadOnly] Then Return
            If String.Equals(m_oTB.SelectedText, m_txtFind.Text, StringComparison.OrdinalIgnoreCase) Then m_oTB.InsertText(m_txtReplace.Text)
            FindNext()
        End Sub

        Private Sub ReplaceAll()
            If m_oTB.[ReadOnly] OrElse m_txtFind.Text = "" Then Return
            Dim szNew As String = Regex.Replace(m_oTB.Text, Regex.Escape(m_txtFind.Text), m_txtReplace.Text.Replace("$", "$$"), RegexOptions.IgnoreCase)
            m_oTB.SelectAll()
            m_oTB.InsertText(szNew)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Escape Then Hide()
        End Sub

        ' Closing only hides the window, so the next call finds it with its texts.
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Hide()
            End If
        End Sub
    End Class

End Namespace
