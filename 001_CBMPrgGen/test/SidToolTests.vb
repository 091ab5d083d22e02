Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Tools > SID: the voice and filter settings reach the chip on Play, and Generate writes BASIC that
''' pokes the same values.
''' </summary>
Public Class SidToolTests

    ''' <summary>
    ''' Voice 2 plays A in octave 4 (440 Hz: 440 * 2^24 / 1022727 Hz ~ 7217 = $1C31) as a pulse
    ''' (64) with its gate (1) at half width ($800), attack 1 decay 2, sustain 12 release 5; the
    ''' filter takes voices 1 (1) and 2 (2) at resonance 10 and cut-off 700 (low three bits 4, the
    ''' rest 87), low-pass (16) at volume 15. Voice 2's registers start at 7, the filter's at 21;
    ''' the chip sits at 54272.
    ''' </summary>
    <Fact>
    Public Sub PlaysVoiceAndFilterAndGeneratesTheirPokes()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64)
        Main.SIDToolStripMenuItem.PerformClick()
        Dim dlg As dlgSIDToolBase = Main.m_frmSIDTool
        Try
            dlg.cboV2Note.SelectedIndex = 9
            dlg.cboV2Octave.SelectedIndex = 4
            dlg.chkV2Tri.Checked = False
            dlg.chkV2Pulse.Checked = True
            dlg.chkV2Output.Checked = True
            dlg.udV2PulseHi.Value = 8
            dlg.udV2Attack.Value = 1
            dlg.udV2Decay.Value = 2
            dlg.udV2Sustain.Value = 12
            dlg.udV2Release.Value = 5
            dlg.tbFilter.Value = 700
            dlg.udResonance.Value = 10
            dlg.chkFilterV1.Checked = True
            dlg.chkFilterV2.Checked = True
            dlg.chkFiltLowPass.Checked = True
            dlg.btnPlay.PerformClick()

            Dim dExpected As New Dictionary(Of Integer, Integer) From {
                {7, &H31}, {8, &H1C}, {9, 0}, {10, 8}, {11, 65}, {12, &H12}, {13, &HC5}, {21, 4}, {22, 87}, {23, &HA3}, {24, &H1F}}
            Dim abyChip() As Byte = SIDRegisters(dlg)
            Assert.Equal(dExpected, dExpected.Keys.ToDictionary(Function(n) n, Function(n) CInt(abyChip(n))))

            dlg.chkGenV1.Checked = False
            dlg.chkGenV2.Checked = True
            dlg.chkFilter.Checked = True
            dlg.TabControl1.SelectedTab = dlg.tpGenration
            dlg.btnGenerate.PerformClick()
            Dim dPokes As Dictionary(Of Integer, Integer) = Regex.Matches(File.ReadAllText(oProject.Location & "SIDSound.bas"), "POKE (\d+),(\d+)").Cast(Of Match)().
                ToDictionary(Function(m) CInt(m.Groups(1).Value) - 54272, Function(m) CInt(m.Groups(2).Value))
            Assert.Equal(dExpected, dPokes)
        Finally
            dlg.Close()
            For Each frm As frmProgram In Application.OpenForms.OfType(Of frmProgram)().ToList()
                frm.Close()
            Next
        End Try
    End Sub

End Class
