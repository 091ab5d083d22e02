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

End Class
