''' <summary>
''' Asks for the number of columns and rows of a screen.
''' </summary>
Public Class dlgScreenSize
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The counts pass both ways: the caller sets them before showing the dialog and reads them
    ''' back after OK. Cancel leaves them unchanged.
    ''' </summary>
    Public m_nCols As Integer
    Public m_nRows As Integer

    Private udCols As New NumericUpDown
    Private udRows As New NumericUpDown
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Screen Size"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(220, 105)

        Controls.Add(New Label With {.Text = "Columns", .Location = New Point(12, 15), .AutoSize = True})
        udCols.SetBounds(100, 12, 105, 20)
        udCols.Minimum = 1
        udCols.Maximum = 40
        Controls.Add(udCols)
        Controls.Add(New Label With {.Text = "Rows", .Location = New Point(12, 41), .AutoSize = True})
        udRows.SetBounds(100, 38, 105, 20)
        udRows.Minimum = 1
        udRows.Maximum = 40
        Controls.Add(udRows)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(49, 72, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(130, 72, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub dlgScreenSize_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Load runs when the dialog is shown, after the caller has filled the fields, so the
        ' counts are clamped into 1 to 40 here and Value is never set out of range. For example,
        ' 80 columns shows as 40 and 0 rows as 1.
        udCols.Value = Math.Max(udCols.Minimum, Math.Min(udCols.Maximum, m_nCols))
        udRows.Value = Math.Max(udRows.Minimum, Math.Min(udRows.Maximum, m_nRows))
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Only OK copies the spinner values back, so after OK the fields always lie in 1 to 40.
        m_nCols = CInt(udCols.Value)
        m_nRows = CInt(udRows.Value)
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
