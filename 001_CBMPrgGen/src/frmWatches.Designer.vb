<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWatches
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWatches))
        Me.txtWatchList = New System.Windows.Forms.TextBox()
        Me.ContextMenuStripWatches = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddWatchToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveWatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowAsBytesToolStripMenuItemWatches = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAsWordsToolStripMenuItemWatches = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripWatches.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtWatchList
        '
        Me.txtWatchList.BackColor = System.Drawing.SystemColors.Window
        Me.txtWatchList.ContextMenuStrip = Me.ContextMenuStripWatches
        Me.txtWatchList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWatchList.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWatchList.Location = New System.Drawing.Point(0, 0)
        Me.txtWatchList.Multiline = True
        Me.txtWatchList.Name = "txtWatchList"
        Me.txtWatchList.ReadOnly = True
        Me.txtWatchList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWatchList.Size = New System.Drawing.Size(284, 261)
        Me.txtWatchList.TabIndex = 11
        '
        'ContextMenuStripWatches
        '
        Me.ContextMenuStripWatches.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddWatchToolStripMenuItem2, Me.ToolStripSeparator8, Me.RemoveWatchToolStripMenuItem, Me.ToolStripSeparator18, Me.ShowAsBytesToolStripMenuItemWatches, Me.ShowAsWordsToolStripMenuItemWatches})
        Me.ContextMenuStripWatches.Name = "ContextMenuStripWatches"
        Me.ContextMenuStripWatches.Size = New System.Drawing.Size(155, 104)
        '
        'AddWatchToolStripMenuItem2
        '
        Me.AddWatchToolStripMenuItem2.Name = "AddWatchToolStripMenuItem2"
        Me.AddWatchToolStripMenuItem2.Size = New System.Drawing.Size(154, 22)
        Me.AddWatchToolStripMenuItem2.Text = "Add Watch"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(151, 6)
        '
        'RemoveWatchToolStripMenuItem
        '
        Me.RemoveWatchToolStripMenuItem.Name = "RemoveWatchToolStripMenuItem"
        Me.RemoveWatchToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.RemoveWatchToolStripMenuItem.Text = "Remove Watch"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(151, 6)
        '
        'ShowAsBytesToolStripMenuItemWatches
        '
        Me.ShowAsBytesToolStripMenuItemWatches.Name = "ShowAsBytesToolStripMenuItemWatches"
        Me.ShowAsBytesToolStripMenuItemWatches.Size = New System.Drawing.Size(154, 22)
        Me.ShowAsBytesToolStripMenuItemWatches.Text = "Show as Bytes"
        '
        'ShowAsWordsToolStripMenuItemWatches
        '
        Me.ShowAsWordsToolStripMenuItemWatches.Name = "ShowAsWordsToolStripMenuItemWatches"
        Me.ShowAsWordsToolStripMenuItemWatches.Size = New System.Drawing.Size(154, 22)
        Me.ShowAsWordsToolStripMenuItemWatches.Text = "Show as Words"
        '
        'frmWatches
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtWatchList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWatches"
        Me.ShowInTaskbar = False
        Me.Text = "Watch list"
        Me.ContextMenuStripWatches.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtWatchList As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStripWatches As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddWatchToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveWatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowAsBytesToolStripMenuItemWatches As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAsWordsToolStripMenuItemWatches As System.Windows.Forms.ToolStripMenuItem
End Class
