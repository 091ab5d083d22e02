''' <summary>
''' Shows the emulator's watch list in a text box, with a context menu to add or remove watches and
''' to switch between byte and word display. All of this is passed to the parent object given to the
''' constructor: its AddWatch, and its oEMU member's RemoveWatch, ShowWatchList and Watches. Because
''' the parent is typed Object, these calls are late-bound. The byte/word choice is read from
''' settings on load and written back on closing, but it is not saved here.
''' </summary>
Public Class frmWatches

    ''' <summary>
    ''' Late-bound parent, set by the constructor. Every menu action reaches the emulator through
    ''' it.
    ''' </summary>
    Dim m_oParent As Object

    Public Sub New(objParent As Object)
        InitializeComponent()
        m_oParent = objParent
    End Sub

    Private Sub frmWatches_Load(sender As Object, e As EventArgs) Handles Me.Load
        ShowAsBytesToolStripMenuItemWatches.Checked = Not My.Settings.cfgDbgShowWatchAsWords
        ShowAsWordsToolStripMenuItemWatches.Checked = My.Settings.cfgDbgShowWatchAsWords
        txtWatchList.SelectionLength = 0
    End Sub

    Private Sub AddWatchToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles AddWatchToolStripMenuItem2.Click
        m_oParent.AddWatch()
    End Sub

    Private Sub RemoveWatchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveWatchToolStripMenuItem.Click
        Try
            ' Works on the line holding the caret, not on any selection range.
            Dim i = txtWatchList.GetLineFromCharIndex(txtWatchList.SelectionStart)
            Dim items() As String = txtWatchList.Lines
            Dim sWatch As String = items(i)
            Dim idx = sWatch.IndexOf(":")
            ' Takes the first four characters after the first colon as a hex address. A line whose
            ' text after the colon begins "C000" gives 49152.
            Dim nAddress As Integer = Convert.ToInt32(Strings.Left(sWatch.Remove(0, idx + 1), 4), 16)
            m_oParent.oEMU.RemoveWatch(nAddress)
            ' Rebuilds the list in the current display mode after the removal.
            txtWatchList.Text = m_oParent.oEMU.ShowWatchList(ShowAsWordsToolStripMenuItemWatches.Checked)
            txtWatchList.SelectionLength = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowAsBytesToolStripMenuItemWatches_Click(sender As Object, e As EventArgs) Handles ShowAsBytesToolStripMenuItemWatches.Click
        ' The two display items act as a radio pair.
        ShowAsBytesToolStripMenuItemWatches.Checked = True
        ShowAsWordsToolStripMenuItemWatches.Checked = False
        txtWatchList.Text = m_oParent.oEMU.ShowWatchList(False)
    End Sub

    Private Sub ShowAsWordsToolStripMenuItemWatches_Click(sender As Object, e As EventArgs) Handles ShowAsWordsToolStripMenuItemWatches.Click
        ShowAsBytesToolStripMenuItemWatches.Checked = False
        ShowAsWordsToolStripMenuItemWatches.Checked = True
        txtWatchList.Text = m_oParent.oEMU.ShowWatchList(True)
    End Sub

    Private Sub ContextMenuStripWatches_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripWatches.Opening
        ' Remove is offered only while the emulator reports at least one watch.
        If m_oParent.oEMU.Watches > 0 Then
            RemoveWatchToolStripMenuItem.Enabled = True
        Else
            RemoveWatchToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub frmWatches_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stored as a "show as words" flag, so it is the opposite of the bytes item.
        My.Settings.cfgDbgShowWatchAsWords = Not (ShowAsBytesToolStripMenuItemWatches.Checked)
    End Sub

End Class
