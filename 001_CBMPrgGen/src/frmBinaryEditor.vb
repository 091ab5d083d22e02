''' <summary>
''' The hex editor: opens a binary file, shows it 16 bytes a line as hex and as text, lets each
''' byte be typed over in hex (typing after the last byte adds one), and saves it.
''' </summary>
Public Class frmBinaryEditor

    ''' <summary>
    ''' Column 0 holds the offset, columns 1 to 16 the bytes, and column 17 (TEXT_COLUMN) the text.
    ''' </summary>
    Private Const BYTES_PER_LINE As Integer = 16
    Private Const TEXT_COLUMN As Integer = BYTES_PER_LINE + 1

    ''' <summary>
    ''' The grid holds no data of its own; CellValueNeeded reads cells from this list and
    ''' CellValuePushed writes into it.
    ''' </summary>
    Private m_lBytes As New List(Of Byte)
    Private m_szFileName As String = ""
    ''' <summary>
    ''' Set by CellValuePushed and cleared by a load or a successful save; it drives the asterisk in
    ''' the label and the AskToSave prompt.
    ''' </summary>
    Private m_bEdited As Boolean

    ''' <summary>
    ''' Opens the editor on a file; Load reads it.
    ''' </summary>
    Public Sub New(Optional ByVal szFileName As String = "")
        InitializeComponent()
        m_szFileName = szFileName
    End Sub

    Private Sub frmBinaryEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Settings.cfgMemFontName IsNot Nothing Then dgBytes.Font = My.Settings.cfgMemFontName
        ' The order columns are added must match TEXT_COLUMN and the column-minus-one mapping used
        ' in the cell handlers.
        dgBytes.Columns.Add("colAddress", "Offset")
        dgBytes.Columns(0).ReadOnly = True
        For nIdx As Integer = 0 To BYTES_PER_LINE - 1
            dgBytes.Columns.Add("col" & nIdx.ToString("X2"), nIdx.ToString("X2"))
            dgBytes.Columns(nIdx + 1).Width = 28
            dgBytes.Columns(nIdx + 1).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        dgBytes.Columns.Add("colText", "Text")
        dgBytes.Columns(TEXT_COLUMN).ReadOnly = True
        dgBytes.Columns(TEXT_COLUMN).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' The file is read before ShowBytes so the row count reflects its length.
        If m_szFileName <> "" Then LoadFile(m_szFileName)
        ShowBytes()
    End Sub

    Private Sub ShowBytes()
        ' One line more than the bytes fill, so a byte can be typed after the last one.
        dgBytes.RowCount = m_lBytes.Count \ BYTES_PER_LINE + 1
        dgBytes.Invalidate()
        Dim szName As String = If(m_szFileName = "", "(new file)", m_szFileName)
        lblFile.Text = szName & "  " & m_lBytes.Count.ToString & " bytes" & If(m_bEdited, " *", "")
    End Sub

    Private Sub LoadFile(ByVal szFileName As String)
        Try
            ' The fields change only after the read succeeds, so a failed open leaves the previous
            ' bytes, name and flag in place.
            m_lBytes = New List(Of Byte)(IO.File.ReadAllBytes(szFileName))
            m_szFileName = szFileName
            m_bEdited = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' False when the file could not be written or no name was chosen.
    ''' </summary>
    Private Function SaveFile(ByVal bAskName As Boolean) As Boolean
        ' A name is asked for on Save As, or when the editor has no file name yet.
        If bAskName Or m_szFileName = "" Then
            Dim dlg As New SaveFileDialog
            dlg.Filter = "Binary Files (*.bin;*.prg)|*.bin;*.prg|All Files (*.*)|*.*"
            dlg.FileName = IO.Path.GetFileName(m_szFileName)
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return False
            m_szFileName = dlg.FileName
        End If
        Try
            IO.File.WriteAllBytes(m_szFileName, m_lBytes.ToArray)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ' The edited flag is cleared only once the write has succeeded.
        m_bEdited = False
        ShowBytes()
        Return True
    End Function

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' Unsaved changes are offered first, and choosing Cancel abandons the open.
        If Not AskToSave() Then Exit Sub
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Binary Files (*.bin;*.prg)|*.bin;*.prg|All Files (*.*)|*.*"
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            LoadFile(dlg.FileName)
            ShowBytes()
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveFile(False)
    End Sub

    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        SaveFile(True)
    End Sub

    ''' <summary>
    ''' Offers to save changed bytes; False when the user cancels.
    ''' </summary>
    Private Function AskToSave() As Boolean
        If Not m_bEdited Then Return True
        Select Case MessageBox.Show("Save the changes?", My.Settings.cfgAppName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                ' The save's own result is returned, so a failed write or a cancelled name dialog
                ' also stops the open or close.
                Return SaveFile(False)
            Case DialogResult.No
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Sub frmBinaryEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not AskToSave() Then e.Cancel = True
    End Sub

    Private Sub frmBinaryEditor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.m_bDisplayingBinEditTool = False
        ' The main form's reference is cleared only if it still points to this editor.
        If frmMain.m_frmBinaryEditor Is Me Then frmMain.m_frmBinaryEditor = Nothing
    End Sub

    Private Sub dgBytes_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgBytes.CellValueNeeded
        ' Each row covers 16 bytes, so row 2 starts at offset 32 and shows "0020".
        Dim nLineStart As Integer = e.RowIndex * BYTES_PER_LINE
        If e.ColumnIndex = 0 Then
            e.Value = nLineStart.ToString("X4")
        ElseIf e.ColumnIndex = TEXT_COLUMN Then
            Dim sbText As New System.Text.StringBuilder
            ' The last line may be short, so the loop stops at the byte count. Bytes 32 to 126
            ' show as their character and all others as a dot.
            For nIdx As Integer = nLineStart To Math.Min(nLineStart + BYTES_PER_LINE, m_lBytes.Count) - 1
                sbText.Append(If(m_lBytes(nIdx) >= 32 And m_lBytes(nIdx) < 127, ChrW(m_lBytes(nIdx)), "."c))
            Next
            e.Value = sbText.ToString
        Else
            ' Column 1 is the first byte of the line; row 1, column 5 is offset 16 + 4 = 20.
            Dim nIdx As Integer = nLineStart + e.ColumnIndex - 1
            e.Value = If(nIdx < m_lBytes.Count, m_lBytes(nIdx).ToString("X2"), "")
        End If
    End Sub

    Private Sub dgBytes_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgBytes.CellValidating
        If e.ColumnIndex = 0 Or e.ColumnIndex = TEXT_COLUMN Then Exit Sub
        Dim szValue As String = Trim(CStr(e.FormattedValue))
        Dim nIdx As Integer = e.RowIndex * BYTES_PER_LINE + e.ColumnIndex - 1
        ' An empty cell past the end stays empty; a byte is typed in hex.
        If szValue = "" And nIdx >= m_lBytes.Count Then Exit Sub
        Dim nValue As Integer
        ' The text is parsed as hex, so "FF" gives 255. "100" gives 256 and is rejected, and text
        ' that is not hex fails the parse.
        If Not Integer.TryParse(szValue, Globalization.NumberStyles.HexNumber, Nothing, nValue) OrElse nValue < 0 OrElse nValue > 255 Then
            MessageBox.Show("Enter a byte in hex (00-FF).", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        ElseIf nIdx > m_lBytes.Count Then
            MessageBox.Show("Bytes are added one after the other, after the last one.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If
    End Sub

    Private Sub dgBytes_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgBytes.CellValuePushed
        Dim szValue As String = Trim(CStr(e.Value))
        ' Clearing a cell never removes a byte; the empty value is ignored.
        If szValue = "" Then Exit Sub
        Dim nIdx As Integer = e.RowIndex * BYTES_PER_LINE + e.ColumnIndex - 1
        ' Validation has already accepted the text as 00 to FF, so this conversion fits in a byte.
        Dim byValue As Byte = CByte(Convert.ToInt32(szValue, 16))
        If nIdx < m_lBytes.Count Then
            m_lBytes(nIdx) = byValue
        ElseIf nIdx = m_lBytes.Count Then
            ' Appending can fill a line, and ShowBytes then adds a row: the 16th byte makes the
            ' count 16, which gives 2 rows.
            m_lBytes.Add(byValue)
        End If
        m_bEdited = True
        ShowBytes()
    End Sub

End Class
