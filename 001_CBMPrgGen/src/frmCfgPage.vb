''' <summary>
''' A plain page of the options dialog: GroupBox1 holds one row for each setting the page shows,
''' named by the setting. LoadSettings fills the rows from My.Settings, SaveSettings writes them
''' back. The page forms of this kind only say which settings they hold.
''' </summary>
Public MustInherit Class frmCfgPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every label, field and button a page adds is placed inside this group box.
    ''' </summary>
    Friend WithEvents GroupBox1 As New GroupBox

    ''' <summary>
    ''' Each row's setting name, the control that shows it and the text that names it.
    ''' </summary>
    Private m_lRows As New List(Of Tuple(Of String, Control, String))
    ''' <summary>
    ''' This is the y position of the next row, starting below the caption. Only AddRow advances it,
    ''' by ROW_HEIGHT. For example, the third row sits at 24 + 2 × 28 = 80.
    ''' </summary>
    Private m_nNextY As Integer = 24

    Private Const LEFT_MARGIN As Integer = 16
    ''' <summary>
    ''' Fields start at this column, and labels start at LEFT_MARGIN. Label text wider than about
    ''' 184 pixels therefore runs under the field.
    ''' </summary>
    Private Const FIELD_X As Integer = 200
    Private Const ROW_HEIGHT As Integer = 28

    Protected Sub New(ByVal szTitle As String)
        GroupBox1.Text = szTitle
        ' The DlgConfig constants set the size, so every page's group box is the same size.
        GroupBox1.Size = New Size(DlgConfig.GBSIZEX, DlgConfig.GBSIZEY)
        Controls.Add(GroupBox1)
    End Sub

    Private Sub AddLabel(ByVal szText As String)
        Dim lbl As New Label
        lbl.AutoSize = True
        lbl.Text = szText
        ' The label sits 3 pixels below the row's top so its text lines up with the field.
        ' AddLabel doesn't advance m_nNextY, so it must run before the same row's AddRow.
        lbl.Location = New Point(LEFT_MARGIN, m_nNextY + 3)
        GroupBox1.Controls.Add(lbl)
    End Sub

    Private Sub AddRow(ByVal szSetting As String, ByVal ctl As Control, ByVal szText As String)
        GroupBox1.Controls.Add(ctl)
        ' Item3, the visible text, is kept so SaveSettings can name the failing field.
        m_lRows.Add(Tuple.Create(szSetting, ctl, szText))
        m_nNextY += ROW_HEIGHT
    End Sub

    Protected Function AddCheck(ByVal szSetting As String, ByVal szText As String) As CheckBox
        Dim chk As New CheckBox
        chk.AutoSize = True
        chk.Text = szText
        chk.Location = New Point(LEFT_MARGIN, m_nNextY)
        AddRow(szSetting, chk, szText)
        Return chk
    End Function

    Protected Function AddText(ByVal szSetting As String, ByVal szLabel As String, Optional ByVal nWidth As Integer = 100) As TextBox
        AddLabel(szLabel)
        Dim txt As New TextBox
        txt.Location = New Point(FIELD_X, m_nNextY)
        txt.Width = nWidth
        AddRow(szSetting, txt, szLabel)
        Return txt
    End Function

    ''' <summary>
    ''' A file or folder, typed or picked with Browse.
    ''' </summary>
    Protected Function AddPath(ByVal szSetting As String, ByVal szLabel As String, ByVal bFolder As Boolean) As TextBox
        ' AddText has already advanced m_nNextY, so the button takes its y from txt.Top. Width 210
        ' leaves a gap before the button at FIELD_X + 216.
        Dim txt As TextBox = AddText(szSetting, szLabel, 210)
        Dim btn As New Button
        btn.Text = "Browse..."
        btn.SetBounds(FIELD_X + 216, txt.Top - 1, 75, 23)
        AddHandler btn.Click, Sub()
                                  If bFolder Then
                                      Dim dlg As New FolderBrowserDialog
                                      ' The folder picker starts at the current text. The file
                                      ' picker gets no starting path.
                                      dlg.SelectedPath = txt.Text
                                      ' The dialog is owned by whichever form holds GroupBox1.
                                      ' Cancelling leaves the text as it was.
                                      If dlg.ShowDialog(Me.GroupBox1.FindForm) = DialogResult.OK Then txt.Text = dlg.SelectedPath
                                  Else
                                      Dim dlg As New OpenFileDialog
                                      dlg.Filter = "All Files (*.*)|*.*"
                                      If dlg.ShowDialog(Me.GroupBox1.FindForm) = DialogResult.OK Then txt.Text = dlg.FileName
                                  End If
                              End Sub
        GroupBox1.Controls.Add(btn)
        Return txt
    End Function

    ''' <summary>
    ''' One of several choices; the setting holds the index of the choice.
    ''' </summary>
    Protected Function AddChoice(ByVal szSetting As String, ByVal szLabel As String, ByVal aszChoices() As String) As ComboBox
        AddLabel(szLabel)
        Dim cbo As New ComboBox
        cbo.DropDownStyle = ComboBoxStyle.DropDownList
        cbo.Items.AddRange(aszChoices)
        cbo.Location = New Point(FIELD_X, m_nNextY)
        cbo.Width = 180
        AddRow(szSetting, cbo, szLabel)
        Return cbo
    End Function

    ''' <summary>
    ''' A colour swatch with a Change button that opens the colour dialog.
    ''' </summary>
    Protected Function AddColour(ByVal szSetting As String, ByVal szLabel As String) As PictureBox
        AddLabel(szLabel)
        Dim pb As New PictureBox
        pb.BorderStyle = BorderStyle.FixedSingle
        pb.SetBounds(FIELD_X, m_nNextY, 40, 20)
        Dim btn As New Button
        btn.Text = "Change..."
        ' The button is placed before AddRow advances m_nNextY, so it shares the swatch's row. It
        ' sits 1 pixel higher because it is 23 pixels tall against the swatch's 20.
        btn.SetBounds(FIELD_X + 48, m_nNextY - 1, 75, 23)
        AddHandler btn.Click, Sub()
                                  Dim dlg As New ColorDialog
                                  dlg.Color = pb.BackColor
                                  ' Only the swatch changes here; the setting is written later by
                                  ' SaveSettings.
                                  If dlg.ShowDialog(Me.GroupBox1.FindForm) = DialogResult.OK Then pb.BackColor = dlg.Color
                              End Sub
        GroupBox1.Controls.Add(btn)
        AddRow(szSetting, pb, szLabel)
        Return pb
    End Function

    Public Overridable Sub LoadSettings()
        For Each oRow As Tuple(Of String, Control, String) In m_lRows
            ' Settings are looked up by name, so a row name with no matching setting throws.
            Dim oValue As Object = My.Settings(oRow.Item1)
            If TypeOf oRow.Item2 Is CheckBox Then
                CType(oRow.Item2, CheckBox).Checked = CBool(oValue)
            ElseIf TypeOf oRow.Item2 Is ComboBox Then
                Dim cbo As ComboBox = CType(oRow.Item2, ComboBox)
                ' A stored index outside the list is clamped. For example, with three choices, 5
                ' becomes 2 and -3 becomes 0.
                cbo.SelectedIndex = Math.Min(Math.Max(CInt(oValue), 0), cbo.Items.Count - 1)
            ElseIf TypeOf oRow.Item2 Is PictureBox Then
                ' A colour row's setting must hold a Color, or this cast throws.
                oRow.Item2.BackColor = CType(oValue, Color)
            Else
                oRow.Item2.Text = CStr(oValue)
            End If
        Next
    End Sub

    ''' <summary>
    ''' False, after saying which, when a typed value does not fit its setting; nothing is saved
    ''' then.
    ''' </summary>
    Public Overridable Function SaveSettings() As Boolean
        ' Values are converted in a first pass and written in a second. A failing row therefore
        ' leaves every setting of the page unchanged.
        Dim lValues As New List(Of Object)
        For Each oRow As Tuple(Of String, Control, String) In m_lRows
            Dim tSetting As Type = My.Settings.Properties(oRow.Item1).PropertyType
            Try
                If TypeOf oRow.Item2 Is CheckBox Then
                    lValues.Add(CType(oRow.Item2, CheckBox).Checked)
                ElseIf TypeOf oRow.Item2 Is ComboBox Then
                    ' The index is converted to whatever numeric type the setting is declared
                    ' with.
                    lValues.Add(Convert.ChangeType(CType(oRow.Item2, ComboBox).SelectedIndex, tSetting))
                ElseIf TypeOf oRow.Item2 Is PictureBox Then
                    lValues.Add(oRow.Item2.BackColor)
                Else
                    ' Text that can't convert, such as "12x" for an Integer setting, throws and is
                    ' caught below.
                    lValues.Add(Convert.ChangeType(Trim(oRow.Item2.Text), tSetting))
                End If
            Catch ex As Exception
                ' The message names the field by its label, with the page title in brackets.
                MessageBox.Show("Invalid value for '" & oRow.Item3 & "' (" & GroupBox1.Text & ")", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End Try
        Next
        For nRow As Integer = 0 To m_lRows.Count - 1
            ' Exactly one value was added per row, in row order, so lValues(nRow) belongs to
            ' m_lRows(nRow).
            My.Settings(m_lRows(nRow).Item1) = lValues(nRow)
        Next
        Return True
    End Function

End Class
