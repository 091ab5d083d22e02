''' <summary>
''' The memory viewer: the 64K of frmMain.m_oMemory, 16 bytes a line as hex and as text. Go to an
''' address, find bytes (dlgFindMemory) and set bytes (dlgSetMemory). Redraws when the memory is
''' marked Updated.
''' </summary>
Public Class frmMemory

    Private Const BYTES_PER_LINE As Integer = 16

    Private Sub frmMemory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Settings.cfgMemFontName IsNot Nothing Then lstMemory.Font = My.Settings.cfgMemFontName
        lstMemory.ForeColor = My.Settings.cfgMemFontColour
        ShowMemory()
        GotoAddress(My.Settings.cfgMemFormStartAddress)
        tmrUpdate.Enabled = True
    End Sub

    Private Sub frmMemory_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrUpdate.Enabled = False
        frmMain.m_bDisplayingMemory = False
        If frmMain.m_frmMemory Is Me Then frmMain.m_frmMemory = Nothing
    End Sub

    Private Sub ShowMemory()
        Dim nTop As Integer = lstMemory.TopIndex
        lstMemory.BeginUpdate()
        lstMemory.Items.Clear()
        For nAddress As Integer = 0 To 65535 Step BYTES_PER_LINE
            lstMemory.Items.Add(MiscFunctions.FormatMemoryLine(frmMain.m_oMemory.m_byRAM, nAddress, BYTES_PER_LINE))
        Next
        If nTop >= 0 And nTop < lstMemory.Items.Count Then lstMemory.TopIndex = nTop
        lstMemory.EndUpdate()
        frmMain.m_oMemory.Updated = False
    End Sub

    ''' <summary>
    ''' Puts the line of an address at the top and selects it.
    ''' </summary>
    Public Sub GotoAddress(ByVal nAddress As Integer)
        If nAddress < 0 Or nAddress > 65535 Then Exit Sub
        Dim nLine As Integer = nAddress \ BYTES_PER_LINE
        lstMemory.ClearSelected()
        lstMemory.SelectedIndex = nLine
        lstMemory.TopIndex = nLine
        txtAddress.Text = "$" & nAddress.ToString("X4")
    End Sub

    ''' <summary>
    ''' Selects the lines that hold nCount bytes from nAddress and scrolls them into view.
    ''' </summary>
    Public Sub ScrollToView(ByVal nAddress As Integer, ByVal nCount As Integer)
        If nAddress < 0 Or nAddress > 65535 Then Exit Sub
        Dim nLast As Integer = Math.Min(nAddress + Math.Max(nCount, 1) - 1, 65535)
        lstMemory.ClearSelected()
        For nLine As Integer = nAddress \ BYTES_PER_LINE To nLast \ BYTES_PER_LINE
            lstMemory.SetSelected(nLine, True)
        Next
        lstMemory.TopIndex = nAddress \ BYTES_PER_LINE
    End Sub

    ''' <summary>
    ''' The address of the first selected line, or -1 when none is selected.
    ''' </summary>
    Private Function SelectedAddress() As Integer
        If lstMemory.SelectedIndex < 0 Then Return -1
        Return lstMemory.SelectedIndex * BYTES_PER_LINE
    End Function

    Private Sub btnGoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoto.Click
        Try
            ' "$" marks hex, as in the find and set dialogs.
            GotoAddress(MiscFunctions.ParseAddress(txtAddress.Text))
        Catch ex As Exception
            MessageBox.Show("Enter a valid address (0-65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub txtAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnGoto.PerformClick()
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim dlg As New dlgFindMemory
        dlg.m_nStartAddress = SelectedAddress()
        dlg.ShowDialog(Me)
    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Dim dlg As New dlgSetMemory
        dlg.m_nStartAddr = SelectedAddress()
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            frmMain.m_oMemory.SetBytes(dlg.StartAddress, dlg.Values)
            ShowMemory()
            ScrollToView(dlg.StartAddress, dlg.Values.Count)
        End If
    End Sub

    Private Sub tmrUpdate_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrUpdate.Tick
        If frmMain.m_oMemory.Updated Then ShowMemory()
    End Sub

End Class
