''' <summary>
''' Chooses a picture to show behind the sprite drawing area, its opacity and layout (none,
''' centre, zoom, stretch), kept in the settings cfgSptBkgndFileName, cfgSptBkgndOpacity and
''' cfgSptBkgndLayout.
''' </summary>
Public Class dlgSpriteBackground
    Inherits System.Windows.Forms.Form

    Private txtFileName As New TextBox
    Private WithEvents btnBrowse As New Button
    Private tbOpacity As New TrackBar
    Private cboLayout As New ComboBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Sprite Background Image"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(380, 160)

        Controls.Add(New Label With {.Text = "Image", .Location = New Point(12, 15), .AutoSize = True})
        txtFileName.SetBounds(70, 12, 218, 20)
        ' The box starts with the stored file name; Browse replaces it, or a path can be typed.
        txtFileName.Text = My.Settings.cfgSptBkgndFileName
        Controls.Add(txtFileName)
        btnBrowse.Text = "Browse..."
        btnBrowse.SetBounds(294, 10, 75, 23)
        Controls.Add(btnBrowse)
        Controls.Add(New Label With {.Text = "Opacity", .Location = New Point(12, 48), .AutoSize = True})
        tbOpacity.SetBounds(70, 40, 218, 45)
        tbOpacity.Minimum = 0
        tbOpacity.Maximum = 100
        tbOpacity.TickFrequency = 10
        ' Opacity is stored as a fraction and shown as a percentage, so 0.35 shows as 35. A stored
        ' value outside 0 to 1, such as 1.5, is clamped so that the TrackBar, which throws on
        ' out-of-range values, gets 100.
        tbOpacity.Value = Math.Max(0, Math.Min(100, CInt(My.Settings.cfgSptBkgndOpacity * 100)))
        Controls.Add(tbOpacity)
        Controls.Add(New Label With {.Text = "Layout", .Location = New Point(12, 97), .AutoSize = True})
        cboLayout.DropDownStyle = ComboBoxStyle.DropDownList
        cboLayout.Items.AddRange(New Object() {"None", "Centre", "Zoom", "Stretch"})
        cboLayout.SetBounds(70, 94, 120, 21)
        ' The layout is stored as the list index (0 None, 1 Centre, 2 Zoom, 3 Stretch) and clamped
        ' to 0-3 before it is selected.
        cboLayout.SelectedIndex = Math.Max(0, Math.Min(3, My.Settings.cfgSptBkgndLayout))
        Controls.Add(cboLayout)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(213, 127, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(294, 127, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim oFileDialog As New OpenFileDialog
        ' The first filter entry is the default, so only images are listed unless All Files is
        ' picked.
        oFileDialog.Filter = "Image Files (*.png;*.bmp;*.gif;*.jpg)|*.png;*.bmp;*.gif;*.jpg|All Files (*.*)|*.*"
        If oFileDialog.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = oFileDialog.FileName
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Nothing is saved and the dialog stays open unless the box names an existing file; an
        ' empty box counts as no file.
        If Not System.IO.File.Exists(txtFileName.Text) Then Return
        My.Settings.cfgSptBkgndFileName = txtFileName.Text
        ' The TrackBar percentage goes back to a fraction, so 35 becomes 0.35.
        My.Settings.cfgSptBkgndOpacity = tbOpacity.Value / 100.0F
        My.Settings.cfgSptBkgndLayout = cboLayout.SelectedIndex
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
