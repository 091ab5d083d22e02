' Shows a text listing in a colour-highlighting editor, colouring each line's leading columns red
' and the rest blue, with column widths chosen by the dump mode and whether the source is 65816. A
' toolbar combo lists label and macro names in the order a saved setting picks, and searches the
' text for the typed or chosen string, resuming after the previous hit. Callers must set
' m_szBuffer, cLabels and CMacros before the form loads, because Load copies the buffer and builds
' the combo. Window position and size come from settings on load and are saved back on closing.
Imports System.ComponentModel
Imports System.IO
Imports FastColoredTextBoxNS

Public Class frmDisAss
    Dim RedStyle As Style = New TextStyle(Brushes.Red, Nothing, FontStyle.Regular)
    Dim BlueStyle As Style = New TextStyle(Brushes.Blue, Nothing, FontStyle.Regular)
    ''' <summary>
    ''' Copied into the editor only during Load, so changing it afterwards does not change what is
    ''' shown.
    ''' </summary>
    Public m_szBuffer As String
    Private m_bFullDump As Boolean
    Private m_bSourceIs65816 As Boolean
    ''' <summary>
    ''' Either list may be Nothing; RefreshSearchCombo then just skips it.
    ''' </summary>
    Public cLabels As List(Of cLabel)
    ''' <summary>
    ''' For Each casts every item to cMacro, so an item of any other type throws
    ''' InvalidCastException.
    ''' </summary>
    Public CMacros As Collection
    Private m_szLastSearch As String = ""
    ''' <summary>
    ''' Zero-based line index where the next search starts, one past the last hit.
    ''' </summary>
    Private m_nLastLineNo As Integer = -1

    Sub New(bFullDump As Boolean, Optional bSourceIs65816 As Boolean = False)
        InitializeComponent()

        FastColoredTextBox1.Font = My.Settings.cfgMemFontName

        m_bFullDump = bFullDump
        m_bSourceIs65816 = bSourceIs65816
    End Sub

    Private Sub frmDisAss_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FastColoredTextBox1.Text = vbCrLf       'Stops the font going zoom-wacko on first render
        FastColoredTextBox1.Text &= m_szBuffer
        ToolStripComboBox1.Items.Clear()
        m_szLastSearch = ""
        m_nLastLineNo = 0
        RefreshSearchCombo()
        If m_bFullDump Then Me.Width = Me.Width * 2
        FastColoredTextBox1.SelectionStart = 0
        FastColoredTextBox1.SelectionLength = 0
        FastColoredTextBox1.DoCaretVisible()

        Location = My.Settings.cfgAssemblyDumpLocation
        Size = My.Settings.cfgAssemblyDumpSize
    End Sub

    Private Sub RefreshSearchCombo()
        ToolStripComboBox1.Items.Clear()
        Dim symbolsAndMacros As List(Of String) = New List(Of String)
        Dim symbols As List(Of String) = New List(Of String)
        Dim macros As List(Of String) = New List(Of String)
        ' 0 lists sorted labels then sorted macros, 1 lists macros first, and 2 merges both into
        ' one sorted list; any other value leaves the combo empty.
        Dim nOption As Byte = My.Settings.cfgAssyDumpDisplay
        Select Case nOption

            Case 0
                If cLabels IsNot Nothing Then
                    For Each olbl As cLabel In cLabels
                        symbols.Add(olbl.GetLabel)
                    Next
                End If
                If CMacros IsNot Nothing Then
                    For Each omac As cMacro In CMacros
                        macros.Add(omac.Name)
                    Next
                End If
                symbols.Sort()
                macros.Sort()
                For Each s As String In symbols
                    ToolStripComboBox1.Items.Add(s)
                Next
                For Each s As String In macros
                    ToolStripComboBox1.Items.Add(s)
                Next
            Case 1
                If cLabels IsNot Nothing Then
                    For Each olbl As cLabel In cLabels
                        symbols.Add(olbl.GetLabel)
                    Next
                End If
                If CMacros IsNot Nothing Then
                    For Each omac As cMacro In CMacros
                        macros.Add(omac.Name)
                    Next
                End If
                symbols.Sort()
                macros.Sort()
                For Each s As String In macros
                    ToolStripComboBox1.Items.Add(s)
                Next
                For Each s As String In symbols
                    ToolStripComboBox1.Items.Add(s)
                Next
            Case 2
                If cLabels IsNot Nothing Then
                    For Each olbl As cLabel In cLabels
                        symbolsAndMacros.Add(olbl.GetLabel)
                    Next
                End If
                If CMacros IsNot Nothing Then
                    For Each omac As cMacro In CMacros
                        symbolsAndMacros.Add(omac.Name)
                    Next
                End If
                symbolsAndMacros.Sort()
                For Each s As String In symbolsAndMacros
                    ToolStripComboBox1.Items.Add(s)
                Next
        End Select
    End Sub

    Private Sub frmDisAss_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The editor keeps 75 pixels free at the bottom, where the buttons sit at the right edge
        ' with Copy 80 pixels left of Save.
        FastColoredTextBox1.Height = Me.Height - 75
        btnSave.Left = Me.Width - 105
        btnCopy.Left = btnSave.Left - 80
        btnSave.Top = Me.Height - 70
        btnCopy.Top = btnSave.Top
    End Sub

    Private Sub btnCopy_Click_1(sender As Object, e As EventArgs) Handles btnCopy.Click
        FastColoredTextBox1.SelectAll()
        FastColoredTextBox1.Copy()
    End Sub

    Private Sub btnSave_Click_1(sender As Object, e As EventArgs) Handles btnSave.Click
        'We must have an open project.
        'So we DO know the directory of the current project.
        'Which is the default Save directory.
        Dim sfd As New SaveFileDialog
        sfd.InitialDirectory = frmMain.m_project.Location
        sfd.Filter = "Assembly Files (*.asm)|*.asm|All Files (*.*)|*.*"
        If sfd.ShowDialog(Me) = DialogResult.OK Then
            Dim szFilename As String = sfd.FileName
            Dim content As String = FastColoredTextBox1.Text
            ' ASCII encoding writes any non-ASCII character as '?'.
            System.IO.File.WriteAllText(szFilename, content, System.Text.Encoding.ASCII)
        End If
    End Sub

    Private Sub FastColoredTextBox1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles FastColoredTextBox1.TextChanged
        Dim i As Integer
        Dim nCodeEnd As Integer = 0
        ' The first nCodeEnd characters are red and the rest blue; the 65816 layout is two
        ' characters wider in both modes. Example: non-65816 short dump with a 30-character line
        ' gives red 0–17 and blue 18–29.
        Dim nOpCodeStart As Integer = 24
        If m_bSourceIs65816 Then
            If m_bFullDump Then
                nCodeEnd = 26
                nOpCodeStart = 26
            Else
                nCodeEnd = 20
                nOpCodeStart = 20
            End If
        Else
            If m_bFullDump Then
                nCodeEnd = 24
                nOpCodeStart = 24
            Else
                nCodeEnd = 18
                nOpCodeStart = 18
            End If
        End If
        ' Both styles are cleared over the whole changed range first so edited lines do not keep
        ' stale colours.
        e.ChangedRange.ClearStyle(BlueStyle, RedStyle)
        For i = e.ChangedRange.Start.iLine To e.ChangedRange.End.iLine
            Dim cnt As Integer = FastColoredTextBox1(i).Count
            Dim r As Range = New Range(FastColoredTextBox1, 0, i, Math.Min(cnt, nCodeEnd), i)
            r.SetStyle(RedStyle)

            ' nOpCodeStart equals nCodeEnd in every branch, so a line of exactly nCodeEnd
            ' characters or fewer is all red and gets no blue range.
            If cnt > nOpCodeStart Then
                Dim rOpCode As Range = New Range(FastColoredTextBox1, nCodeEnd, i, cnt, i)
                rOpCode.SetStyle(BlueStyle)
            End If
        Next
    End Sub

    Private Sub frmDisAss_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyData = Keys.Escape Then Me.Close()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Using dlg As New dlgAssemblyDump
            ' On OK the combo is rebuilt from the current display setting and lists.
            If dlg.ShowDialog() = DialogResult.OK Then
                RefreshSearchCombo()
            End If
        End Using
    End Sub

    Private Sub ToolStripComboBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles ToolStripComboBox1.KeyUp
        If e.KeyCode = Keys.Enter Then
            SearchAssemblySource()
        End If
    End Sub

    Private Sub SearchAssemblySource()
        ' New text restarts at the top; repeating the same text continues after the previous hit.
        If ToolStripComboBox1.Text <> m_szLastSearch Then
            m_szLastSearch = ToolStripComboBox1.Text
            m_nLastLineNo = 0
        End If

        Dim sSearch As String = ToolStripComboBox1.Text.ToLower            'Always do a lower case search, can make it an option later
        Dim nLineNo As Integer = m_nLastLineNo
        Dim nX As Integer
        Dim sLine As String
        Dim sChkLine As String

        For nX = m_nLastLineNo To FastColoredTextBox1.Lines.Count - 1
            sLine = FastColoredTextBox1.Lines(nX)
            If sLine <> "" Then
                sChkLine = sLine.ToLower
                nLineNo += 1
                If sChkLine.Contains(sSearch) Then
                    FastColoredTextBox1.Selection.Start = New Place(0, nLineNo - 1)
                    ' Selects the whole matching line, not just the matched text.
                    FastColoredTextBox1.SelectionLength = sChkLine.Length()
                    FastColoredTextBox1.DoSelectionVisible()
                    ' If no line matches, m_nLastLineNo is unchanged and the search does not wrap,
                    ' so pressing Enter again finds nothing until the text changes.
                    m_nLastLineNo = nLineNo
                    Return
                End If
            Else
                nLineNo += 1
            End If
        Next
    End Sub

    Private Sub ToolStripComboBox1_DropDownClosed(sender As Object, e As EventArgs) Handles ToolStripComboBox1.DropDownClosed
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' Picking an item always restarts from the top, even if it matches the previous search.
        m_szLastSearch = ToolStripComboBox1.Text
        m_nLastLineNo = 0
        SearchAssemblySource()

    End Sub

    Private Sub frmDisAss_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' These values are the ones Load restores next time the form opens.
        My.Settings.cfgAssemblyDumpLocation = Me.Location
        My.Settings.cfgAssemblyDumpSize = Me.Size
    End Sub
End Class
