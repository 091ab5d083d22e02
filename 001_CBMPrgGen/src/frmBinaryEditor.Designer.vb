<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBinaryEditor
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
        Me.pnlTools = New System.Windows.Forms.Panel()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSaveAs = New System.Windows.Forms.Button()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.dgBytes = New System.Windows.Forms.DataGridView()
        Me.pnlTools.SuspendLayout()
        CType(Me.dgBytes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTools
        '
        Me.pnlTools.Controls.Add(Me.btnOpen)
        Me.pnlTools.Controls.Add(Me.btnSave)
        Me.pnlTools.Controls.Add(Me.btnSaveAs)
        Me.pnlTools.Controls.Add(Me.lblFile)
        Me.pnlTools.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTools.Name = "pnlTools"
        Me.pnlTools.Size = New System.Drawing.Size(640, 32)
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(6, 4)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen.Text = "Open..."
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(87, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.Text = "Save"
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Location = New System.Drawing.Point(168, 4)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveAs.Text = "Save As..."
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(252, 9)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Text = ""
        '
        'dgBytes
        '
        Me.dgBytes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgBytes.VirtualMode = True
        Me.dgBytes.AllowUserToAddRows = False
        Me.dgBytes.AllowUserToDeleteRows = False
        Me.dgBytes.AllowUserToResizeRows = False
        Me.dgBytes.RowHeadersVisible = False
        Me.dgBytes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgBytes.Name = "dgBytes"
        '
        'frmBinaryEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 460)
        Me.Controls.Add(Me.dgBytes)
        Me.Controls.Add(Me.pnlTools)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmBinaryEditor"
        Me.Text = "Hex Editor"
        Me.pnlTools.ResumeLayout(False)
        Me.pnlTools.PerformLayout()
        CType(Me.dgBytes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlTools As System.Windows.Forms.Panel
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents dgBytes As System.Windows.Forms.DataGridView
End Class
