' Event handlers for a SID sound dialog. Each turns control values into a register byte, writes it
' with m_Sid.Write and mirrors it into the m_cSID state. The voice 1 envelope handlers pack two
' 0–15 values into one byte. The filter handlers rebuild the whole resonance/routing byte or
' mode/volume byte from every related control on any change. Note selection reads frequency bytes
' back from the txtV1NoteInfo text after calling GetNoteData. GetMIDINoteData picks a voice from
' the MIDI channel, splits a table value into high and low bytes, writes them and updates that
' voice's note text.
Imports pkaj

Imports System.Math

Partial Public Class dlgSIDToolBase
    Inherits System.Windows.Forms.Form

#Region "Definitions"

#End Region

#Region "Shared functions"

#End Region

#Region "Controls"

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub udVoice_ValueChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Attack goes in the upper nibble and decay in the lower, so attack 2 with decay 9 gives
    ''' 2*16+9 = 41. Both the attack and decay handlers recompute from both controls, so either edit
    ''' yields the same byte. The sum fits a byte only while both values stay within 0 to 15, or the
    ''' conversion fails.
    ''' </summary>
    Private Sub udAttack_ValueChanged(sender As Object, e As EventArgs) Handles udV1Attack.ValueChanged
        ' Only voice 1 is written here: the register constant has no voice base added, unlike the
        ' voice 2 and 3 writes in GetMIDINoteData.
        m_Sid.Write(Constants.SID.AttackDecay, CType((Me.udV1Attack.Value * (16I)) + Me.udV1Decay.Value, Byte))
        m_cSID.Voices(1).byAD = CType((Me.udV1Attack.Value * (16I)) + Me.udV1Decay.Value, Byte)
        m_bSettingsChanged = True
    End Sub

    Private Sub udDecay_ValueChanged(sender As Object, e As EventArgs) Handles udV1Decay.ValueChanged
        m_Sid.Write(Constants.SID.AttackDecay, CType((Me.udV1Attack.Value * (16I)) + Me.udV1Decay.Value, Byte))
        m_cSID.Voices(1).byAD = CType((Me.udV1Attack.Value * (16I)) + Me.udV1Decay.Value, Byte)
        m_bSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Sustain is packed into the upper nibble and release into the lower, the same way as attack
    ''' and decay. For example, sustain 12 with release 4 gives 12*16+4 = 196.
    ''' </summary>
    Private Sub udSustain_ValueChanged(sender As Object, e As EventArgs) Handles udV1Sustain.ValueChanged
        m_Sid.Write(Constants.SID.SustainRelease, CType((Me.udV1Sustain.Value * (16I)) + Me.udV1Release.Value, Byte))
        m_cSID.Voices(1).bySR = CType((Me.udV1Sustain.Value * (16I)) + Me.udV1Release.Value, Byte)
        m_bSettingsChanged = True
    End Sub

    Private Sub udRelease_ValueChanged(sender As Object, e As EventArgs) Handles udV1Release.ValueChanged
        m_Sid.Write(Constants.SID.SustainRelease, CType((Me.udV1Sustain.Value * (16I)) + Me.udV1Release.Value, Byte))
        m_cSID.Voices(1).bySR = CType((Me.udV1Sustain.Value * (16I)) + Me.udV1Release.Value, Byte)
        m_bSettingsChanged = True
    End Sub

    Private Sub RefreshVoiceDisplay()
    End Sub

    Private Sub chkNoise_CheckedChanged(sender As Object, e As EventArgs)
        RefreshWaveForm()
    End Sub

    Private Sub chkPulse_CheckedChanged(sender As Object, e As EventArgs)
        RefreshWaveForm()
    End Sub

    Private Sub chkSawtooth_CheckedChanged(sender As Object, e As EventArgs)
        RefreshWaveForm()
    End Sub

    Private Sub chkTriangle_CheckedChanged(sender As Object, e As EventArgs)
        RefreshWaveForm()
    End Sub

    Private Sub chkDisable_CheckedChanged(sender As Object, e As EventArgs)
        RefreshWaveForm()
    End Sub

    Private Sub chkRing_CheckedChanged(sender As Object, e As EventArgs)
        RefreshWaveForm()
    End Sub

    Private Sub chkSync_CheckedChanged(sender As Object, e As EventArgs)
        RefreshWaveForm()
    End Sub

    Private Sub chkGate_CheckedChanged(sender As Object, e As EventArgs)
        RefreshWaveForm()
    End Sub

    Private Sub RefreshWaveForm()
    End Sub

    ''' <summary>
    ''' Any of the five filter-routing controls triggers a full rebuild of the byte, so no handler
    ''' needs to know the previous value.
    ''' </summary>
    Private Sub udResonance_ValueChanged(sender As Object, e As EventArgs) Handles udResonance.ValueChanged
        RefreshResonance()
    End Sub

    Private Sub chkFiltExt_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltExt.CheckedChanged
        RefreshResonance()
    End Sub

    Private Sub chkFilterV1_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterV1.CheckedChanged
        RefreshResonance()
    End Sub

    Private Sub chkFilterV2_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterV2.CheckedChanged
        RefreshResonance()
    End Sub

    Private Sub chkFilterV3_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterV3.CheckedChanged
        RefreshResonance()
    End Sub

    Private Sub RefreshResonance()
        Dim nValue As Byte = 0

        ' The resonance goes in the upper four bits, so it must stay within 0 to 15 to fit a byte.
        ' The lower bits select external input (8) and voices 3 (4), 2 (2) and 1 (1). For example,
        ' resonance 15 with voice 1 filtered gives 241.
        nValue = CType(udResonance.Value, Long) << 4
        ' Each flag is ORed in on its own, so the order of these checks does not change the
        ' result.
        If chkFiltExt.Checked Then
            nValue = CType(nValue Or 8UL, Byte)
        End If
        If chkFilterV1.Checked Then
            nValue = CType(nValue Or 1UL, Byte)
        End If
        If chkFilterV2.Checked Then
            nValue = CType(nValue Or 2UL, Byte)
        End If
        If chkFilterV3.Checked Then
            nValue = CType(nValue Or 4UL, Byte)
        End If
        ' The same byte goes to the cached state, the chip register and the text box, which shows
        ' it in decimal.
        m_cSID.byResonance = nValue
        m_Sid.Write(Constants.SID.FilterRes, nValue)
        txtFilter.Text = nValue.ToString
    End Sub

    Private Sub TrackBar2_Scroll(sender As Object, e As EventArgs)
    End Sub

    Private Sub chkCutOffV3_CheckedChanged(sender As Object, e As EventArgs) Handles chkCutOffV3.CheckedChanged
        RefreshModeAndVolume()
    End Sub

    Private Sub chkFiltHighPass_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltHighPass.CheckedChanged
        RefreshModeAndVolume()
    End Sub

    Private Sub chkFiltBandPass_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltBandPass.CheckedChanged
        RefreshModeAndVolume()
    End Sub

    Private Sub chkFiltLowPass_CheckedChanged(sender As Object, e As EventArgs) Handles chkFiltLowPass.CheckedChanged
        RefreshModeAndVolume()
    End Sub

    ''' <summary>
    ''' Volume takes the low four bits and must stay within 0 to 15 so it does not overlap the flag
    ''' bits 16, 32, 64 and 128. For example, volume 15 with only low pass checked gives 15 Or 16 =
    ''' 31.
    ''' </summary>
    Private Sub RefreshModeAndVolume()
        Dim nValue As Byte = 0

        nValue = CType(udVolume.Value, Byte)
        If chkCutOffV3.Checked Then
            nValue = CType(nValue Or 128UL, Byte)
        End If
        If chkFiltHighPass.Checked Then
            nValue = CType(nValue Or 64UL, Byte)
        End If

        If chkFiltBandPass.Checked Then
            nValue = CType(nValue Or 32UL, Byte)
        End If

        If chkFiltLowPass.Checked Then
            nValue = CType(nValue Or 16UL, Byte)
        End If

        m_cSID.byModeVolume = nValue
        m_Sid.Write(Constants.SID.FilterModeVolume, nValue)
        txtMode.Text = nValue.ToString
    End Sub

    Private Sub udVolume_ValueChanged(sender As Object, e As EventArgs) Handles udVolume.ValueChanged
        RefreshModeAndVolume()
    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Both radio handlers set txtVarName from optUseVar, so the box follows that option whichever
    ''' button of the pair raises the event.
    ''' </summary>
    Private Sub optUseVar_CheckedChanged(sender As Object, e As EventArgs) Handles optUseVar.CheckedChanged
        txtVarName.Enabled = optUseVar.Checked
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        txtVarName.Enabled = optUseVar.Checked
    End Sub

    ''' <summary>
    ''' Nothing happens until both an octave and a note are selected. GetNoteData is then called for
    ''' voice 1, and its result is read back from txtV1NoteInfo.
    ''' </summary>
    Private Sub cboOctave_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboV1Octave.SelectedIndexChanged
        Dim nLo As Integer
        Dim nHi As Integer
        Dim ts() As String

        If cboV1Octave.Text = "" Or cboV1Note.Text = "" Then
        Else
            GetNoteData(CType(Val(Me.cboV1Octave.Text), Integer), Me.cboV1Note.Text, 1)
            m_cSID.Voices(1).byOctave = cboV1Octave.Text
            m_cSID.Voices(1).szNote = cboV1Note.Text
            ' The text is split on spaces, with field 1 as the high byte and field 2 as the low
            ' byte. This matches the "00000 000 000" layout that GetMIDINoteData writes; for
            ' example, "00000 028 049" gives high 28 and low 49. The text needs at least three
            ' fields, or the indexing fails.
            ts = Me.txtV1NoteInfo.Text.Split(" ")
            m_cSID.Voices(1).byFreqLo = Val(ts(2))
            m_cSID.Voices(1).byFreqHi = Val(ts(1))
            m_Sid.Write(Constants.SID.FreqLo, CType(Val(ts(2)), Byte))
            m_Sid.Write(Constants.SID.FreqHi, CType(Val(ts(1)), Byte))
        End If
    End Sub

    ''' <summary>
    ''' This handler does the same work as the octave handler, so changing either combo box
    ''' reapplies the frequency.
    ''' </summary>
    Private Sub cboNote_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboV1Note.SelectedIndexChanged
        Dim nLo As Integer
        Dim nHi As Integer
        Dim ts() As String

        If Me.cboV1Note.Text = "" Or cboV1Octave.Text = "" Then
        Else
            GetNoteData(CType(Val(Me.cboV1Octave.Text), Integer), Me.cboV1Note.Text, 1)
            m_cSID.Voices(1).byOctave = cboV1Octave.Text
            m_cSID.Voices(1).szNote = cboV1Note.Text
            ts = Me.txtV1NoteInfo.Text.Split(" ")
            m_cSID.Voices(1).byFreqLo = Val(ts(2))
            m_cSID.Voices(1).byFreqHi = Val(ts(1))
            m_Sid.Write(Constants.SID.FreqLo, CType(Val(ts(2)), Byte))
            m_Sid.Write(Constants.SID.FreqHi, CType(Val(ts(1)), Byte))
        End If
    End Sub

    ''' <summary>
    ''' The channel is matched against voice 1, then voice 2, then voice 3, and the first match
    ''' wins. If no voice matches, no register is written, no text changes and nSIDVoice keeps its
    ''' incoming value.
    ''' </summary>
    Public Sub GetMIDINoteData(byNote As Byte, nChannel As Integer, ByRef byOctave As Byte, ByRef szNote As String, ByRef nSIDVoice As Integer)
        Dim nLo As Integer = 0
        Dim nHi As Byte
        Dim nOut As Byte
        Dim nSIDVoiceOut As Integer

        ' The table value is split into bytes. For 7217, Int(7217/256) gives a high byte of 28,
        ' and 7217 And 255 gives a low byte of 49.
        nHi = Int(m_nMidiNotes(byNote) / (256))
        nOut = (m_nMidiNotes(byNote) And (255))

        nSIDVoiceOut = 0

        If m_nSIDV1MIDIChannel = nChannel Then
            nSIDVoiceOut = 1
        ElseIf m_nSIDV2MIDIChannel = nChannel Then
            nSIDVoiceOut = 2
        ElseIf m_nSIDV3MIDIChannel = nChannel Then
            nSIDVoiceOut = 3
        End If

        Select Case nSIDVoiceOut
            Case 1
                m_Sid.Write(Constants.SID.FreqLo, nOut)
                m_Sid.Write(Constants.SID.FreqHi, nHi)
                m_cSID.Voices(1).byFreqHi = nHi
                m_cSID.Voices(1).byFreqLo = nOut
                nSIDVoice = 1
            Case 2
                ' Voices 2 and 3 reuse the voice 1 register constants, offset by their own base.
                m_Sid.Write(Constants.SID.EmuVoice2Base + Constants.SID.FreqLo, nOut)
                m_Sid.Write(Constants.SID.EmuVoice2Base + Constants.SID.FreqHi, nHi)
                m_cSID.Voices(2).byFreqHi = nHi
                m_cSID.Voices(2).byFreqLo = nOut
                nSIDVoice = 2
            Case 3
                m_Sid.Write(Constants.SID.EmuVoice3Base + Constants.SID.FreqLo, nOut)
                m_Sid.Write(Constants.SID.EmuVoice3Base + Constants.SID.FreqHi, nHi)
                m_cSID.Voices(3).byFreqHi = nHi
                m_cSID.Voices(3).byFreqLo = nOut
                nSIDVoice = 3
        End Select

        ' The display follows the same voice choice. The first field is nLo, which stays 0 here,
        ' so the text reads like "00000 028 049". That is the layout the note handlers split back
        ' apart.
        Select Case nSIDVoiceOut
            Case 1
                Me.txtV1NoteInfo.Text = Format(nLo, "00000") & Format(nHi, " 000") & Format(nOut, " 000")
            Case 2
                Me.txtV2NoteInfo.Text = Format(nLo, "00000") & Format(nHi, " 000") & Format(nOut, " 000")
            Case 3
                Me.txtV3NoteInfo.Text = Format(nLo, "00000") & Format(nHi, " 000") & Format(nOut, " 000")
        End Select
    End Sub

#End Region


End Class
