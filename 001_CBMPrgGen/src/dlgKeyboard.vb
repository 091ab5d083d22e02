''' <summary>
''' An on-screen keyboard of one octave for the SID tool: holding a key down plays its note on
''' voice 1 with the tool's other settings, letting it go releases the note.
''' </summary>
Public Class dlgKeyboard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The owning SID tool. Every key press and release goes through its note table and its
    ''' PlayNote.
    ''' </summary>
    Private m_oSIDTool As dlgSIDToolBase
    Private udOctave As New NumericUpDown
    Private Shared ReadOnly m_szNotes() As String = {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"}

    Public Sub New(ByVal oSIDTool As dlgSIDToolBase)
        m_oSIDTool = oSIDTool
        Text = "Keyboard"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        ClientSize = New Size(300, 150)

        Controls.Add(New Label With {.Text = "Octave", .Location = New Point(12, 124), .AutoSize = True})
        udOctave.SetBounds(60, 121, 50, 20)
        ' Octaves run from 0 to 7, starting at 4; the minimum is the control's default of 0.
        udOctave.Maximum = 7
        udOctave.Value = 4
        Controls.Add(udOctave)

        ' Seven white keys; the five black keys sit between them, above.
        Dim nWhite As Integer = 0
        ' nWhite counts the white keys placed so far. Each black key is centred on the edge of the
        ' white key before it: for C#, nWhite is 1, so x = 12 + 40 - 13 = 39, and its 26 pixels
        ' straddle the C/D edge at 52. BringToFront keeps black keys drawn over the white ones,
        ' and SendToBack keeps the white keys underneath.
        For nNote As Integer = 0 To 11
            Dim btnKey As New Button
            btnKey.Tag = nNote
            btnKey.FlatStyle = FlatStyle.Flat
            If m_szNotes(nNote).EndsWith("#") Then
                btnKey.SetBounds(12 + nWhite * 40 - 13, 10, 26, 60)
                btnKey.BackColor = Color.Black
                btnKey.ForeColor = Color.White
                Controls.Add(btnKey)
                btnKey.BringToFront()
            Else
                btnKey.SetBounds(12 + nWhite * 40, 10, 40, 100)
                btnKey.BackColor = Color.White
                btnKey.Text = m_szNotes(nNote)
                btnKey.TextAlign = ContentAlignment.BottomCenter
                Controls.Add(btnKey)
                btnKey.SendToBack()
                nWhite += 1
            End If
            AddHandler btnKey.MouseDown, AddressOf Key_MouseDown
            AddHandler btnKey.MouseUp, AddressOf Key_MouseUp
        Next
    End Sub

    Private Sub Key_MouseDown(sender As Object, e As MouseEventArgs)
        ' The key's Tag holds its note index, 0 to 11, which picks its name. The tool turns that
        ' name and the chosen octave into the frequency value written to voice 1.
        Dim nFreq As Integer = m_oSIDTool.GetNoteDataForKeyboard(CInt(udOctave.Value), m_szNotes(CInt(CType(sender, Button).Tag)))
        m_oSIDTool.PlayNote(1, nFreq, True)
    End Sub

    Private Sub Key_MouseUp(sender As Object, e As MouseEventArgs)
        ' Releasing a key clears only the gate, so voice 1 enters its release phase. The 0
        ' frequency is ignored because PlayNote writes the frequency only when the gate is on.
        m_oSIDTool.PlayNote(1, 0, False)
    End Sub

    Private Sub dlgKeyboard_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        ' This runs whenever the window loses focus, not only when it closes, so the flag goes
        ' False while the keyboard may still be on screen.
        m_oSIDTool.m_bKeyboardShown = False
    End Sub

End Class
