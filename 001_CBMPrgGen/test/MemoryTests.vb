Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Tools > Memory Viewer (set, go to, find) and Tools > Hex Editor (a byte typed over, saved).
''' </summary>
Public Class MemoryTests

    ''' <summary>
    ''' Set writes $C010-$C012 (hex and decimal values) and selects their line; Go to $1000 selects
    ''' line $100; Find "5,$8D" from there finds $C011 and selects line $C01 again. The hex editor
    ''' opens an 18-byte file through its Open button, takes $AB typed over offset $11 and saves it.
    ''' </summary>
    <Fact>
    Public Sub ViewerSetsGoesToAndFindsAndHexEditorSavesAByte()
        NewProject(Constants.targetMachine.C64)
        Main.m_oMemory = New CMemory
        Main.MemoryViewerToolStripMenuItem.PerformClick()
        Dim frm As frmMemory = Main.m_frmMemory
        Try
            AnswerModal(Of dlgSetMemory)(Sub(dlg)
                                              dlg.txtStartAddr.Text = "$C010"
                                              dlg.txtValue.Text = "$A9 5 141"
                                              dlg.OK_Button.PerformClick()
                                          End Sub)
            frm.btnSet.PerformClick()
            Assert.StartsWith("$C010  A9 05 8D 00 ", CStr(frm.lstMemory.Items(&HC01)))
            Assert.Equal(&HC01, frm.lstMemory.SelectedIndex)

            frm.txtAddress.Text = "$1000"
            frm.btnGoto.PerformClick()
            Assert.Equal(&H100, frm.lstMemory.SelectedIndex)

            Dim szFrom As String = ""
            AnswerModal(Of dlgFindMemory)(Sub(dlg)
                                               szFrom = dlg.txtStartAddr.Text
                                               dlg.txtFind.Text = "5,$8D"
                                               dlg.btnFind.PerformClick()
                                               dlg.Close()
                                           End Sub)
            frm.btnFind.PerformClick()
            Assert.Equal("$1000", szFrom)
            Assert.Equal(&HC01, frm.lstMemory.SelectedIndex)
            Assert.Equal(&HC01, frm.lstMemory.TopIndex)
        Finally
            frm.Close()
        End Try

        Dim szFile As String = Path.Combine(Main.m_project.Location, "data.bin")
        Dim abyData() As Byte = Enumerable.Range(0, 18).Select(Function(n) CByte(n)).ToArray()
        File.WriteAllBytes(szFile, abyData)
        Main.HexEditorToolStripMenuItem.PerformClick()
        Dim frmHex As frmBinaryEditor = Main.m_frmBinaryEditor
        Try
            AnswerFileDialog(szFile)
            frmHex.btnOpen.PerformClick()
            Assert.EndsWith("data.bin  18 bytes", frmHex.lblFile.Text)
            frmHex.dgBytes.CurrentCell = frmHex.dgBytes(2, 1)
            frmHex.dgBytes.BeginEdit(True)
            frmHex.dgBytes.EditingControl.Text = "ab"
            Assert.True(frmHex.dgBytes.EndEdit())
            frmHex.btnSave.PerformClick()
            abyData(&H11) = &HAB
            Assert.Equal(abyData, File.ReadAllBytes(szFile))
        Finally
            frmHex.Close()
        End Try
    End Sub

End Class

''' <summary>
''' What a user does in the windows that tests cannot click: answering a modal dialog (filled in
''' from a timer that ticks inside the dialog's own message loop, so the call that shows it goes on)
''' and pressing the mouse on a control.
''' </summary>
Friend Module UserInput

    ''' <summary>
    ''' Runs fill on the first visible form of type T (that bMatch accepts) that the next call shows;
    ''' the timer returned can be stopped where the form may not come.
    ''' </summary>
    Friend Function AnswerModal(Of T As Form)(ByVal fill As Action(Of T), Optional ByVal bMatch As Func(Of T, Boolean) = Nothing) As Timer
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (bMatch Is Nothing OrElse bMatch(f)))
                                 If dlg Is Nothing Then Return
                                 tmr.Stop()
                                 fill(dlg)
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ''' <summary>
    ''' Chooses szFile in the open or save file dialog that the next call shows (Mono's own dialog
    ''' form: its editable box is the file name).
    ''' </summary>
    Friend Sub AnswerFileDialog(ByVal szFile As String)
        AnswerModal(Of Form)(Sub(dlg)
                                 dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = szFile
                                 dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" Or b.Text = "Save").PerformClick()
                             End Sub, Function(f) f.Modal AndAlso f.GetType().FullName.StartsWith("System.Windows.Forms."))
    End Sub

    ''' <summary>
    ''' A left button press (and its release, with bUp) at a point of a control.
    ''' </summary>
    Friend Sub PressMouse(ByVal ctl As Control, ByVal nX As Integer, ByVal nY As Integer, Optional ByVal bUp As Boolean = False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, nX, nY, 0)
        For Each szEvent As String In If(bUp, {"OnMouseDown", "OnMouseUp"}, {"OnMouseDown"})
            GetType(Control).GetMethod(szEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
        Next
    End Sub

End Module
