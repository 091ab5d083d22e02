''' <summary>
''' Shows a program's start address, end address and byte length, each as decimal followed by
''' "$"-prefixed hex; callers must set both public fields before showing the dialog, because Load
''' reads them.
''' </summary>
Public Class dlgProgStats

    Public m_nStartAddress As Integer
    Public m_nEndAddress As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgProgStats_Load(sender As Object, e As EventArgs) Handles Me.Load

        txtStartAddress.Text = $"{m_nStartAddress.ToString()} (${m_nStartAddress.ToString("X2")})"
        txtEndAddress.Text = $"{m_nEndAddress.ToString()} (${m_nEndAddress.ToString("X2")})"
        ' Length is end minus start, so start 2049 and end 2100 show "51 ($33) bytes"; X2 pads hex
        ' to at least two digits.
        txtLength.Text = $"{(m_nEndAddress - m_nStartAddress).ToString()} (${(m_nEndAddress - m_nStartAddress).ToString("X2")}) bytes"
    End Sub
End Class
