''' <summary>
''' Chooses a raw sprite file to load: whether each sprite is padded to 64 bytes and whether the
''' file starts with a two-byte load address.
''' </summary>
Public Class dlgImportFromBinary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callers read these public fields once ShowDialog returns OK. Until then m_szFilename stays
    ''' empty and the two flags stay False.
    ''' </summary>
    Public m_szFilename As String = ""
    Public m_bPadded As Boolean
    Public m_bLoadAddress As Boolean

    Private txtFileName As New TextBox
    Private WithEvents btnBrowse As New Button
    Private chkPadded As New CheckBox
    Private chkLoadAddress As New CheckBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Import Sprites from Binary File"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(380, 130)

        Controls.Add(New Label With {.Text = "File", .Location = New Point(12, 15), .AutoSize = True})
        txtFileName.SetBounds(50, 12, 238, 20)
        Controls.Add(txtFileName)
        btnBrowse.Text = "Browse..."
        btnBrowse.SetBounds(294, 10, 75, 23)
        Controls.Add(btnBrowse)
        chkPadded.Text = "Sprites are padded to 64 bytes"
        ' The padding box starts from the saved setting cfgPadSprites. The load-address box always
        ' starts ticked.
        chkPadded.Checked = My.Settings.cfgPadSprites
        chkPadded.SetBounds(50, 40, 300, 20)
        Controls.Add(chkPadded)
        chkLoadAddress.Text = "File starts with a load address"
        chkLoadAddress.Checked = True
        chkLoadAddress.SetBounds(50, 64, 300, 20)
        Controls.Add(chkLoadAddress)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(213, 97, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(294, 97, 75, 23)
        ' Cancel closes the dialog through its DialogResult alone, so the public fields keep the
        ' values they had before the dialog opened.
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim oFileDialog As New OpenFileDialog
        oFileDialog.Filter = "Binary Files (*.bin;*.prg;*.raw)|*.bin;*.prg;*.raw|All Files (*.*)|*.*"
        ' The file browser opens in the project's folder.
        oFileDialog.InitialDirectory = frmMain.m_project.Location
        If oFileDialog.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = oFileDialog.FileName
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' A path that names no existing file makes OK do nothing at all: the dialog stays open, no
        ' message is shown and the fields are left as they were.
        If Not System.IO.File.Exists(txtFileName.Text) Then Return
        m_szFilename = txtFileName.Text
        m_bPadded = chkPadded.Checked
        m_bLoadAddress = chkLoadAddress.Checked
        ' A modal dialog closes as soon as DialogResult is set, so Close only matters if the form
        ' was shown without ShowDialog.
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
