' Declares the fields of a Windows Forms dialog: designer-created controls arranged per voice
' (waveform check boxes and copy combo boxes for three voices, filter options, a menu, a timer and
' a MIDI monitor group), winmm.dll MIDI-input declarations, and the state the dialog keeps between
' events. MIDI input is opened by midiInOpen with a delegate callback. The handle it returns is
' stored in hMidiIn and passed to the start, stop, reset and close calls. Per-voice gate values,
' filter values and MIDI channel numbers live in fields shared by the rest of the partial class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgSIDToolBase
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkFilterV1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFiltExt As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnPresetSave As System.Windows.Forms.Button
    Friend WithEvents chkV1Tri As System.Windows.Forms.CheckBox
    Friend WithEvents chkV1Saw As System.Windows.Forms.CheckBox
    Friend WithEvents chkV1Pulse As System.Windows.Forms.CheckBox
    Friend WithEvents chkV1Noise As System.Windows.Forms.CheckBox
    Friend WithEvents chkV3Tri As System.Windows.Forms.CheckBox
    Friend WithEvents chkV3Saw As System.Windows.Forms.CheckBox
    Friend WithEvents chkV3Pulse As System.Windows.Forms.CheckBox
    Friend WithEvents chkV3Noise As System.Windows.Forms.CheckBox
    Friend WithEvents chkV2Tri As System.Windows.Forms.CheckBox
    Friend WithEvents chkV2Saw As System.Windows.Forms.CheckBox
    Friend WithEvents chkV2Pulse As System.Windows.Forms.CheckBox
    Friend WithEvents chkV2Noise As System.Windows.Forms.CheckBox
    Friend WithEvents cboCopyV3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboCopyV2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboCopyV1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnKeyboard As System.Windows.Forms.Button
    Friend WithEvents btnSetup As System.Windows.Forms.Button
    Friend WithEvents mnuSID As System.Windows.Forms.MenuStrip
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MIDIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblMIDIDbg As System.Windows.Forms.Label
    Friend WithEvents MIDIToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetectDeviceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpMIDIMonitor As System.Windows.Forms.GroupBox
    Friend WithEvents lblV3Map As System.Windows.Forms.Label
    Friend WithEvents lblV2Map As System.Windows.Forms.Label
    Friend WithEvents lblV1Map As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label

    ''' <summary>
    ''' Has the delegate type that midiInOpen takes. A delegate handed to unmanaged code must stay
    ''' referenced from managed code, such as this field, for as long as the device may call it, or
    ''' the garbage collector can free it.
    ''' </summary>
    Public ptrCallback As MidiInCallback

    ' Constants for MIDI I/O
    Public Const CALLBACK_FUNCTION As Int32 = &H30000
    Public Const MIDI_IO_STATUS As Int32 = &H20

    ' DLL declarations
    Declare Function midiInGetNumDevs Lib "winmm.dll" () As Integer
    ''' <summary>
    ''' Binds the ANSI entry point, so the MIDIINCAPS structure passed ByRef must match the ANSI
    ''' layout, and uSize must give its size in bytes.
    ''' </summary>
    Declare Function midiInGetDevCaps Lib "winmm.dll" Alias "midiInGetDevCapsA" (ByVal uDeviceID As Integer, ByRef lpCaps As MIDIINCAPS, ByVal uSize As Integer) As Integer
    ''' <summary>
    ''' hMidiIn receives the opened handle by reference, and the delegate is marshaled as a function
    ''' pointer. Like the other winmm calls here, it returns 0 on success and a nonzero error code
    ''' otherwise.
    ''' </summary>
    Declare Function midiInOpen Lib "winmm.dll" (ByRef hMidiIn As Integer, ByVal uDeviceID As Integer, ByVal dwCallback As MidiInCallback, ByVal dwInstance As Integer, ByVal dwFlags As Integer) As Integer
    Declare Function midiInStart Lib "winmm.dll" (ByVal hMidiIn As Integer) As Integer
    Declare Function midiInStop Lib "winmm.dll" (ByVal hMidiIn As Integer) As Integer
    ''' <summary>
    ''' midiInClose fails while input buffers are still queued, so midiInReset, which returns them,
    ''' has to run before close.
    ''' </summary>
    Declare Function midiInReset Lib "winmm.dll" (ByVal hMidiIn As Integer) As Integer
    Declare Function midiInClose Lib "winmm.dll" (ByVal hMidiIn As Integer) As Integer

    ''' <summary>
    ''' Filled by midiInOpen and passed to each later midiIn call for the same device.
    ''' </summary>
    Private hMidiIn As Integer
    ''' <summary>
    ''' Together these hold one short MIDI message: a status byte followed by up to two data bytes,
    ''' each data byte in the range 0 to 127.
    ''' </summary>
    Private StatusByte As Byte
    Private DataByte1 As Byte
    Private DataByte2 As Byte
    Private MonitorActive As Boolean
    Private HideMidiSysMessages As Boolean

    ''' <summary>
    ''' Voice numbers 1 to 3, matching the V1, V2 and V3 naming of the controls and fields.
    ''' </summary>
    Public Const SIDV1 As Integer = 1
    Public Const SIDV2 As Integer = 2
    Public Const SIDV3 As Integer = 3

    Public m_cSID As SIDSettings
    Private m_bSIDCreated As Boolean
    Private m_dlgKbd As dlgKeyboard
    Private m_bLocked As Boolean

    ' envelope...
    Public m_nV1GateOldValue As Integer
    Public m_nV2GateOldValue As Integer
    Public m_nV3GateOldValue As Integer

    ' filter
    Public m_nFilterResOldValue As Integer
    Public m_nFilterModeVolumeOldValue As Integer

    Public m_bKeyboardShown As Boolean ' this should always be set to false when the keyboard window form deactivates itself
    Private m_bSettingsChanged As Boolean
    Public m_Sid As pkaj.SidEmu
    Private m_Player As pkaj.SidWave
    Private m_nMidiNotes As Object
    Private m_nSIDV1MIDIChannel As Integer
    Private m_nSIDV2MIDIChannel As Integer
    Private m_nSIDV3MIDIChannel As Integer
    Private m_szDataFileName As String
End Class
