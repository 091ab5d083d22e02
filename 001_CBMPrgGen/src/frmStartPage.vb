''' <summary>
''' Start page form that lists recently used projects with an icon for each target machine, writes a
''' formatted welcome and what's-new text, and sends link clicks to project creation, opening and
''' help. On load it creates a balloon tooltip, fills the recent list from cfgMRUList, then builds
''' the rich text. Each recent-project LinkLabel stores its full file path in Tag, and the hover and
''' click handlers read that path back to fetch project info or open the project. Activation re-adds
''' the start page menus and toolbar while a project is open, and closing clears frmMain.StartForm
''' and restores the main toolstrip.
''' </summary>
Public Class frmStartPage
  Public WithEvents mruList As MRUMenu
  ''' <summary>
  ''' One tooltip is shared by every recent-project label; it is created in frmStartPage_Load before
  ''' ShowRecentProjects attaches the hover handler.
  ''' </summary>
  Private spToolTip As ToolTip

  Private Sub frmStartPage_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    ' The Nothing check must come first, because ProjectOpen is called on m_project.
    If frmMain.m_project IsNot Nothing Then
      If frmMain.m_project.ProjectOpen() = True Then
        'a project is open then add the menu items
        MenuConstruction.ShowStartPageMenu()
        ToolBarConstruction.ShowMainStartPageToolStrip()
      End If
    End If
  End Sub

  Private Sub frmStartPage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    frmMain.StartForm = Nothing
    ToolBarConstruction.ShowMainToolStrip(False)
  End Sub

  ''' <summary>
  ''' Lists the recent projects (cfgMRUList) in the Recent Projects group, in place of any rows
  ''' listed before.
  ''' </summary>
  Public Sub ShowRecentProjects()
    Dim index As Integer = 0
    ' Rows are counted from zero and the limit is tested after the increment, so up to six
    ' projects are listed: after the sixth row index becomes 6, which is greater than 5.
    Dim nRec As Integer = 5
    Dim sproj As String = ""
    Dim fi As IO.FileInfo

    ' ToList takes a copy first, because removing controls while enumerating gpRecent.Controls
    ' directly would break the loop; lblRecent is kept because it is the empty-list message.
    For Each oRow As Control In gpRecent.Controls.Cast(Of Control)().Where(Function(o) o IsNot lblRecent).ToList()
      gpRecent.Controls.Remove(oRow)
      oRow.Dispose()
    Next

    'font
    Dim strFont As String = "Verdana"
    ' A single font object is shared by all labels built below.
    Dim f As New Font(strFont, 8)

    If My.Settings.cfgMRUList.Count = 0 Then
      lblRecent.Visible = True
    Else
      lblRecent.Visible = False
      For Each s As String In My.Settings.cfgMRUList
        Trace.WriteLine(s)
        ' Paths whose files no longer exist are skipped without advancing index, so the listed
        ' rows stay evenly spaced.
        If IO.File.Exists(s) Then
          'get just the filename
          fi = My.Computer.FileSystem.GetFileInfo(s)
          sproj = fi.Name
          'remove extension
          sproj = sproj.Replace(".cbmprj", "")
          'add to group
          'create a new label
          Dim lbl As New LinkLabel
          'create an icon
          Dim ilb As New Label
          'add to the group
          lbl.Location = New Point(40, 35 + index * 22)
          ' Rows are 22 pixels apart, and each icon sits 5 pixels above its link; for index 2 the
          ' link is at y 79 and the icon at y 74.
          ilb.Location = New Point(18, 30 + index * 22)
          lbl.Text = sproj
          ' The full path kept in Tag is what LabelHover and LabelClick read back.
          lbl.Tag = s
          lbl.Font = f
          lbl.Name = "Label" & index.ToString
          lbl.TabIndex = index + 1
          lbl.LinkBehavior = Windows.Forms.LinkBehavior.HoverUnderline
          lbl.LinkColor = Color.FromArgb(255, 60, 60, 60)
          ' This call requires m_project to be set; a machine type not listed below leaves the
          ' icon label without an image.
          Select Case frmMain.m_project.GetProjectTargetMachine(CStr(lbl.Tag))
            Case Constants.targetMachine.C128
              ilb.Image = My.Resources.openc128
            Case Constants.targetMachine.C16
              ilb.Image = My.Resources.openc16
            Case Constants.targetMachine.C64
              ilb.Image = My.Resources.openc64
            Case Constants.targetMachine.Plus4
              ilb.Image = My.Resources.openp4
            Case Constants.targetMachine.VIC20,
            Constants.targetMachine.VIC20_3K,
            Constants.targetMachine.VIC20_8K
              ilb.Image = My.Resources.openv20
            Case Constants.targetMachine.PETBV2,
                Constants.targetMachine.PETBV4
              ilb.Image = My.Resources.openPET
          End Select
          ilb.ImageAlign = ContentAlignment.MiddleLeft
          lbl.Width = 159
          'add tooltip
          AddHandler lbl.MouseHover, AddressOf LabelHover
          AddHandler lbl.MouseClick, AddressOf LabelClick
          'add to group
          gpRecent.Controls.Add(lbl)
          gpRecent.Controls.Add(ilb)
          'next
          index += 1
          If index > nRec Then
            Exit For
          End If
        End If
      Next
    End If
  End Sub

  Private Sub frmStartPage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Dim m As String
    Dim strFont As String = "Verdana"

    'create a new tool tip
    spToolTip = New ToolTip
    spToolTip.AutoPopDelay = 3000
    spToolTip.InitialDelay = 500
    spToolTip.ReshowDelay = 500
    spToolTip.ShowAlways = True
    spToolTip.IsBalloon = True

    ' This must follow the tooltip setup, because the hover handler uses spToolTip.
    ShowRecentProjects()

    'add info text
    Dim fn As Font = New Font(strFont, 10)
    Dim fnb As Font = New Font(strFont, 10, FontStyle.Bold)

    RichTextBox1.Clear()
    ' Each SelectedText assignment inserts at the caret using the Selection formatting set just
    ' before it, so the font and colour must be set ahead of their text.
    RichTextBox1.SelectedText = vbCr
    RichTextBox1.SelectionFont = New Font(strFont, 12, FontStyle.Bold)
    m = ""
    If My.Settings.cfgAppBeta Then
      m = My.Settings.cfgAppVersion & " Beta."
    Else
      m = My.Settings.cfgAppVersion
    End If
    RichTextBox1.SelectionColor = Color.FromArgb(255, 60, 60, 60)
    RichTextBox1.SelectedText = "Welcome to CBM prg Studio v" & m & vbCr
    RichTextBox1.SelectionFont = fn
    RichTextBox1.SelectedText = vbCr & "If you are new to CBM prg Studio then please " &
                                "start by reading the help (available from the link on the left), " &
                                "specifically the tutorials which demonstrate most of this " &
                                "application's features." & vbCr & vbCr
    RichTextBox1.SelectionFont = fnb
    RichTextBox1.SelectedText = (vbCr & "New in this version:" & vbCr)
    ' Bullets apply to every line inserted from here until SelectionBullet is turned off below.
    RichTextBox1.SelectionBullet = True
    RichTextBox1.SelectionFont = fn
    RichTextBox1.SelectedText = ("New debugger features, including instruction" &
                           " cycles, overlay files and " &
                           "greater code execution control." & vbCr)
    RichTextBox1.SelectionFont = fn
    RichTextBox1.SelectedText = ("Character editor improvements." & vbCr)
    RichTextBox1.SelectionFont = fn
    RichTextBox1.SelectedText = ("Batch mode can be used for BASIC programs." & vbCr)
    RichTextBox1.SelectionFont = fn
    RichTextBox1.SelectedText = ("BASIC constants can be defined or redefined from code." & vbCr)
    RichTextBox1.SelectionBullet = False
    RichTextBox1.SelectionFont = fn
    RichTextBox1.SelectedText = vbCr & "See the help for more details." & vbCr
    RichTextBox1.SelectedText = vbCr

  End Sub

  Private Sub LabelHover(ByVal sender As Object, ByVal e As System.EventArgs)
    spToolTip.ToolTipTitle = "Project Information"
    ' The tooltip text is fetched again on each hover, using the project path stored in the
    ' label's Tag.
    spToolTip.SetToolTip(sender, frmMain.m_project.GetProjectInfo(sender.tag, ""))
  End Sub

  Private Sub LabelClick(ByVal sender As Object, ByVal e As System.EventArgs)
    'open projects
    Trace.WriteLine("click")
    ' The stored path is passed to OpenProject, so the clicked project opens without a file
    ' dialog.
    OpenProject(sender.tag)
  End Sub

  Private Sub frmStartPage_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    ' Keeps Grouper2 10 pixels in from the form's right edge and 100 pixels shorter than the form.
    Grouper2.Width = Me.Width - Grouper2.Left - 10
    Grouper2.Height = Me.Height - 100
  End Sub

  Private Sub chkShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShow.CheckedChanged
    'hide start page on load
    My.Settings.cfgShowStartPage = Not chkShow.Checked
    My.Settings.Save()
  End Sub

  Private Sub llNewProject_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles llNewProject.MouseClick
    CreateNewProject()
  End Sub

  Private Sub llOpenProject_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles llOpenProject.MouseClick
    OpenProject()
  End Sub

  Private Sub llHelp_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles llHelp.MouseClick
    HelpShow()
  End Sub

  Private Sub chkClosePage_CheckedChanged(sender As Object, e As EventArgs) Handles chkClosePage.CheckedChanged
    ' This only records the choice on frmMain; the form is not closed here.
    frmMain.m_bCloseStartForm = chkClosePage.Checked
  End Sub

  Private Sub llTutorials_MouseClick(sender As Object, e As MouseEventArgs) Handles llTutorials.MouseClick
    HelpShowTopic()
  End Sub
End Class
