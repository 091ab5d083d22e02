''' <summary>
''' Asks for the character code to find and the code to replace it with, and whether only the
''' selection is searched.
''' </summary>
Public Class dlgReplaceChar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields carry values both ways. The caller sets them before ShowDialog, Load copies
    ''' them into the controls, and OK copies the controls back. After Cancel they keep the caller's
    ''' values.
    ''' </summary>
    Public m_nFind As Integer
    Public m_nReplace As Integer
    Public m_bSelection As Boolean

    Private udFind As New NumericUpDown
    Private udReplace As New NumericUpDown
    Private chkSelection As New CheckBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Replace Characters"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(260, 130)

        Controls.Add(New Label With {.Text = "Find code", .Location = New Point(12, 15), .AutoSize = True})
        udFind.SetBounds(130, 12, 110, 20)
        ' Codes run from 0 to 255. A field set outside that range makes the Value assignment in
        ' Load throw ArgumentOutOfRangeException.
        udFind.Maximum = 255
        Controls.Add(udFind)
        Controls.Add(New Label With {.Text = "Replace with code", .Location = New Point(12, 41), .AutoSize = True})
        udReplace.SetBounds(130, 38, 110, 20)
        udReplace.Maximum = 255
        Controls.Add(udReplace)
        chkSelection.Text = "Selection only"
        chkSelection.SetBounds(12, 64, 200, 20)
        Controls.Add(chkSelection)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(84, 96, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(165, 96, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>
    ''' Load runs when the dialog is first shown, after the caller has set the public fields on the
    ''' new instance. The constructor runs too early to see them.
    ''' </summary>
    Private Sub dlgReplaceChar_Load(sender As Object, e As EventArgs) Handles Me.Load
        udFind.Value = m_nFind
        udReplace.Value = m_nReplace
        chkSelection.Checked = m_bSelection
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The spin boxes hold whole numbers from 0 to 255, so the conversion is exact.
        m_nFind = CInt(udFind.Value)
        m_nReplace = CInt(udReplace.Value)
        m_bSelection = chkSelection.Checked
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
