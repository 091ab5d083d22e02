<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRecentFileItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.lblFileDetails = New System.Windows.Forms.Label()
        Me.lblModified = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbPinned = New System.Windows.Forms.PictureBox()
        Me.pbProjectType = New System.Windows.Forms.PictureBox()
        Me.cmItem.SuspendLayout()
        CType(Me.pbPinned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbProjectType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFileName
        '
        Me.lblFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName.Location = New System.Drawing.Point(39, 7)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(175, 22)
        Me.lblFileName.TabIndex = 1
        Me.lblFileName.Text = "Label1"
        '
        'lblFileDetails
        '
        Me.lblFileDetails.Location = New System.Drawing.Point(39, 24)
        Me.lblFileDetails.Name = "lblFileDetails"
        Me.lblFileDetails.Size = New System.Drawing.Size(307, 14)
        Me.lblFileDetails.TabIndex = 5
        Me.lblFileDetails.Text = "Label2"
        '
        'lblModified
        '
        Me.lblModified.Location = New System.Drawing.Point(220, 7)
        Me.lblModified.Name = "lblModified"
        Me.lblModified.Size = New System.Drawing.Size(133, 15)
        Me.lblModified.TabIndex = 6
        Me.lblModified.Text = "23/07/2021 12:00"
        Me.lblModified.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmItem
        '
        Me.cmItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OpenFileLocationToolStripMenuItem, Me.CopyPathToolStripMenuItem})
        Me.cmItem.Name = "cmItem"
        Me.cmItem.Size = New System.Drawing.Size(174, 70)
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenFileLocationToolStripMenuItem
        '
        Me.OpenFileLocationToolStripMenuItem.Name = "OpenFileLocationToolStripMenuItem"
        Me.OpenFileLocationToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.OpenFileLocationToolStripMenuItem.Text = "Open Project Location"
        '
        'CopyPathToolStripMenuItem
        '
        Me.CopyPathToolStripMenuItem.Name = "CopyPathToolStripMenuItem"
        Me.CopyPathToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.CopyPathToolStripMenuItem.Text = "Copy Path"
        '
        'pbPinned
        '
        Me.pbPinned.Location = New System.Drawing.Point(358, 7)
        Me.pbPinned.Name = "pbPinned"
        Me.pbPinned.Size = New System.Drawing.Size(30, 30)
        Me.pbPinned.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbPinned.TabIndex = 4
        Me.pbPinned.TabStop = False
        '
        'pbProjectType
        '
        Me.pbProjectType.Location = New System.Drawing.Point(3, 7)
        Me.pbProjectType.Name = "pbProjectType"
        Me.pbProjectType.Size = New System.Drawing.Size(32, 32)
        Me.pbProjectType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbProjectType.TabIndex = 3
        Me.pbProjectType.TabStop = False
        '
        'ctlRecentFileItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ContextMenuStrip = Me.cmItem
        Me.Controls.Add(Me.lblModified)
        Me.Controls.Add(Me.lblFileDetails)
        Me.Controls.Add(Me.pbPinned)
        Me.Controls.Add(Me.pbProjectType)
        Me.Controls.Add(Me.lblFileName)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ctlRecentFileItem"
        Me.Size = New System.Drawing.Size(393, 46)
        Me.cmItem.ResumeLayout(False)
        CType(Me.pbPinned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbProjectType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFileName As Label
    Friend WithEvents pbProjectType As PictureBox
    Friend WithEvents pbPinned As PictureBox
    Friend WithEvents lblFileDetails As Label
    Friend WithEvents lblModified As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmItem As ContextMenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenFileLocationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CopyPathToolStripMenuItem As ToolStripMenuItem
End Class
