''' <summary>
''' The debugger's stack window: the stack from the emulator's ShowStack, as bytes or as words.
''' </summary>
Public Class frmStack
    Inherits System.Windows.Forms.Form

    Public txtStack As New TextBox
    Public ShowAsBytesToolStripMenuItemStack As New ToolStripMenuItem("Show as bytes")
    Public ShowAsWordsToolStripMenuItemStack As New ToolStripMenuItem("Show as words")
    Private WithEvents ContextMenuStripStack As New ContextMenuStrip

    ''' <summary>
    ''' Late-bound, so oEMU is looked up on the debugger at run time.
    ''' </summary>
    Private m_oParent As Object

    ''' <summary>
    ''' objParent is used late-bound, so it must expose an oEMU member whose ShowStack takes a
    ''' Boolean (True for words) and returns the text shown; a missing member fails only at run
    ''' time, on the first menu click.
    ''' </summary>
    Public Sub New(objParent As Object)
        m_oParent = objParent
        Text = "Stack"
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(200, 200)

        ' The menu is attached to the text box, so right-clicking the stack text offers the two
        ' display modes.
        ContextMenuStripStack.Items.AddRange(New ToolStripItem() {ShowAsBytesToolStripMenuItemStack, ShowAsWordsToolStripMenuItemStack})
        txtStack.Multiline = True
        txtStack.ReadOnly = True
        txtStack.ScrollBars = ScrollBars.Vertical
        txtStack.Font = New Font("Courier New", 9.0!)
        txtStack.Dock = DockStyle.Fill
        txtStack.ContextMenuStrip = ContextMenuStripStack
        Controls.Add(txtStack)

        ' Both items start from the saved setting with opposite checks, so one mode is shown as
        ' current.
        ShowAsBytesToolStripMenuItemStack.Checked = Not My.Settings.cfgDbgShowStackAsWords
        ShowAsWordsToolStripMenuItemStack.Checked = My.Settings.cfgDbgShowStackAsWords
        AddHandler ShowAsBytesToolStripMenuItemStack.Click, AddressOf ShowAsBytes_Click
        AddHandler ShowAsWordsToolStripMenuItemStack.Click, AddressOf ShowAsWords_Click
    End Sub

    ''' <summary>
    ''' Each menu handler sets the checks, stores the choice in cfgDbgShowStackAsWords for the next
    ''' window, then reloads the text from the emulator in the chosen mode.
    ''' </summary>
    Private Sub ShowAsBytes_Click(sender As Object, e As EventArgs)
        ShowAsBytesToolStripMenuItemStack.Checked = True
        ShowAsWordsToolStripMenuItemStack.Checked = False
        My.Settings.cfgDbgShowStackAsWords = False
        txtStack.Text = m_oParent.oEMU.ShowStack(False)
    End Sub

    Private Sub ShowAsWords_Click(sender As Object, e As EventArgs)
        ShowAsBytesToolStripMenuItemStack.Checked = False
        ShowAsWordsToolStripMenuItemStack.Checked = True
        My.Settings.cfgDbgShowStackAsWords = True
        txtStack.Text = m_oParent.oEMU.ShowStack(True)
    End Sub

End Class
