''' <summary>
''' Asks for the name of a new sprite file (relative to the project folder) and whether to add it
''' to the project.
''' </summary>
Public Class dlgSaveSprites
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the trimmed name only after OK is clicked, and stays empty until then.
    ''' </summary>
    Public m_szFileName As String = ""
    Public m_bAddToProject As Boolean

    Private txtFileName As New TextBox
    Private chkAddToProject As New CheckBox
    ''' <summary>
    ''' WithEvents is needed for the Handles clause on OK_Button_Click to attach the click handler.
    ''' </summary>
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Save Sprites"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(300, 105)

        Controls.Add(New Label With {.Text = "File name", .Location = New Point(12, 15), .AutoSize = True})
        txtFileName.SetBounds(80, 12, 208, 20)
        Controls.Add(txtFileName)
        chkAddToProject.Text = "Add to project"
        ' Starts checked, so the new file is added to the project unless the user clears it.
        chkAddToProject.Checked = True
        chkAddToProject.SetBounds(80, 40, 200, 20)
        Controls.Add(chkAddToProject)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(132, 72, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(213, 72, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        ' Enter runs the OK click and Escape acts as Cancel.
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Both fields are written before the empty check. A blank or all-space name leaves the
        ' dialog open with no message, so the OK result always carries a non-empty name.
        m_szFileName = Trim(txtFileName.Text)
        m_bAddToProject = chkAddToProject.Checked
        If m_szFileName = "" Then Return
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
