Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Tools > Options: a value changed on a page and saved with OK.
''' </summary>
Public Class OptionsTests

    ''' <summary>
    ''' "Allow unpublished opcodes" ticked on the Assembler page and saved with OK: the next dialog
    ''' shows it ticked, and the assembler now takes ASO absolute (opcode $0F), which it refused
    ''' before.
    ''' </summary>
    <Fact>
    Public Sub SavedOptionIsReadBackByTheNextDialogAndTheAssembler()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "main.asm", "*=$c000" & vbCrLf & " aso $1234")
        Dim bOld As Boolean = CBMPrgGen.My.Settings.cfgUseIllegalOpcodes
        Try
            Assert.Null(Build(oProject))

            Dim dlg As New DlgConfig
            dlg.Show(Main)
            AssemblerOption().Checked = True
            dlg.OK_Button.PerformClick()
            Assert.True(dlg.IsDisposed)

            dlg = New DlgConfig
            dlg.Show(Main)
            Assert.True(AssemblerOption().Checked)
            dlg.Button1.PerformClick()

            Assert.Equal(Bytes("00 C0 0F 34 12"), Build(oProject))
        Finally
            CBMPrgGen.My.Settings.cfgUseIllegalOpcodes = bOld
            CBMPrgGen.My.Settings.Save()
        End Try
    End Sub

    Private Function AssemblerOption() As CheckBox
        Return CBMPrgGen.My.MyProject.Forms.frmCfgAssembler.GroupBox1.Controls.OfType(Of CheckBox)().Single(Function(c) c.Text = "Allow unpublished opcodes")
    End Function

    ''' <summary>
    ''' With the virtual keyboard chosen, "Set focus to virtual keyboard" shows and keeps its saved
    ''' value, ticked or not, when the dialog opens and is closed with OK.
    ''' </summary>
    <Fact>
    Public Sub ScreenDesignerFocusOptionKeepsItsSavedValue()
        Dim bOldVKbd As Boolean = CBMPrgGen.My.Settings.cfgDlgSDUseVKbd
        Dim bOldFocus As Boolean = CBMPrgGen.My.Settings.cfgSetFocusToVKbd
        NewProject(Constants.targetMachine.C64)
        Try
            For Each bFocus As Boolean In {True, False}
                CBMPrgGen.My.Settings.cfgDlgSDUseVKbd = True
                CBMPrgGen.My.Settings.cfgSetFocusToVKbd = bFocus
                Dim dlg As New DlgConfig
                dlg.Show(Main)
                Assert.Equal(bFocus, CBMPrgGen.My.MyProject.Forms.frmCfgScreenDesigner.chkSetFocusToVKbd.Checked)
                dlg.OK_Button.PerformClick()
                Assert.Equal(bFocus, CBMPrgGen.My.Settings.cfgSetFocusToVKbd)
            Next
        Finally
            CBMPrgGen.My.Settings.cfgDlgSDUseVKbd = bOldVKbd
            CBMPrgGen.My.Settings.cfgSetFocusToVKbd = bOldFocus
            CBMPrgGen.My.Settings.Save()
        End Try
    End Sub

End Class
