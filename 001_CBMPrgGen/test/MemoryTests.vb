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
    ''' line $100; Find "5,$8D" from there finds $C011 and selects line $C01 again, and Find "^_
    ''' finds the up and back arrows ($5E $5F) at $D010. The hex editor opens an 18-byte file
    ''' through its Open button, takes $AB typed over offset $11 and saves it.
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

            Main.m_oMemory.m_byRAM(&HD010) = &H5E
            Main.m_oMemory.m_byRAM(&HD011) = &H5F
            AnswerModal(Of dlgFindMemory)(Sub(dlg)
                                               dlg.txtFind.Text = """^_"
                                               dlg.btnFind.PerformClick()
                                               dlg.Close()
                                           End Sub)
            frm.btnFind.PerformClick()
            Assert.Equal(&HD01, frm.lstMemory.SelectedIndex)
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
