' Displays one entry of a recent-projects list as a user control, showing a name, a shortened
' folder path, a modified text, a type icon and a pin marker. The owner fills it through
' write-only properties before it loads, and the Load handler reads the pinned flag and images set
' that way. Mouse enter and leave handlers on the control and on each child keep the whole row
' highlighted while the pointer is anywhere over it. Clicks on the row raise RecentFileItemClick
' with the stored full path. The pin marker and the context menu toggle the pinned flag and raise
' PinProject, and other menu items open or copy the project's folder.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.IO
Imports System.Drawing

Public Class ctlRecentFileItem

    Public WriteOnly Property ProjectName As String
        Set(value As String)

            'set the project name in the label - remove the suffix here
            lblFileName.Text = value.Replace(".cbmprj", "")

        End Set
    End Property

    Public WriteOnly Property ProjectDetails As String
        Set(value As String)

            Dim folder As String

            ' Only the folder part is shown: for a value of C:\work\demo\demo.cbmprj the label
            ' gets C:\work\demo.
            folder = System.IO.Path.GetDirectoryName(value)
            lblFileDetails.Text = TruncateAtWord(folder, 60)
        End Set
    End Property

    Public WriteOnly Property ProjectModified As String
        Set(value As String)

            lblModified.Text = value

        End Set
    End Property

    ''' <summary>
    ''' Cuts at a fixed character count, not at a word boundary, then trims trailing spaces and
    ''' appends "...". With length 60, a 75-character folder shows its first 60 characters plus
    ''' "...", a 59-character folder is returned unchanged, and one of exactly 60 characters still
    ''' gets "..." because the test is strictly less than.
    ''' </summary>
    Private Function TruncateAtWord(input As String, length As Integer) As String
        If (input Is Nothing) OrElse (input.Length < length) Then
            Return input
        End If

        Return String.Format("{0}...", input.Substring(0, length).Trim)
    End Function
    Public WriteOnly Property ProjectIcon As Integer
        Set(value As Integer)

            ' Maps a numeric project type to an icon. Values 8 to 11, and any value outside 1 to
            ' 12, leave the current image as it is.
            Select Case value
                Case 1
                    pbProjectType.Image = My.Resources.openc128
                Case 2
                    pbProjectType.Image = My.Resources.openc16
                Case 3
                    pbProjectType.Image = My.Resources.OpenC64
                Case 4
                    pbProjectType.Image = My.Resources.openMega65
                Case 5
                    pbProjectType.Image = My.Resources.openp4
                Case 6
                    pbProjectType.Image = My.Resources.openPET
                Case 7
                    pbProjectType.Image = My.Resources.openv20
                Case 8 To 11
                Case 12
                    pbProjectType.Image = My.Resources.openX16
            End Select

        End Set
    End Property


    'colour themes
    Private m_HighlightColour As Color = Color.FromArgb(-14541498)
    Private m_PinHighlightColour As Color = Color.Gray
    ''' <summary>
    ''' Colour written back to the row and its children whenever the pointer leaves or an item is
    ''' opened.
    ''' </summary>
    Private m_BackgroundColour As Color = m_BackgroundColour
    Private m_bPinned As Boolean = False

    'pinned / unpinned images
    Private m_pinnedImage As Image
    ''' <summary>
    ''' Shown on the pin marker right after a click or menu action unpins the item. Load and the
    ''' leave handlers instead clear the image when unpinned.
    ''' </summary>
    Private m_unpinnedImage As Image

    'the full project path
    Private m_szFilename As String

    'and project tooltiop
    Private m_szTooltip As String

    'project is a kick project
    Private m_bKick As Boolean

    Public WriteOnly Property ProjectUnPinnedImage As Image
        Set(value As Image)
            m_unpinnedImage = value
        End Set
    End Property
    Public WriteOnly Property ProjectPinnedImage As Image
        Set(value As Image)
            m_pinnedImage = value
        End Set
    End Property
    Public WriteOnly Property Pinned As Boolean
        Set(value As Boolean)
            m_bPinned = value
        End Set
    End Property

    ''' <summary>
    ''' Appends to whatever lblFileName already holds, so this must be set after ProjectName.
    ''' Setting ProjectName again later drops the suffix, and setting this to True twice appends it
    ''' twice.
    ''' </summary>
    Public WriteOnly Property KickProject As Boolean

        Set(value As Boolean)

            m_bKick = value
            If m_bKick Then
                lblFileName.Text += " (Kick)"
            End If

        End Set

    End Property
    Public WriteOnly Property FileName As String
        Set(value As String)
            ' Full project path, passed out with both events and used for the folder actions.
            ' ProjectDetails does not set it, so the owner must assign both.
            m_szFilename = value
        End Set
    End Property

    Public WriteOnly Property Tooltip As String
        Set(value As String)
            m_szTooltip = value
        End Set
    End Property

    Public Event RecentFileItemClick(ByVal sender As Object)
    Public Event PinProject(ByVal bPinned As Boolean, ByVal szfilename As String)
    Public Event RefreshFileList()


    ''' <summary>
    ''' Reads m_bPinned and m_pinnedImage once, so Pinned and ProjectPinnedImage must be assigned
    ''' before the control is shown. Setting Pinned afterwards does not update the marker until the
    ''' next mouse or click event.
    ''' </summary>
    Private Sub RecentFileItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        lblFileName.ForeColor = Color.White
        lblFileDetails.ForeColor = Color.Gray
        lblModified.ForeColor = Color.Gray

        If m_bPinned Then
            pbPinned.Image = m_pinnedImage
        Else
            pbPinned.Image = Nothing
        End If

        pbPinned.Refresh()

    End Sub

    ''' <summary>
    ''' Moving from the control onto a child raises MouseLeave on the control, so each child below
    ''' repeats this highlight on its own MouseEnter to keep the row lit.
    ''' </summary>
    Private Sub RecentFileItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        BackColor = m_HighlightColour
        pbPinned.BackColor = m_HighlightColour
    End Sub

    Private Sub RecentFileItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        BackColor = m_BackgroundColour
        pbPinned.BackColor = m_BackgroundColour
        pbPinned.Refresh()
    End Sub


    Private Sub lblFileName_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFileName.MouseEnter
        BackColor = m_HighlightColour
        pbPinned.BackColor = m_HighlightColour
    End Sub

    Private Sub lblFileName_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFileName.MouseLeave
        BackColor = m_BackgroundColour
        pbPinned.BackColor = m_BackgroundColour
    End Sub

    Private Sub lblModified_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblModified.MouseEnter
        BackColor = m_HighlightColour
        pbPinned.BackColor = m_HighlightColour
    End Sub

    Private Sub lblModified_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblModified.MouseLeave
        BackColor = m_BackgroundColour
        pbPinned.BackColor = m_BackgroundColour
    End Sub

    ''' <summary>
    ''' Gives the pin marker its own grey highlight and colours every child directly. For an
    ''' unpinned item it previews the pinned image while hovered.
    ''' </summary>
    Private Sub pbPinned_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbPinned.MouseEnter
        pbPinned.BackColor = m_PinHighlightColour
        lblFileName.BackColor = m_HighlightColour
        lblModified.BackColor = m_HighlightColour
        pbProjectType.BackColor = m_HighlightColour
        lblFileDetails.BackColor = m_HighlightColour
        BackColor = m_HighlightColour


        If Not m_bPinned Then
            pbPinned.Image = m_pinnedImage
        End If
        pbPinned.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the image to match the pinned state, undoing the hover preview. The row's own
    ''' BackColor is left for the leave handler of whatever part the pointer moves to.
    ''' </summary>
    Private Sub pbPinned_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbPinned.MouseLeave

        If m_bPinned Then
            pbPinned.Image = m_pinnedImage
        Else
            pbPinned.Image = Nothing
        End If

        pbPinned.BackColor = m_BackgroundColour


        lblFileName.BackColor = m_BackgroundColour
        lblModified.BackColor = m_BackgroundColour
        pbProjectType.BackColor = m_BackgroundColour
        lblFileDetails.BackColor = m_BackgroundColour
        pbPinned.Refresh()

    End Sub

    Private Sub pbProjectType_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbProjectType.MouseEnter
        BackColor = m_HighlightColour
        pbPinned.BackColor = m_HighlightColour

    End Sub

    Private Sub pbProjectType_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbProjectType.MouseLeave
        BackColor = m_BackgroundColour
        pbPinned.BackColor = m_BackgroundColour
        pbPinned.Refresh()
    End Sub

    Private Sub lblFileDetails_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFileDetails.MouseEnter
        BackColor = m_HighlightColour
        pbPinned.BackColor = m_HighlightColour
    End Sub

    Private Sub lblFileDetails_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFileDetails.MouseLeave
        BackColor = m_BackgroundColour
        pbPinned.BackColor = m_BackgroundColour
        pbPinned.Refresh()
    End Sub

#Region "ProjectSelectandOpen"
    'send open project event
    Private Sub lblFileName_Click(sender As Object, e As EventArgs) Handles lblFileName.Click

        OpenFileEvent()

    End Sub
    Private Sub lblFileDetails_Click(sender As Object, e As EventArgs) Handles lblFileDetails.Click

        OpenFileEvent()

    End Sub
    Private Sub lblModified_Click(sender As Object, e As EventArgs) Handles lblModified.Click

        OpenFileEvent()

    End Sub
    ''' <summary>
    ''' Toggles the pin instead of opening the file, since this handler does not call OpenFileEvent.
    ''' The new state and full path go to the owner, which is expected to persist or reorder the
    ''' list.
    ''' </summary>
    Private Sub pbPinned_Click(sender As Object, e As EventArgs) Handles pbPinned.Click

        'change the colour
        m_bPinned = Not m_bPinned

        'change the image
        If m_bPinned Then
            pbPinned.Image = m_pinnedImage
        Else
            pbPinned.Image = m_unpinnedImage
        End If

        'send a pin / unpin event to refresh the list / etc
        RaiseEvent PinProject(m_bPinned, m_szFilename)

    End Sub
    Private Sub pbProjectType_Click(sender As Object, e As EventArgs) Handles pbProjectType.Click

        OpenFileEvent()

    End Sub

    Private Sub RecentFileItem_Click(sender As Object, e As EventArgs) Handles Me.Click

        OpenFileEvent()

    End Sub

    ''' <summary>
    ''' Clears the hover highlight and resets the pin marker before raising the event, because the
    ''' owner may open the project or rebuild the list and the row would otherwise stay lit.
    ''' </summary>
    Private Sub OpenFileEvent()

        pbPinned.BackColor = m_BackgroundColour
        lblFileName.BackColor = m_BackgroundColour
        lblModified.BackColor = m_BackgroundColour
        pbProjectType.BackColor = m_BackgroundColour
        lblFileDetails.BackColor = m_BackgroundColour

        If m_bPinned Then
            pbPinned.Image = m_pinnedImage
        Else
            pbPinned.Image = Nothing
        End If

        pbPinned.Refresh()

        ' The path string is passed as the event's sender argument, so handlers receive the
        ' filename there rather than the control.
        RaiseEvent RecentFileItemClick(m_szFilename)

    End Sub


#End Region

#Region "ToolTips"

    ''' <summary>
    ''' Only sets the title; the text comes from the SetToolTip call in each hover handler.
    ''' </summary>
    Private Sub ShowTooltip()

        ToolTip1.ToolTipTitle = "Project Information"

    End Sub

    ''' <summary>
    ''' Only the name and folder labels show the tooltip, and each hover re-registers the current
    ''' m_szTooltip text.
    ''' </summary>
    Private Sub lblFileName_MouseHover(sender As Object, e As EventArgs) Handles lblFileName.MouseHover

        ShowTooltip()
        ToolTip1.SetToolTip(lblFileName, m_szTooltip)

    End Sub

    Private Sub lblFileDetails_MouseHover(sender As Object, e As EventArgs) Handles lblFileDetails.MouseHover

        ShowTooltip()
        ToolTip1.SetToolTip(lblFileDetails, m_szTooltip)

    End Sub

#End Region

#Region "ContextMenus"

    ''' <summary>
    ''' Makes the menu text reflect the current pinned state each time the menu opens.
    ''' </summary>
    Private Sub cmItem_Opening(sender As Object, e As CancelEventArgs) Handles cmItem.Opening

        If m_bPinned Then
            FileToolStripMenuItem.Text = "Unpin file"
            Return
        End If

        FileToolStripMenuItem.Text = "Pin file"

    End Sub

    ''' <summary>
    ''' Same toggle and event as clicking the pin marker, so both paths keep m_bPinned and the image
    ''' in step.
    ''' </summary>
    Private Sub FileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileToolStripMenuItem.Click
        'change the colour
        m_bPinned = Not m_bPinned

        'change the image
        If m_bPinned Then
            pbPinned.Image = m_pinnedImage
        Else
            pbPinned.Image = m_unpinnedImage
        End If

        'send a pin / unpin event to refresh the list / etc
        RaiseEvent PinProject(m_bPinned, m_szFilename)

    End Sub

    Private Sub OpenFileLocationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenFileLocationToolStripMenuItem.Click
        ' This opens the project folder in windows explorer
        ' The path taken is the stored full project path, removing the filename first
        Try
            ' Starting a process on a folder path opens it in the shell's file browser. A
            ' Win32Exception is swallowed, so a failure shows nothing to the user.
            Process.Start(System.IO.Path.GetDirectoryName(m_szFilename))
        Catch win32Exception As System.ComponentModel.Win32Exception
            ' A Win32Exception could be a result of cancelling the 
            ' User Account Control (UAC) dialog if it occurs.
        End Try

    End Sub

    Private Sub CopyPathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyPathToolStripMenuItem.Click

        Try
            ' Copies the folder, not the full file path. Any exception, such as a busy clipboard,
            ' is ignored without notice.
            My.Computer.Clipboard.SetText(System.IO.Path.GetDirectoryName(m_szFilename))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub RemoveFromListToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

#End Region

End Class
