''' <summary>
''' Sound chip settings page whose designer part sets only its title and scaling mode. GroupBox1,
''' made here, holds the chip model and what the SID tool copies with a voice.
''' </summary>
Public Class frmCfgSID

    ''' <summary>
    ''' Created in code rather than through the designer; the constructor sets text, layout and
    ''' nesting for this box and the four controls below it.
    ''' </summary>
    Friend WithEvents GroupBox1 As New GroupBox
    Friend WithEvents opt6581 As New RadioButton
    Friend WithEvents opt8580 As New RadioButton
    Friend WithEvents chkCopyGate As New CheckBox
    Friend WithEvents chkCopyNotes As New CheckBox

    Public Sub New()
        InitializeComponent()
        GroupBox1.Text = "SID Options"
        ' Size comes from the shared DlgConfig constants, not fixed numbers.
        GroupBox1.Size = New Size(DlgConfig.GBSIZEX, DlgConfig.GBSIZEY)
        opt6581.Text = "6581"
        opt6581.AutoSize = True
        opt6581.Location = New Point(16, 24)
        opt8580.Text = "8580"
        opt8580.AutoSize = True
        opt8580.Location = New Point(16, 52)
        chkCopyGate.Text = "Copy the gate with a voice"
        chkCopyGate.AutoSize = True
        chkCopyGate.Location = New Point(16, 88)
        chkCopyNotes.Text = "Copy the notes with a voice"
        chkCopyNotes.AutoSize = True
        chkCopyNotes.Location = New Point(16, 116)
        ' Because both radio buttons share GroupBox1 as their container, WinForms treats them as
        ' one mutually exclusive pair.
        GroupBox1.Controls.AddRange(New Control() {opt6581, opt8580, chkCopyGate, chkCopyNotes})
        Controls.Add(GroupBox1)
    End Sub

    Public Sub LoadSettings()
        ' The model is stored as an integer: only 1 selects 8580, and any other value, such as 0
        ' or 2, falls back to 6581.
        opt8580.Checked = My.Settings.cfgSIDModel = 1
        ' Set explicitly, because clearing 8580 does not check 6581 by itself.
        opt6581.Checked = Not opt8580.Checked
        chkCopyGate.Checked = My.Settings.cfgSIDCopyGate
        chkCopyNotes.Checked = My.Settings.cfgSIDCopyNotes
    End Sub

    Public Function SaveSettings() As Boolean
        ' Writes the same 1-or-0 encoding that LoadSettings reads back.
        My.Settings.cfgSIDModel = If(opt8580.Checked, 1, 0)
        My.Settings.cfgSIDCopyGate = chkCopyGate.Checked
        My.Settings.cfgSIDCopyNotes = chkCopyNotes.Checked
        Return True
    End Function

End Class
