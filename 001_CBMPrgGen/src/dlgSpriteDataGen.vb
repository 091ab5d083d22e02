''' <summary>
''' Options for generating sprite DATA: where the text is meant to go (numbered BASIC, BASIC
''' without line numbers, assembly) and which sprites. With a range such as "1-3,5" the listed
''' sprite numbers are put in m_lSpriteList; without one it stays Nothing and the caller takes the
''' included sprites.
''' </summary>
Public Class dlgSpriteDataGen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' m_nSprites must be set by the caller before showing. It is the highest sprite number
    ''' accepted and forms the default range text. m_lSpriteList is the result, and stays Nothing
    ''' when no range is used.
    ''' </summary>
    Public m_nSprites As Integer
    Public m_lSpriteList As List(Of Integer)
    ''' <summary>
    ''' Read by the caller after OK; it starts as a numbered BASIC listing.
    ''' </summary>
    Public GenDestination As Constants.SpriteGenDestination = Constants.SpriteGenDestination.ToBASICListing

    Private optBASIC As New RadioButton
    Private optTopBASIC As New RadioButton
    Private optAssembly As New RadioButton
    Private WithEvents chkRange As New CheckBox
    Private txtRange As New TextBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Generate Sprite Data"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(300, 170)

        Dim grp As New GroupBox With {.Text = "Destination", .Location = New Point(12, 8), .Size = New Size(276, 92)}
        optBASIC.Text = "BASIC listing (line numbers)"
        optBASIC.SetBounds(10, 18, 250, 20)
        optTopBASIC.Text = "BASIC listing (no line numbers)"
        optTopBASIC.SetBounds(10, 41, 250, 20)
        optAssembly.Text = "Assembly listing"
        optAssembly.SetBounds(10, 64, 250, 20)
        grp.Controls.AddRange(New Control() {optBASIC, optTopBASIC, optAssembly})
        Controls.Add(grp)

        chkRange.Text = "Sprites"
        chkRange.SetBounds(12, 110, 70, 20)
        Controls.Add(chkRange)
        txtRange.SetBounds(90, 109, 198, 20)
        Controls.Add(txtRange)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(132, 138, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(213, 138, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub dlgSpriteDataGen_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The destination starts from the kind of the open source, if any.
        Dim oSource As frmProgram = frmMain.m_project.CurrentSource
        ' With no open source or a BASIC one the numbered listing is chosen. PBASIC chooses the
        ' unnumbered listing, and any other kind of source chooses assembly.
        If oSource Is Nothing OrElse oSource.SourceType = Constants.sourceFileType.BASIC Then
            optBASIC.Checked = True
        ElseIf oSource.SourceType = Constants.sourceFileType.PBASIC Then
            optTopBASIC.Checked = True
        Else
            optAssembly.Checked = True
        End If
        chkRange.Checked = My.Settings.cfgGenIncludeRange
        txtRange.Text = My.Settings.cfgGenIncludeRangeText
        ' An empty saved range becomes the whole set, for example "1-12" for twelve sprites.
        If txtRange.Text = "" Then txtRange.Text = "1-" & m_nSprites
        ' The text box follows the checkbox here and in chkRange_CheckedChanged.
        txtRange.Enabled = chkRange.Checked
    End Sub

    Private Sub chkRange_CheckedChanged(sender As Object, e As EventArgs) Handles chkRange.CheckedChanged
        txtRange.Enabled = chkRange.Checked
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If optBASIC.Checked Then
            GenDestination = Constants.SpriteGenDestination.ToBASICListing
        ElseIf optTopBASIC.Checked Then
            GenDestination = Constants.SpriteGenDestination.TopBASICListing
        Else
            GenDestination = Constants.SpriteGenDestination.toAssemblyListing
        End If

        ' Reset first so that a dialog shown again does not hand back an older list. With the
        ' range on but no valid number, the list is empty rather than Nothing.
        m_lSpriteList = Nothing
        If chkRange.Checked Then
            ' "1-3,5" lists sprites 1, 2, 3 and 5; numbers outside the set are left out.
            m_lSpriteList = New List(Of Integer)
            For Each szPart As String In txtRange.Text.Split(","c)
                ' A part without "-" gives one bound used as both ends, so "5" yields 5. With
                ' several dashes only the first and last numbers count, so "2-4-9" gives 2 to 9. A
                ' reversed part such as "4-2" yields nothing.
                Dim szBounds() As String = szPart.Split("-"c)
                ' Val gives 0 for text that is not a number, and the range test below drops it.
                Dim nFrom As Integer = Val(szBounds(0))
                Dim nTo As Integer = Val(szBounds(szBounds.Length - 1))
                For nSprite As Integer = nFrom To nTo
                    ' Sprites keep the order typed, so "5,1-2" gives 5, 1, 2, and a number already
                    ' listed is not added twice.
                    If nSprite >= 1 And nSprite <= m_nSprites And Not m_lSpriteList.Contains(nSprite) Then
                        m_lSpriteList.Add(nSprite)
                    End If
                Next
            Next
        End If

        ' Both the checkbox state and the text, valid or not, are kept for the next time the
        ' dialog opens.
        My.Settings.cfgGenIncludeRange = chkRange.Checked
        My.Settings.cfgGenIncludeRangeText = txtRange.Text
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
