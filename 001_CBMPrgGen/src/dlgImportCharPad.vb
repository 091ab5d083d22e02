''' <summary>
''' Options for importing a character map (and its colours) from a binary file into the current
''' screen. The values are kept in cfgImportCharPadSettings for the next import.
''' </summary>
Public Class dlgImportCharPad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller sets these three inputs before showing the form. Load uses them to work out the
    ''' default width, lengths and empty colour.
    ''' </summary>
    Public m_nScreenDesignerWidth As Integer = 40
    Public m_b80ColumnMode As Boolean
    Public m_nDefaultImportColour As Integer

    ''' <summary>
    ''' The fields from here down are results, valid after OK. Load also uses them to hold the
    ''' starting values.
    ''' </summary>
    Public m_szImportFileName As String = ""
    Public m_nSkipBytes As Integer
    Public m_nCharDataLength As Integer
    Public m_nSkipBytesBetween As Integer
    Public m_nColourDataLength As Integer
    Public m_nEmptyCharVal As Integer = 32
    Public m_nEmptyColourVal As Integer
    Public m_nScreenWidth As Integer
    Public m_nScreenHeight As Integer = 25
    Public m_bCompressed As Boolean
    Public bFileHasColourData As Boolean

    Private txtFile As New TextBox
    Private WithEvents btnFile As New Button
    Private udSkipBytes As New NumericUpDown
    Private udCharDataLength As New NumericUpDown
    Private udSkipBytesBetween As New NumericUpDown
    Private udColourDataLength As New NumericUpDown
    Private udEmptyChar As New NumericUpDown
    Private udEmptyColour As New NumericUpDown
    Private udWidth As New NumericUpDown
    Private udHeight As New NumericUpDown
    Private chkCompressed As New CheckBox
    Private chkColourData As New CheckBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Import Screen From File"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(420, 270)

        Controls.Add(New Label With {.Text = "File", .Location = New Point(12, 15), .AutoSize = True})
        txtFile.SetBounds(100, 12, 270, 20)
        Controls.Add(txtFile)
        btnFile.Text = "..."
        btnFile.SetBounds(375, 11, 30, 22)
        Controls.Add(btnFile)

        ' Two columns of labelled values.
        Dim aLabels() As String = {"Header bytes", "Char data bytes", "Bytes between", "Colour data bytes", "Map width", "Map height", "Empty char", "Empty colour"}
        ' This order must match aLabels index for index.
        Dim aBoxes() As NumericUpDown = {udSkipBytes, udCharDataLength, udSkipBytesBetween, udColourDataLength, udWidth, udHeight, udEmptyChar, udEmptyColour}
        For nIndex As Integer = 0 To 7
            ' The first four rows fill the left column and the rest the right. For udHeight, index
            ' 5, the column is 5 \ 4 = 1, giving x = 212, and the row is 5 Mod 4 = 1, giving y =
            ' 73. Its box sits at x = 322.
            Dim nX As Integer = 12 + (nIndex \ 4) * 200
            Dim nY As Integer = 45 + (nIndex Mod 4) * 28
            Controls.Add(New Label With {.Text = aLabels(nIndex), .Location = New Point(nX, nY + 3), .AutoSize = True})
            aBoxes(nIndex).SetBounds(nX + 110, nY, 75, 20)
            aBoxes(nIndex).Maximum = 65535
            Controls.Add(aBoxes(nIndex))
        Next
        ' These caps override the 65535 set in the loop, because the empty char and empty colour
        ' are single byte values.
        udEmptyChar.Maximum = 255
        udEmptyColour.Maximum = 255

        chkCompressed.Text = "Data is run-length packed (count, value)"
        chkCompressed.SetBounds(12, 165, 380, 20)
        Controls.Add(chkCompressed)
        chkColourData.Text = "File has colour data"
        chkColourData.SetBounds(12, 189, 380, 20)
        Controls.Add(chkColourData)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(249, 235, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(330, 235, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>
    ''' The stored settings are: header bytes, char data bytes, bytes between, colour data bytes,
    ''' empty char, map width, map height, packed, has colour data.
    ''' </summary>
    Private Sub dlgImportCharPad_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The defaults come from the designer. With 80-column mode off and a width of 40, the
        ' character length is 40 * 25 = 1000, and the colour length is also 1000.
        m_nScreenWidth = If(m_b80ColumnMode, 80, m_nScreenDesignerWidth)
        m_nCharDataLength = m_nScreenWidth * m_nScreenHeight
        m_nColourDataLength = m_nCharDataLength
        ' The empty colour is not in the saved list, so it always starts as the caller's default
        ' import colour.
        m_nEmptyColourVal = m_nDefaultImportColour

        ' The saved values replace the defaults only when there are exactly nine fields. An empty
        ' setting leaves the defaults in place. A field that CInt or CBool cannot convert raises
        ' an exception from Load.
        Dim szSettings() As String = My.Settings.cfgImportCharPadSettings.Split(","c)
        If szSettings.Length = 9 Then
            m_nSkipBytes = CInt(szSettings(0))
            m_nCharDataLength = CInt(szSettings(1))
            m_nSkipBytesBetween = CInt(szSettings(2))
            m_nColourDataLength = CInt(szSettings(3))
            m_nEmptyCharVal = CInt(szSettings(4))
            m_nScreenWidth = CInt(szSettings(5))
            m_nScreenHeight = CInt(szSettings(6))
            ' CBool reads the "True" and "False" that Boolean.ToString writes in OK.
            m_bCompressed = CBool(szSettings(7))
            bFileHasColourData = CBool(szSettings(8))
        End If

        ' Load runs after New, so the Maximums set there already apply when these values are
        ' assigned.
        udSkipBytes.Value = m_nSkipBytes
        udCharDataLength.Value = m_nCharDataLength
        udSkipBytesBetween.Value = m_nSkipBytesBetween
        udColourDataLength.Value = m_nColourDataLength
        udEmptyChar.Value = m_nEmptyCharVal
        udEmptyColour.Value = m_nEmptyColourVal
        udWidth.Value = m_nScreenWidth
        udHeight.Value = m_nScreenHeight
        chkCompressed.Checked = m_bCompressed
        chkColourData.Checked = bFileHasColourData
    End Sub

    ''' <summary>
    ''' The file dialog starts in the project folder. Cancelling it leaves the file box unchanged.
    ''' </summary>
    Private Sub btnFile_Click(sender As Object, e As EventArgs) Handles btnFile.Click
        Dim dlg As New OpenFileDialog
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.Filter = "All files (*.*)|*.*"
        If dlg.ShowDialog() = DialogResult.OK Then
            txtFile.Text = dlg.FileName
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Only the file's existence is checked. The sizes and offsets are accepted as entered.
        If Not IO.File.Exists(txtFile.Text) Then
            MessageBox.Show("File not found: " & txtFile.Text, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        m_szImportFileName = txtFile.Text
        m_nSkipBytes = CInt(udSkipBytes.Value)
        m_nCharDataLength = CInt(udCharDataLength.Value)
        m_nSkipBytesBetween = CInt(udSkipBytesBetween.Value)
        m_nColourDataLength = CInt(udColourDataLength.Value)
        m_nEmptyCharVal = CInt(udEmptyChar.Value)
        m_nEmptyColourVal = CInt(udEmptyColour.Value)
        m_nScreenWidth = CInt(udWidth.Value)
        m_nScreenHeight = CInt(udHeight.Value)
        m_bCompressed = chkCompressed.Checked
        bFileHasColourData = chkColourData.Checked
        ' The fields are stored in the same order Load parses them, for example
        ' "2,1000,0,1000,32,40,25,False,True". The empty colour is left out.
        My.Settings.cfgImportCharPadSettings = String.Join(",", New String() {m_nSkipBytes.ToString, m_nCharDataLength.ToString, m_nSkipBytesBetween.ToString,
                                                                             m_nColourDataLength.ToString, m_nEmptyCharVal.ToString, m_nScreenWidth.ToString,
                                                                             m_nScreenHeight.ToString, m_bCompressed.ToString, bFileHasColourData.ToString})
        ' Settings are saved only on OK, so a cancelled import keeps the previous values for next
        ' time.
        My.Settings.Save()
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
