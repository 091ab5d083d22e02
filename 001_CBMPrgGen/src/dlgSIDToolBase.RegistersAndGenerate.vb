Option Explicit On

Partial Public Class dlgSIDToolBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' winmm's MIDIINCAPS (ANSI): the capabilities midiInGetDevCaps fills in.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, CharSet:=Runtime.InteropServices.CharSet.Ansi)>
    Public Structure MIDIINCAPS
        ''' <summary>
        ''' The fields are laid out in declared order. szPname is marshalled as a fixed 32-character
        ''' ANSI string buffer.
        ''' </summary>
        Public wMid As Short
        Public wPid As Short
        Public vDriverVersion As Integer
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32)>
        Public szPname As String
        Public dwSupport As Integer
    End Structure

    ''' <summary>
    ''' The callback winmm calls for each MIDI input message.
    ''' </summary>
    Public Delegate Sub MidiInCallback(ByVal hMidiIn As Integer, ByVal wMsg As Integer, ByVal dwInstance As Integer, ByVal dwParam1 As Integer, ByVal dwParam2 As Integer)

    ''' <summary>
    ''' 54272 is $D400, the base the assembly output uses. Register numbers are added to it to form
    ''' POKE addresses: register 24 is 54296.
    ''' </summary>
    Private Const SID_BASE As Integer = 54272

    ' Presets: waveform bits, attack, decay, sustain, release, pulse width high, pulse width low.
    ' Save Preset adds to them while the tool is open.
    Private m_lPresets As New List(Of Integer()) From {
        New Integer() {64, 0, 9, 0, 0, 8, 0},
        New Integer() {16, 0, 0, 15, 0, 0, 0},
        New Integer() {16, 6, 0, 10, 0, 0, 0},
        New Integer() {32, 8, 8, 10, 9, 0, 0},
        New Integer() {128, 0, 8, 0, 0, 0, 0}}

    ''' <summary>
    ''' The SID stand-in and the settings exist before the controls, whose value events write to
    ''' them.
    ''' </summary>
    Public Sub New()
        m_Sid = New pkaj.SidEmu
        m_cSID = New SIDSettings
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds the MIDI note table (note number to frequency value, from the tool's note table,
    ''' 0 outside octaves 0 to 7), gives the controls their starting values and writes every
    ''' register.
    ''' </summary>
    Private Sub dlgSIDToolBase_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim szNotes() As String = {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"}
        Dim nMidiNotes(127) As Integer
        For nNote As Integer = 0 To 127
            ' MIDI note n maps to octave n \ 12 - 1 and name n Mod 12. For example, note 60
            ' becomes octave 4, "C", and note 0 becomes octave -1.
            nMidiNotes(nNote) = GetNoteDataForKeyboard(nNote \ 12 - 1, szNotes(nNote Mod 12))
        Next
        ' The table is indexed by MIDI note number, 0 to 127.
        m_nMidiNotes = nMidiNotes
        ' Voices 1, 2 and 3 listen on MIDI channels 0, 1 and 2.
        m_nSIDV1MIDIChannel = 0
        m_nSIDV2MIDIChannel = 1
        m_nSIDV3MIDIChannel = 2
        m_bSIDCreated = True

        ' Setting SelectedIndex raises each list's change handler. The voice 2 and 3 note lists
        ' write their registers at once, while the copy lists return early at index 0, their "Copy
        ' to..." item.
        For Each cbo As ComboBox In New ComboBox() {cboV1Note, cboV2Note, cboV3Note, cboCopyV1, cboCopyV2, cboCopyV3}
            cbo.SelectedIndex = 0
        Next
        For Each cbo As ComboBox In New ComboBox() {cboV1Octave, cboV2Octave, cboV3Octave}
            ' Index 4 is the starting octave for all three voices.
            cbo.SelectedIndex = 4
        Next
        chkV1Tri.Checked = True
        udVolume.Value = 15
        optGenBASIC.Checked = True
        RadioButton2.Checked = True
        txtVarName.Enabled = False
        chkGenV1.Checked = True
        chkNotes.Checked = True
        chkVolume.Checked = True
        chkComment.Checked = True

        ' Registers are written only after every control holds its starting value. The flag is
        ' cleared afterwards because each Refresh method sets it during this setup.
        WriteAllRegisters()
        m_bSettingsChanged = False
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Help.ShowHelp(Me, My.Settings.cfgHelpFile, HelpNavigator.KeywordIndex, "SID Tool")
    End Sub

#Region "Registers"

    ' The registers of voice n start at (n - 1) * 7.
    Private Shared Function VoiceBase(ByVal nVoice As Integer) As Integer
        ' Voice 1 starts at register 0, voice 2 at 7 and voice 3 at 14. The filter and volume
        ' registers follow, up to 24.
        Return (nVoice - 1) * 7
    End Function

    ''' <summary>
    ''' The control register of a voice from its check boxes: noise 128, pulse 64, saw 32,
    ''' triangle 16, ring 4, sync 2, and the gate (1) from its voice box.
    ''' </summary>
    Private Function GetControlValue(ByVal nVoice As Integer) As Byte
        ' Any voice number other than 1 or 2 reads voice 3's boxes.
        Dim chk() As CheckBox
        Select Case nVoice
            Case 1 : chk = {chkV1Noise, chkV1Pulse, chkV1Saw, chkV1Tri, chkV1Ring, chkV1Sync, chkV1Output}
            Case 2 : chk = {chkV2Noise, chkV2Pulse, chkV2Saw, chkV2Tri, chkV2Ring, chkV2Sync, chkV2Output}
            Case Else : chk = {chkV3Noise, chkV3Pulse, chkV3Saw, chkV3Tri, chkV3Ring, chkV3Sync, chkV3Output}
        End Select
        ' nBits runs parallel to chk, so the voice box supplies the gate bit. For example,
        ' triangle with the voice box ticked gives 16 Or 1 = 17.
        Dim nBits() As Integer = {Constants.SID.wNoise, Constants.SID.wPulse, Constants.SID.wSaw, Constants.SID.wTri, Constants.SID.wRing, Constants.SID.wSync, Constants.SID.wGate}
        Dim nValue As Integer = 0
        For i As Integer = 0 To 6
            If chk(i).Checked Then nValue = nValue Or nBits(i)
        Next
        ' The largest possible value, all seven bits, is 247, so it always fits in a byte.
        Return CByte(nValue)
    End Function

    Private Sub RefreshVoiceControl(ByVal nVoice As Integer)
        Dim byControl As Byte = GetControlValue(nVoice)
        m_Sid.Write(VoiceBase(nVoice) + Constants.SID.Waveform, byControl)
        m_cSID.Voices(nVoice).byControl = byControl
        Select Case nVoice
            ' Each voice's gate bit, 0 or 1, is kept here for other code.
            Case 1 : m_nV1GateOldValue = byControl And 1
            Case 2 : m_nV2GateOldValue = byControl And 1
            Case 3 : m_nV3GateOldValue = byControl And 1
        End Select
        ' Every Refresh method marks the settings as unsaved.
        m_bSettingsChanged = True
    End Sub

    Private Sub RefreshEnvelope(ByVal nVoice As Integer, ByVal udAttack As NumericUpDown, ByVal udDecay As NumericUpDown, ByVal udSustain As NumericUpDown, ByVal udRelease As NumericUpDown)
        ' Attack goes in the high nibble and decay in the low, so attack 2 and decay 9 give 41.
        ' Values above 15 spill into the other nibble, and a total above 255 makes CByte throw.
        Dim byAD As Byte = CByte(udAttack.Value * 16 + udDecay.Value)
        Dim bySR As Byte = CByte(udSustain.Value * 16 + udRelease.Value)
        m_Sid.Write(VoiceBase(nVoice) + Constants.SID.AttackDecay, byAD)
        m_Sid.Write(VoiceBase(nVoice) + Constants.SID.SustainRelease, bySR)
        m_cSID.Voices(nVoice).byAD = byAD
        m_cSID.Voices(nVoice).bySR = bySR
        m_bSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Writes the 12-bit pulse width and shows it as a percentage of 4095.
    ''' </summary>
    Private Sub RefreshPulse(ByVal nVoice As Integer, ByVal udHi As NumericUpDown, ByVal udLo As NumericUpDown, ByVal txtPercent As TextBox)
        m_Sid.Write(VoiceBase(nVoice) + Constants.SID.PulseWidth7to0, CByte(udLo.Value))
        m_Sid.Write(VoiceBase(nVoice) + Constants.SID.PulseWidth11to8, CByte(udHi.Value))
        m_cSID.Voices(nVoice).byPulseLo = CByte(udLo.Value)
        m_cSID.Voices(nVoice).byPulseHi = CByte(udHi.Value)
        ' The width is high × 256 + low. For example, high 8 and low 0 give 2048, and 2048 × 100 /
        ' 4095 shows "50.0".
        txtPercent.Text = Format((udHi.Value * 256 + udLo.Value) * 100 / 4095, "0.0")
        m_bSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Looks the note up and writes its frequency, as the voice 1 handlers do.
    ''' </summary>
    Private Sub RefreshNote(ByVal nVoice As Integer, ByVal cboNote As ComboBox, ByVal cboOctave As ComboBox, ByVal txtNoteInfo As TextBox)
        ' An empty note or octave, such as a list with nothing selected, leaves the voice's
        ' registers and settings unchanged.
        If cboNote.Text = "" Or cboOctave.Text = "" Then Return
        GetNoteData(CInt(Val(cboOctave.Text)), cboNote.Text, nVoice)
        m_cSID.Voices(nVoice).byOctave = CByte(Val(cboOctave.Text))
        m_cSID.Voices(nVoice).szNote = cboNote.Text
        ' The note info box is read back after the lookup. Its second space-separated field is
        ' taken as the high frequency byte and its third as the low; fewer than three fields
        ' throws IndexOutOfRangeException.
        Dim ts() As String = txtNoteInfo.Text.Split(" "c)
        m_cSID.Voices(nVoice).byFreqLo = CByte(Val(ts(2)))
        m_cSID.Voices(nVoice).byFreqHi = CByte(Val(ts(1)))
        ' The low frequency byte lives at the voice's base register itself.
        m_Sid.Write(VoiceBase(nVoice), CByte(Val(ts(2))))
        m_Sid.Write(VoiceBase(nVoice) + Constants.SID.FreqHi, CByte(Val(ts(1))))
        m_bSettingsChanged = True
    End Sub

    ''' <summary>
    ''' The filter cut-off is 11 bits: the low three in register 21, the rest in register 22.
    ''' </summary>
    Private Sub RefreshFilter()
        Dim nValue As Integer = tbFilter.Value
        ' The cut-off is split into low and high parts: 1234 gives low 1234 And 7 = 2 and high
        ' 1234 >> 3 = 154. Values above 2047 give a high part over 255, and CByte throws.
        m_cSID.byFilterLo = CByte(nValue And 7)
        m_cSID.byFilterHi = CByte(nValue >> 3)
        m_Sid.Write(Constants.SID.CutoffLo, m_cSID.byFilterLo)
        m_Sid.Write(Constants.SID.CutoffHi, m_cSID.byFilterHi)
        txtFilterValue.Text = nValue.ToString
        txtFilterLo.Text = m_cSID.byFilterLo.ToString
        txtFilterHi.Text = m_cSID.byFilterHi.ToString
        m_bSettingsChanged = True
    End Sub

    ''' <summary>
    ''' Notes, pulse widths and envelopes are written before the control registers, so a gate turned
    ''' on by the control write finds the voice already set up. The filter, resonance, mode and
    ''' volume come last.
    ''' </summary>
    Private Sub WriteAllRegisters()
        RefreshNote(1, cboV1Note, cboV1Octave, txtV1NoteInfo)
        RefreshNote(2, cboV2Note, cboV2Octave, txtV2NoteInfo)
        RefreshNote(3, cboV3Note, cboV3Octave, txtV3NoteInfo)
        RefreshPulse(1, udV1PulseHi, udV1PulseLo, txtV1Percent)
        RefreshPulse(2, udV2PulseHi, udV2PulseLo, txtV2Percent)
        RefreshPulse(3, udV3PulseHi, udV3PulseLo, txtV3Percent)
        RefreshEnvelope(1, udV1Attack, udV1Decay, udV1Sustain, udV1Release)
        RefreshEnvelope(2, udV2Attack, udV2Decay, udV2Sustain, udV2Release)
        RefreshEnvelope(3, udV3Attack, udV3Decay, udV3Sustain, udV3Release)
        For nVoice As Integer = 1 To 3
            RefreshVoiceControl(nVoice)
        Next
        RefreshFilter()
        RefreshResonance()
        RefreshModeAndVolume()
    End Sub

    ''' <summary>
    ''' Plays a frequency on a voice with the gate on (from the keyboard), or releases it.
    ''' </summary>
    Public Sub PlayNote(ByVal nVoice As Integer, ByVal nFreq As Integer, ByVal bGate As Boolean)
        ' The gate bit is cleared first. Without bGate, writing this control value alone releases
        ' the note and the frequency is not touched. Nothing here changes m_cSID or the unsaved
        ' flag, so keyboard playing never alters the settings.
        Dim byControl As Byte = GetControlValue(nVoice) And &HFE
        If bGate Then
            m_Sid.Write(VoiceBase(nVoice), CByte(nFreq And &HFF))
            ' The high byte is nFreq >> 8, so a frequency above 65535 makes CByte throw.
            m_Sid.Write(VoiceBase(nVoice) + Constants.SID.FreqHi, CByte(nFreq >> 8))
            byControl = byControl Or 1
        End If
        m_Sid.Write(VoiceBase(nVoice) + Constants.SID.Waveform, byControl)
    End Sub

#End Region

#Region "Controls"

    Private Sub chkVoice1_CheckedChanged(sender As Object, e As EventArgs) Handles chkV1Output.CheckedChanged, chkV1Ring.CheckedChanged, chkV1Sync.CheckedChanged, chkV1Noise.CheckedChanged, chkV1Pulse.CheckedChanged, chkV1Saw.CheckedChanged, chkV1Tri.CheckedChanged
        ' A change to any of the seven boxes rewrites the whole control register for that voice.
        RefreshVoiceControl(1)
    End Sub

    Private Sub chkVoice2_CheckedChanged(sender As Object, e As EventArgs) Handles chkV2Output.CheckedChanged, chkV2Ring.CheckedChanged, chkV2Sync.CheckedChanged, chkV2Noise.CheckedChanged, chkV2Pulse.CheckedChanged, chkV2Saw.CheckedChanged, chkV2Tri.CheckedChanged
        RefreshVoiceControl(2)
    End Sub

    Private Sub chkVoice3_CheckedChanged(sender As Object, e As EventArgs) Handles chkV3Output.CheckedChanged, chkV3Ring.CheckedChanged, chkV3Sync.CheckedChanged, chkV3Noise.CheckedChanged, chkV3Pulse.CheckedChanged, chkV3Saw.CheckedChanged, chkV3Tri.CheckedChanged
        RefreshVoiceControl(3)
    End Sub

    Private Sub udV2Envelope_ValueChanged(sender As Object, e As EventArgs) Handles udV2Attack.ValueChanged, udV2Decay.ValueChanged, udV2Sustain.ValueChanged, udV2Release.ValueChanged
        RefreshEnvelope(2, udV2Attack, udV2Decay, udV2Sustain, udV2Release)
    End Sub

    Private Sub udV3Envelope_ValueChanged(sender As Object, e As EventArgs) Handles udV3Attack.ValueChanged, udV3Decay.ValueChanged, udV3Sustain.ValueChanged, udV3Release.ValueChanged
        RefreshEnvelope(3, udV3Attack, udV3Decay, udV3Sustain, udV3Release)
    End Sub

    Private Sub udV1Pulse_ValueChanged(sender As Object, e As EventArgs) Handles udV1PulseHi.ValueChanged, udV1PulseLo.ValueChanged
        RefreshPulse(1, udV1PulseHi, udV1PulseLo, txtV1Percent)
    End Sub

    Private Sub udV2Pulse_ValueChanged(sender As Object, e As EventArgs) Handles udV2PulseHi.ValueChanged, udV2PulseLo.ValueChanged
        RefreshPulse(2, udV2PulseHi, udV2PulseLo, txtV2Percent)
    End Sub

    Private Sub udV3Pulse_ValueChanged(sender As Object, e As EventArgs) Handles udV3PulseHi.ValueChanged, udV3PulseLo.ValueChanged
        RefreshPulse(3, udV3PulseHi, udV3PulseLo, txtV3Percent)
    End Sub

    ''' <summary>
    ''' Enter fires when focus moves into the pulse group.
    ''' </summary>
    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter
        ' Entering the pulse group brings the percentages up to date.
        RefreshPulse(1, udV1PulseHi, udV1PulseLo, txtV1Percent)
        RefreshPulse(2, udV2PulseHi, udV2PulseLo, txtV2Percent)
        RefreshPulse(3, udV3PulseHi, udV3PulseLo, txtV3Percent)
    End Sub

    Private Sub cboV2Note_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboV2Note.SelectedIndexChanged, cboV2Octave.SelectedIndexChanged
        RefreshNote(2, cboV2Note, cboV2Octave, txtV2NoteInfo)
    End Sub

    Private Sub cboV3Note_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboV3Note.SelectedIndexChanged, cboV3Octave.SelectedIndexChanged
        RefreshNote(3, cboV3Note, cboV3Octave, txtV3NoteInfo)
    End Sub

    Private Sub tbFilter_Scroll(sender As Object, e As EventArgs) Handles tbFilter.Scroll
        RefreshFilter()
    End Sub

    Private Sub lblMode_Click(sender As Object, e As EventArgs) Handles lblMode.Click
        ' The label of the mode and volume value writes it again.
        RefreshModeAndVolume()
    End Sub

    Private Sub Label15_Click(sender As Object, e As EventArgs) Handles Label15.Click
        ' The presets label opens its list.
        cboPresets.Focus()
        cboPresets.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Gives all three voices the chosen instrument's waveform, envelope and pulse width.
    ''' </summary>
    Private Sub cboPresets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPresets.SelectedIndexChanged
        ' Index -1, which Reset sets, and any index past the list leave the voices unchanged.
        Dim n As Integer = cboPresets.SelectedIndex
        If n < 0 Or n >= m_lPresets.Count Then Return

        Dim udVoices(,) As NumericUpDown = {{udV1Attack, udV1Decay, udV1Sustain, udV1Release, udV1PulseHi, udV1PulseLo},
                                            {udV2Attack, udV2Decay, udV2Sustain, udV2Release, udV2PulseHi, udV2PulseLo},
                                            {udV3Attack, udV3Decay, udV3Sustain, udV3Release, udV3PulseHi, udV3PulseLo}}
        Dim chkWaves(,) As CheckBox = {{chkV1Noise, chkV1Pulse, chkV1Saw, chkV1Tri},
                                       {chkV2Noise, chkV2Pulse, chkV2Saw, chkV2Tri},
                                       {chkV3Noise, chkV3Pulse, chkV3Saw, chkV3Tri}}
        Dim nWaveBits() As Integer = {128, 64, 32, 16}

        For nVoice As Integer = 0 To 2
            For i As Integer = 0 To 5
                ' Preset element i + 1 goes to column i: attack, decay, sustain, release, pulse
                ' high, pulse low. For example, the first preset gives decay 9 and pulse high 8, a
                ' 50.0% width. Each assignment raises that control's handler, which writes the
                ' registers.
                udVoices(nVoice, i).Value = m_lPresets(n)(i + 1)
            Next
            For i As Integer = 0 To 3
                ' Only the four waveform boxes are set, so ring, sync and the voice box keep their
                ' state. With the first preset, 64 And 64 ticks pulse and clears the others.
                chkWaves(nVoice, i).Checked = (m_lPresets(n)(0) And nWaveBits(i)) <> 0
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds the sound of voice 1 (waveforms, envelope, pulse width) to the presets under a name.
    ''' </summary>
    Private Sub btnPresetSave_Click(sender As Object, e As EventArgs) Handles btnPresetSave.Click
        ' The suggested name is "Preset" followed by one more than the number of items in the
        ' list. An empty or all-blank name cancels the save.
        Dim szName As String = Trim(InputBox("Name of the preset:", My.Settings.cfgAppName, "Preset " & (cboPresets.Items.Count + 1)))
        If szName = "" Then Return
        ' And &HF0 keeps the waveform bits only (128, 64, 32, 16), dropping ring, sync and the
        ' gate. This matches the layout of the built-in presets.
        m_lPresets.Add(New Integer() {GetControlValue(1) And &HF0, udV1Attack.Value, udV1Decay.Value, udV1Sustain.Value, udV1Release.Value, udV1PulseHi.Value, udV1PulseLo.Value})
        ' A preset's position in cboPresets is its index into m_lPresets, so the two are always
        ' added together.
        cboPresets.Items.Add(szName)
    End Sub

    ''' <summary>
    ''' Copies a voice's waveforms, ring, sync, envelope and pulse width to the voices picked in its
    ''' list; the gate and the note go too as the SID options say. The list then shows "Copy to..."
    ''' again.
    ''' </summary>
    Private Sub cboCopyV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCopyV1.SelectedIndexChanged, cboCopyV2.SelectedIndexChanged, cboCopyV3.SelectedIndexChanged
        Dim cbo As ComboBox = CType(sender, ComboBox)
        ' Index 0 is the "Copy to..." item. Resetting the list to 0 at the end raises this handler
        ' again, and it stops here.
        If cbo.SelectedIndex < 1 Then Return
        Dim ctlVoices(,) As Control = {{chkV1Noise, chkV1Pulse, chkV1Saw, chkV1Tri, chkV1Ring, chkV1Sync, udV1Attack, udV1Decay, udV1Sustain, udV1Release, udV1PulseHi, udV1PulseLo, chkV1Output, cboV1Note, cboV1Octave},
                                       {chkV2Noise, chkV2Pulse, chkV2Saw, chkV2Tri, chkV2Ring, chkV2Sync, udV2Attack, udV2Decay, udV2Sustain, udV2Release, udV2PulseHi, udV2PulseLo, chkV2Output, cboV2Note, cboV2Octave},
                                       {chkV3Noise, chkV3Pulse, chkV3Saw, chkV3Tri, chkV3Ring, chkV3Sync, udV3Attack, udV3Decay, udV3Sustain, udV3Release, udV3PulseHi, udV3PulseLo, chkV3Output, cboV3Note, cboV3Octave}}
        Dim nFrom As Integer = Array.IndexOf(New ComboBox() {cboCopyV1, cboCopyV2, cboCopyV3}, cbo)
        ' Items 1 and 2 are the other voices in order, item 3 both.
        Dim nOthers() As Integer = {If(nFrom = 0, 1, 0), If(nFrom = 2, 1, 2)}
        For i As Integer = 0 To 1
            If cbo.SelectedIndex = i + 1 Or cbo.SelectedIndex = 3 Then
                For j As Integer = 0 To 14
                    ' Columns 0 to 5 are the waveform, ring and sync boxes, 6 to 11 the envelope
                    ' and pulse spin boxes, 12 the voice box (the gate), and 13 and 14 the note
                    ' and octave lists. Column 12 is copied only with cfgSIDCopyGate, and 13 and
                    ' 14 only with cfgSIDCopyNotes.
                    If (j = 12 And Not My.Settings.cfgSIDCopyGate) Or (j > 12 And Not My.Settings.cfgSIDCopyNotes) Then Continue For
                    Dim ctlFrom As Control = ctlVoices(nFrom, j)
                    Dim ctlTo As Control = ctlVoices(nOthers(i), j)
                    ' Each assignment raises the target control's own change handler, so the
                    ' target voice's registers and m_cSID follow the copy.
                    If TypeOf ctlFrom Is CheckBox Then CType(ctlTo, CheckBox).Checked = CType(ctlFrom, CheckBox).Checked
                    If TypeOf ctlFrom Is NumericUpDown Then CType(ctlTo, NumericUpDown).Value = CType(ctlFrom, NumericUpDown).Value
                    If TypeOf ctlFrom Is ComboBox Then CType(ctlTo, ComboBox).SelectedIndex = CType(ctlFrom, ComboBox).SelectedIndex
                Next
            End If
        Next
        cbo.SelectedIndex = 0
    End Sub

    ' Locked settings can't be changed: the voice, filter and note groups, the copy lists, the
    ' presets and Reset are off.
    Private Sub chkLock_CheckedChanged(sender As Object, e As EventArgs) Handles chkLock.CheckedChanged
        ' Locking only disables controls; the settings themselves stay as they are.
        m_bLocked = chkLock.Checked
        For Each ctl As Control In New Control() {GroupBox3, GroupBox4, GroupBox5, GroupBox12, cboCopyV1, cboCopyV2, cboCopyV3, cboPresets, btnReset}
            ctl.Enabled = Not m_bLocked
        Next
    End Sub

    ''' <summary>
    ''' Writes every register and starts the voices whose voice box is ticked again: the gate goes
    ''' off, then on, so each envelope starts from its attack.
    ''' </summary>
    Private Sub btnPlay_Click(sender As Object, e As EventArgs) Handles btnPlay.Click
        WriteAllRegisters()
        For nVoice As Integer = 1 To 3
            Dim byControl As Byte = GetControlValue(nVoice)
            m_Sid.Write(VoiceBase(nVoice) + Constants.SID.Waveform, byControl And &HFE)
            m_Sid.Write(VoiceBase(nVoice) + Constants.SID.Waveform, byControl)
        Next
    End Sub

    ''' <summary>
    ''' Clears every register and control; the volume comes back at 15.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ' All 25 registers, 0 to 24, are zeroed directly, without touching m_cSID.
        For nRegister As Integer = 0 To 24
            m_Sid.Write(nRegister, 0)
        Next
        ' Only the spin boxes and check boxes placed directly in these four groups are cleared.
        ' Their change handlers write the zeros through. The note and octave lists keep their
        ' choices.
        For Each grp As GroupBox In New GroupBox() {GroupBox3, GroupBox4, GroupBox7, GroupBox8}
            For Each ctl As Control In grp.Controls
                If TypeOf ctl Is NumericUpDown Then CType(ctl, NumericUpDown).Value = 0
                If TypeOf ctl Is CheckBox Then CType(ctl, CheckBox).Checked = False
            Next
        Next
        tbFilter.Value = 0
        udVolume.Value = 15
        cboPresets.SelectedIndex = -1
        ' Every register is then rewritten from the controls, so the note frequencies the lists
        ' still hold come back, along with volume 15.
        WriteAllRegisters()
    End Sub

    Private Sub btnKeyboard_Click(sender As Object, e As EventArgs) Handles btnKeyboard.Click
        ' The keyboard window is reused until it has been closed and disposed. Show(Me) makes this
        ' tool its owner.
        If m_dlgKbd Is Nothing OrElse m_dlgKbd.IsDisposed Then m_dlgKbd = New dlgKeyboard(Me)
        m_dlgKbd.Show(Me)
        m_dlgKbd.Activate()
        m_bKeyboardShown = True
    End Sub

    ' Line numbers belong to BASIC only.
    Private Sub optGenBASIC_CheckedChanged(sender As Object, e As EventArgs) Handles optGenBASIC.CheckedChanged, optGenAssy.CheckedChanged
        ' The BASIC options group is enabled only while BASIC output is chosen.
        GroupBoxOptions.Enabled = optGenBASIC.Checked
    End Sub

#End Region

#Region "Settings files"

    ''' <summary>
    ''' Writes the settings to the tool's file; the first save asks for its name. The file joins the
    ''' project, where opening it brings it back into this tool.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        ' An empty name means this tool has not saved or loaded a file yet. Cancelling the save
        ' dialog saves nothing.
        If m_szDataFileName = "" Then
            Dim dlg As New SaveFileDialog
            dlg.InitialDirectory = frmMain.m_project.Location
            dlg.Filter = "SID Settings (*.stf)|*.stf"
            If dlg.ShowDialog() <> DialogResult.OK Then Return
            m_szDataFileName = dlg.FileName
        End If
        SaveSIDFile(m_szDataFileName)
        ' The file is added to the project tree only when a project is loaded.
        If frmMain.m_project.ProjectLoaded Then
            frmMain.m_project.AddFile(m_szDataFileName, frmMain.m_project.Location, Constants.sourceFileType.SIDSettings)
            frmMain.m_project.ShowInProjectTree()
        End If
    End Sub

    Private Sub LoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadToolStripMenuItem.Click
        Dim dlg As New OpenFileDialog
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.Filter = "SID Settings (*.stf)|*.stf"
        If dlg.ShowDialog() <> DialogResult.OK Then Return
        LoadSIDFile(dlg.FileName)
    End Sub

    ''' <summary>
    ''' The three voices and the filter, as m_cSID holds them, as XML.
    ''' </summary>
    Public Sub SaveSIDFile(ByVal szFileName As String)
        ' The writer replaces any existing file. m_cSID is serialised because every Refresh method
        ' keeps it in step with the controls.
        Using oWriter As New IO.StreamWriter(szFileName)
            Dim oXml As New Xml.Serialization.XmlSerializer(GetType(SIDSettings))
            oXml.Serialize(oWriter, m_cSID)
        End Using
        m_szDataFileName = szFileName
        m_bSettingsChanged = False
    End Sub

    ''' <summary>
    ''' Reads a file SaveSIDFile wrote into the controls, then writes every register from them.
    ''' </summary>
    Public Sub LoadSIDFile(ByVal szFileName As String)
        Dim oSID As SIDSettings
        ' Any read or XML error shows a message and leaves the controls and registers as they
        ' were.
        Try
            Using oReader As New IO.StreamReader(szFileName)
                oSID = CType(New Xml.Serialization.XmlSerializer(GetType(SIDSettings)).Deserialize(oReader), SIDSettings)
            End Using
        Catch ex As Exception
            MessageBox.Show("The SID settings file " & szFileName & " cannot be read.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        ' Each control writes m_cSID as it changes, so the values are read from the file's copy.
        Dim udVoices(,) As NumericUpDown = {{udV1Attack, udV1Decay, udV1Sustain, udV1Release, udV1PulseHi, udV1PulseLo},
                                            {udV2Attack, udV2Decay, udV2Sustain, udV2Release, udV2PulseHi, udV2PulseLo},
                                            {udV3Attack, udV3Decay, udV3Sustain, udV3Release, udV3PulseHi, udV3PulseLo}}
        Dim chkVoices(,) As CheckBox = {{chkV1Noise, chkV1Pulse, chkV1Saw, chkV1Tri, chkV1Ring, chkV1Sync, chkV1Output},
                                        {chkV2Noise, chkV2Pulse, chkV2Saw, chkV2Tri, chkV2Ring, chkV2Sync, chkV2Output},
                                        {chkV3Noise, chkV3Pulse, chkV3Saw, chkV3Tri, chkV3Ring, chkV3Sync, chkV3Output}}
        Dim cboNotes(,) As ComboBox = {{cboV1Note, cboV1Octave}, {cboV2Note, cboV2Octave}, {cboV3Note, cboV3Octave}}
        Dim nBits() As Integer = {Constants.SID.wNoise, Constants.SID.wPulse, Constants.SID.wSaw, Constants.SID.wTri, Constants.SID.wRing, Constants.SID.wSync, Constants.SID.wGate}
        For nVoice As Integer = 0 To 2
            With oSID.Voices(nVoice + 1)
                ' The envelope bytes are unpacked into nibbles: byAD 41 gives attack 2 and decay
                ' 9.
                Dim nValues() As Integer = {.byAD >> 4, .byAD And 15, .bySR >> 4, .bySR And 15, .byPulseHi, .byPulseLo}
                For i As Integer = 0 To 5
                    udVoices(nVoice, i).Value = nValues(i)
                Next
                For i As Integer = 0 To 6
                    chkVoices(nVoice, i).Checked = (.byControl And nBits(i)) <> 0
                Next
                ' A note name that is not in the list gives index -1, clearing the selection.
                ' RefreshNote then skips that voice.
                cboNotes(nVoice, 0).SelectedIndex = cboNotes(nVoice, 0).Items.IndexOf(.szNote)
                ' The stored octave number is used directly as the list index.
                cboNotes(nVoice, 1).SelectedIndex = .byOctave
            End With
        Next

        ' Resonance and routing: external 8, voices 1 to 3 1, 2 and 4; mode: voice 3 off 128, high,
        ' band and low pass 64, 32 and 16.
        tbFilter.Value = oSID.byFilterHi * 8 + oSID.byFilterLo
        ' Resonance is the high nibble of its register; volume is the low nibble of the mode
        ' register.
        udResonance.Value = oSID.byResonance >> 4
        udVolume.Value = oSID.byModeVolume And 15
        Dim chkFilter() As CheckBox = {chkFiltExt, chkFilterV1, chkFilterV2, chkFilterV3, chkCutOffV3, chkFiltHighPass, chkFiltBandPass, chkFiltLowPass}
        Dim nFilterBits() As Integer = {8, 1, 2, 4, 128, 64, 32, 16}
        For i As Integer = 0 To 7
            ' The first four bits come from the resonance byte and the other four from the mode
            ' and volume byte.
            chkFilter(i).Checked = (If(i < 4, oSID.byResonance, oSID.byModeVolume) And nFilterBits(i)) <> 0
        Next

        ' Writing every register also brings m_cSID back in line with the controls. The unsaved
        ' flag is cleared only after that, since each write sets it.
        WriteAllRegisters()
        m_szDataFileName = szFileName
        m_bSettingsChanged = False
    End Sub

#End Region

#Region "Generate"

    ''' <summary>
    ''' The current settings as a BASIC listing of POKEs or as assembly source, opened in a new
    ''' editor window. The voices, filter, mode and volume and note frequencies are included as
    ''' ticked; each voice's control register comes last, so its gate starts the note.
    ''' </summary>
    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        Dim bBASIC As Boolean = optGenBASIC.Checked
        Dim bKick As Boolean = frmMain.m_project.UsingKick
        Dim szVar As String = Trim(txtVarName.Text)
        ' A variable is used only when that option is chosen and a name has been typed.
        Dim bVar As Boolean = optUseVar.Checked And szVar <> ""
        ' Val gives 0 for text that is not a number. The increment is forced to at least 1, so
        ' line numbers always rise.
        Dim nLine As Integer = Val(txtStart.Text)
        Dim nInc As Integer = Math.Max(1, CInt(Val(txtIncrement.Text)))
        Dim lLines As New List(Of String)

        ' The writes, as register and value pairs, grouped by part.
        Dim lParts As New List(Of KeyValuePair(Of String, List(Of Integer())))
        Dim aVoices() As CheckBox = {chkGenV1, chkGenV2, chkGenV3}
        For nVoice As Integer = 1 To 3
            If aVoices(nVoice - 1).Checked Then
                Dim oVoice As SIDVoiceSettings = m_cSID.Voices(nVoice)
                Dim nBase As Integer = VoiceBase(nVoice)
                Dim lWrites As New List(Of Integer())
                If chkNotes.Checked Then
                    ' The frequency is included only when notes are ticked: the low byte goes to
                    ' the voice's base register, the high byte to FreqHi.
                    lWrites.Add({nBase, oVoice.byFreqLo})
                    lWrites.Add({nBase + Constants.SID.FreqHi, oVoice.byFreqHi})
                End If
                lWrites.Add({nBase + Constants.SID.PulseWidth7to0, oVoice.byPulseLo})
                lWrites.Add({nBase + Constants.SID.PulseWidth11to8, oVoice.byPulseHi})
                lWrites.Add({nBase + Constants.SID.AttackDecay, oVoice.byAD})
                lWrites.Add({nBase + Constants.SID.SustainRelease, oVoice.bySR})
                lWrites.Add({nBase + Constants.SID.Waveform, oVoice.byControl})
                lParts.Add(New KeyValuePair(Of String, List(Of Integer()))("Voice " & nVoice, lWrites))
            End If
        Next
        If chkFilter.Checked Then
            lParts.Add(New KeyValuePair(Of String, List(Of Integer()))("Filter", New List(Of Integer()) From {
                       New Integer() {Constants.SID.CutoffLo, m_cSID.byFilterLo}, New Integer() {Constants.SID.CutoffHi, m_cSID.byFilterHi}, New Integer() {Constants.SID.FilterRes, m_cSID.byResonance}}))
        End If
        If chkVolume.Checked Then
            lParts.Add(New KeyValuePair(Of String, List(Of Integer()))("Mode and volume", New List(Of Integer()) From {New Integer() {Constants.SID.FilterModeVolume, m_cSID.byModeVolume}}))
        End If

        If bBASIC Then
            Dim AddLine = Sub(szText As String)
                              lLines.Add(nLine & " " & szText)
                              nLine += nInc
                          End Sub
            ' With a variable, register 4 becomes "name+4"; without one, it becomes 54276.
            Dim Address = Function(nRegister As Integer) If(bVar, szVar & "+" & nRegister, (SID_BASE + nRegister).ToString)

            If chkComment.Checked Then AddLine("REM SID SETTINGS")
            If bVar Then AddLine(szVar & "=" & SID_BASE)
            If chkClearSID.Checked Then
                ' Either loop zeroes the 25 registers from 54272 to 54296.
                AddLine(If(bVar, "FOR I=0 TO 24:POKE " & szVar & "+I,0:NEXT", "FOR I=" & SID_BASE & " TO " & (SID_BASE + 24) & ":POKE I,0:NEXT"))
            End If
            For Each oPart As KeyValuePair(Of String, List(Of Integer())) In lParts
                If chkComment.Checked Then AddLine("REM " & oPart.Key.ToUpper())
                ' Each part becomes one numbered line of POKEs joined by colons, in the order the
                ' writes were collected.
                AddLine(String.Join(":", oPart.Value.Select(Function(w) "POKE " & Address(w(0)) & "," & w(1))))
            Next
        Else
            ' When the project's UsingKick is set, comments start with "//" and the variable is
            ' declared with ".label"; otherwise comments start with ";".
            Dim szComment As String = If(bKick, "// ", "; ")
            Dim szBase As String = If(bVar, szVar, "$D400")
            If chkComment.Checked Then lLines.Add(szComment & "SID settings")
            If bVar Then lLines.Add(If(bKick, ".label ", "") & szVar & " = $D400")
            If chkClearSID.Checked Then
                ' X runs from $18 (24) down to 0. BPL stops when DEX takes X to $FF, so 25
                ' registers are cleared.
                lLines.Add("        LDX #$18")
                lLines.Add("        LDA #$00")
                lLines.Add("sidclr  STA " & szBase & ",X")
                lLines.Add("        DEX")
                lLines.Add("        BPL sidclr")
            End If
            For Each oPart As KeyValuePair(Of String, List(Of Integer())) In lParts
                If chkComment.Checked Then lLines.Add(szComment & oPart.Key)
                For Each w As Integer() In oPart.Value
                    lLines.Add("        LDA #$" & w(1).ToString("X2"))
                    ' Without a variable the address is written as four hex digits: register 4
                    ' becomes $D404.
                    lLines.Add("        STA " & If(bVar, szVar & "+" & w(0), "$" & (SID_BASE + w(0)).ToString("X4")))
                Next
            Next
            ' The RTS lets the generated code be called as a subroutine.
            lLines.Add("        RTS")
        End If

        ' Lines are joined with CR LF, and a final CR LF ends the last line.
        txtCodeBuffer.Text = String.Join(vbCrLf, lLines) & vbCrLf
        If bBASIC Then
            FileEventHandler.NewBASICSource("SIDSound.bas", txtCodeBuffer.Text, True)
        Else
            FileEventHandler.NewAssemblySource("SIDSound.asm", txtCodeBuffer.Text, True)
        End If
    End Sub

#End Region

End Class
