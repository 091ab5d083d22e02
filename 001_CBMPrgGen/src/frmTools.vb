''' <summary>
''' Screen code builder: shows the 256 characters of the target's character set; a click on one
''' adds its screen code to the list of codes, which can be copied. Opened by the screen editor
''' (m_oScreenDesigner set) it is the text mode keyboard: each code is also typed onto the screen.
''' </summary>
Public Class frmTools
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by the screen editor before the window is shown; when set, Load, FormClosing and
    ''' MouseDown work in keyboard mode.
    ''' </summary>
    Public m_oScreenDesigner As frmScreenDesigner

    ''' <summary>
    ''' Created in Load; until then pbChars_Paint draws nothing.
    ''' </summary>
    Private m_oCharSet As CCharSet
    ' The 256 characters of each set, 8 x 8 pixels each, built on first showing.
    Private m_abmpSets(1) As Bitmap

    Private WithEvents pbChars As New PictureBox
    Private WithEvents optSet1 As New RadioButton
    Private WithEvents optSet2 As New RadioButton
    Private txtCodes As New TextBox
    Private WithEvents btnCopy As New Button
    Private WithEvents btnClear As New Button

    ''' <summary>
    ''' Each cell holds an 8 x 8 character drawn at 16 x 16 inside a 1-pixel border, so the 16 x 16
    ''' grid is 288 pixels square.
    ''' </summary>
    Private Const CELL_SIZE As Integer = 18

    Public Sub New()
        Text = "Screen Code Builder"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(16 * CELL_SIZE + 20, 16 * CELL_SIZE + 150)

        optSet1.Text = "Character set 1"
        optSet1.SetBounds(10, 6, 130, 20)
        Controls.Add(optSet1)
        optSet2.Text = "Character set 2"
        optSet2.SetBounds(150, 6, 130, 20)
        Controls.Add(optSet2)

        pbChars.SetBounds(10, 30, 16 * CELL_SIZE, 16 * CELL_SIZE)
        pbChars.BackColor = Color.Black
        Controls.Add(pbChars)

        txtCodes.Multiline = True
        txtCodes.ScrollBars = ScrollBars.Vertical
        txtCodes.SetBounds(10, 16 * CELL_SIZE + 36, 16 * CELL_SIZE, 76)
        Controls.Add(txtCodes)

        btnCopy.Text = "Copy"
        btnCopy.SetBounds(10, 16 * CELL_SIZE + 118, 75, 23)
        Controls.Add(btnCopy)
        btnClear.Text = "Clear"
        btnClear.SetBounds(91, 16 * CELL_SIZE + 118, 75, 23)
        Controls.Add(btnClear)
    End Sub

    Private Sub frmTools_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_oCharSet = New CCharSet
        If m_oScreenDesigner IsNot Nothing Then
            Text = "Screen Keyboard"
            ' A negative X marks a keyboard position never saved, so the form keeps the location
            ' it was given.
            If My.Settings.cfgDlgSDVKBDLocation.X >= 0 Then
                Location = My.Settings.cfgDlgSDVKBDLocation
            End If
        Else
            Location = My.Settings.cfgSCBPos
        End If
        ' Checking a button raises CheckedChanged, which repaints the grid with that set.
        If My.Settings.cfgScreenCodeSource = 1 Then
            optSet2.Checked = True
        Else
            optSet1.Checked = True
        End If
        ' "##NODATA##" marks a buffer never filled.
        If My.Settings.cfgScreenCodeCopyBuffer IsNot Nothing AndAlso My.Settings.cfgScreenCodeCopyBuffer <> "##NODATA##" Then
            txtCodes.Text = My.Settings.cfgScreenCodeCopyBuffer
        End If
    End Sub

    ''' <summary>
    ''' Opened from the screen editor the window only hides when the user closes it, so the editor
    ''' can show it again.
    ''' </summary>
    Private Sub frmTools_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The two modes keep their positions in separate settings, the same ones Load reads back.
        If m_oScreenDesigner IsNot Nothing Then
            My.Settings.cfgDlgSDVKBDLocation = Location
        Else
            My.Settings.cfgSCBPos = Location
        End If
        My.Settings.cfgScreenCodeSource = If(optSet2.Checked, 1, 0)
        My.Settings.cfgScreenCodeCopyBuffer = txtCodes.Text
        ' Only a close by the user becomes a hide; a close for any other reason lets the window
        ' close.
        If m_oScreenDesigner IsNot Nothing And e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    ''' <summary>
    ''' The character images go with the window (closed, or disposed by the screen editor while hidden).
    ''' </summary>
    Private Sub frmTools_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' A set never painted has no bitmap, so its entry can be Nothing.
        For Each bmpSet As Bitmap In m_abmpSets
            If bmpSet IsNot Nothing Then bmpSet.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Both buttons share this handler; the repaint takes the set from optSet2.
    ''' </summary>
    Private Sub optSet1_CheckedChanged(sender As Object, e As EventArgs) Handles optSet1.CheckedChanged, optSet2.CheckedChanged
        pbChars.Refresh()
    End Sub

    Private Sub pbChars_Paint(sender As Object, e As PaintEventArgs) Handles pbChars.Paint
        If m_oCharSet Is Nothing Then Exit Sub
        ' Index 0 is set 1 and index 1 is set 2; each bitmap is built on the first paint of its
        ' set and reused after that.
        Dim nSet As Integer = If(optSet2.Checked, 1, 0)
        If m_abmpSets(nSet) Is Nothing Then
            m_abmpSets(nSet) = New Bitmap(16 * 8, 16 * 8)
            ' Code n sits at column n Mod 16, row n \ 16 of the 128 x 128 bitmap: code 65 covers
            ' pixels 8 to 15 across and 32 to 39 down.
            For nCode As Integer = 0 To 255
                Dim byData() As Byte = m_oCharSet.GetCharData(nCode, False, optSet2.Checked)
                For nRow As Integer = 0 To 7
                    For nBit As Integer = 0 To 7
                        ' Bit 7 of each row byte is the leftmost pixel; clear bits stay
                        ' transparent so the black picture box shows through.
                        If (byData(nRow) And (128 >> nBit)) <> 0 Then
                            m_abmpSets(nSet).SetPixel((nCode Mod 16) * 8 + nBit, (nCode \ 16) * 8 + nRow, Color.White)
                        End If
                    Next
                Next
            Next
        End If
        ' Nearest-neighbour scaling with a half-pixel offset doubles each pixel sharply, without
        ' blurred or shifted edges.
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
        For nCode As Integer = 0 To 255
            e.Graphics.DrawImage(m_abmpSets(nSet), New Rectangle((nCode Mod 16) * CELL_SIZE + 1, (nCode \ 16) * CELL_SIZE + 1, 16, 16),
                                 New Rectangle((nCode Mod 16) * 8, (nCode \ 16) * 8, 8, 8), GraphicsUnit.Pixel)
        Next
    End Sub

    Private Sub pbChars_MouseDown(sender As Object, e As MouseEventArgs) Handles pbChars.MouseDown
        ' Cell row and column from the mouse position, each kept at most 15: a click at (40, 80)
        ' is column 2, row 4, code 66.
        Dim nCode As Integer = Math.Min(15, e.Y \ CELL_SIZE) * 16 + Math.Min(15, e.X \ CELL_SIZE)
        ' Codes are kept as a comma-separated list, with no comma before the first.
        If txtCodes.Text <> "" Then txtCodes.AppendText(",")
        txtCodes.AppendText(nCode.ToString)
        If m_oScreenDesigner IsNot Nothing Then
            ' In keyboard mode the code is also typed into the screen editor.
            m_oScreenDesigner.AddTextCharacter(nCode)
        End If
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' Clipboard.SetText rejects an empty string, hence the check.
        If txtCodes.Text <> "" Then Clipboard.SetText(txtCodes.Text)
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Only the box is cleared; the saved buffer follows when the window closes.
        txtCodes.Clear()
    End Sub

End Class
