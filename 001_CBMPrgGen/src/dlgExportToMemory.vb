''' <summary>
''' Asks for the address the sprites are written to in memory ($hex or decimal) and whether each
''' sprite is padded to 64 bytes.
''' </summary>
Public Class dlgExportToMemory
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are the results, read by the caller after OK.
    ''' </summary>
    Public m_nAddress As Integer
    Public m_bPad As Boolean

    Private txtAddress As New TextBox
    Private chkPad As New CheckBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Export Sprites to Memory"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(290, 105)

        Controls.Add(New Label With {.Text = "Address", .Location = New Point(12, 15), .AutoSize = True})
        txtAddress.SetBounds(90, 12, 188, 20)
        txtAddress.Text = "$2000"
        Controls.Add(txtAddress)
        chkPad.Text = "Pad each sprite to 64 bytes"
        chkPad.Checked = My.Settings.cfgPadSprites
        chkPad.SetBounds(90, 40, 190, 20)
        Controls.Add(chkPad)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(122, 72, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(203, 72, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>
    ''' Reads "$2000" as hex and "8192" as decimal; -1 when the text is neither or is outside
    ''' 0 to 65535.
    ''' </summary>
    Public Shared Function ParseAddress(ByVal szAddress As String) As Integer
        Dim nAddress As Integer
        ' Trimming lets " $C000 " parse the same as "$C000".
        szAddress = Trim(szAddress)
        Try
            If szAddress.StartsWith("$") Then
                ' The "$" is dropped and the rest read as base 16, so "$C000" gives 49152.
                ' Convert.ToInt32 with base 16 reads eight digits as two's complement, so
                ' "$FFFFFFFF" gives -1, which the range check below rejects.
                nAddress = Convert.ToInt32(szAddress.Substring(1), 16)
            Else
                ' Plain decimal. Text that is not a number, or is too large for Integer, throws
                ' and is caught below.
                nAddress = Convert.ToInt32(szAddress)
            End If
        Catch ex As Exception
            ' Every conversion failure is reported as -1.
            Return -1
        End Try
        ' 65536 and above, and every negative value, become -1. No address in 0 to 65535 can be
        ' mistaken for the failure value.
        If nAddress < 0 Or nAddress > 65535 Then Return -1
        Return nAddress
    End Function

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        m_nAddress = ParseAddress(txtAddress.Text)
        ' A bad address keeps the form open with no message, and m_bPad is not updated.
        If m_nAddress = -1 Then Return
        m_bPad = chkPad.Checked
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
