''' <summary>
''' The debugger's register editor. The caller fills the boxes ($ for hex) and reads them back
''' after OK. In 6502 mode the 65816's direct page and data bank are not shown.
''' </summary>
Public Class DlgSetRegisters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only when the form loads, so the caller must set it before showing the dialog.
    ''' </summary>
    Public m_b6502Mode As Boolean

    ''' <summary>
    ''' The boxes are public so the caller can fill them before showing the dialog and read them
    ''' back after OK.
    ''' </summary>
    Public txtAcc As New TextBox
    Public txtXReg As New TextBox
    Public txtYReg As New TextBox
    Public txtPC As New TextBox
    Public txtSRReg As New TextBox
    Public txtSP As New TextBox
    Public txtDPReg As New TextBox
    Public txtDBReg As New TextBox
    ''' <summary>
    ''' The DP and DB labels are fields, unlike the other labels, so the Load handler can hide them.
    ''' </summary>
    Private lblDPReg As New Label
    Private lblDBReg As New Label
    Private OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Set Registers"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(220, 270)

        ' Each row sits 27 pixels below the last, so the eighth (DB) row starts at 12 + 7 × 27 =
        ' 201 and its box ends at 221, above the buttons at 236.
        Dim nY As Integer = 12
        For Each oPair As KeyValuePair(Of String, TextBox) In New KeyValuePair(Of String, TextBox)() {
                New KeyValuePair(Of String, TextBox)("A", txtAcc), New KeyValuePair(Of String, TextBox)("X", txtXReg),
                New KeyValuePair(Of String, TextBox)("Y", txtYReg), New KeyValuePair(Of String, TextBox)("PC", txtPC),
                New KeyValuePair(Of String, TextBox)("SR", txtSRReg), New KeyValuePair(Of String, TextBox)("SP", txtSP),
                New KeyValuePair(Of String, TextBox)("DP", txtDPReg), New KeyValuePair(Of String, TextBox)("DB", txtDBReg)}
            ' Uses the kept DP and DB labels for their rows and a new label for every other row.
            Dim lbl As Label = If(oPair.Value Is txtDPReg, lblDPReg, If(oPair.Value Is txtDBReg, lblDBReg, New Label))
            lbl.Text = oPair.Key
            lbl.SetBounds(12, nY + 3, 40, 20)
            oPair.Value.SetBounds(60, nY, 140, 20)
            Controls.Add(lbl)
            Controls.Add(oPair.Value)
            nY += 27
        Next

        OK_Button.Text = "OK"
        ' Setting DialogResult on the button closes the dialog with that result without a click
        ' handler.
        OK_Button.DialogResult = DialogResult.OK
        OK_Button.SetBounds(44, 236, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.DialogResult = DialogResult.Cancel
        Cancel_Button.SetBounds(125, 236, 75, 23)
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub DlgSetRegisters_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' DP and DB are the last two rows, so hiding them leaves a gap only above the buttons.
        txtDPReg.Visible = Not m_b6502Mode
        txtDBReg.Visible = Not m_b6502Mode
        lblDPReg.Visible = Not m_b6502Mode
        lblDBReg.Visible = Not m_b6502Mode
    End Sub

End Class
