Public Class frmTaskList

    Private Sub frmTaskList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ColWidth As Integer
        lvTaskList.Columns.Clear()
        ' Columns split the main form's width 20/70/10 percent, so a width of 1000 gives 200, 700
        ' and 100 pixels.
        ColWidth = Int(frmMain.Width * 0.2)
        lvTaskList.Columns.Add("Task", ColWidth, HorizontalAlignment.Left)
        ColWidth = (frmMain.Width * 0.7)
        lvTaskList.Columns.Add("File", ColWidth, HorizontalAlignment.Left)
        ColWidth = Int(frmMain.Width * 0.1)
        lvTaskList.Columns.Add("Line", ColWidth, HorizontalAlignment.Left)
    End Sub

    Private Sub lvTaskList_DoubleClick(sender As Object, e As EventArgs) Handles lvTaskList.DoubleClick
        If lvTaskList.SelectedItems.Count = 0 Then Exit Sub
        Dim oTODO As TODODetails = CType(lvTaskList.SelectedItems(0).Tag, TODODetails)
        frmMain.GotoSourceLine(oTODO.szFile, oTODO.nLine)
    End Sub

    ''' <summary>
    ''' Lists the TODO notes of the last scan (frmMain.cTODOs).
    ''' </summary>
    Public Sub ShowTODOs()
        ' BeginUpdate and EndUpdate stop the list from repainting while every item is cleared and
        ' re-added.
        lvTaskList.BeginUpdate()
        lvTaskList.Items.Clear()
        For Each oTODO As TODODetails In frmMain.cTODOs
            Dim item As New ListViewItem(New String() {oTODO.szTODO, oTODO.szFile, oTODO.nLine.ToString})
            item.Tag = oTODO
            lvTaskList.Items.Add(item)
        Next
        lvTaskList.EndUpdate()
    End Sub
End Class
