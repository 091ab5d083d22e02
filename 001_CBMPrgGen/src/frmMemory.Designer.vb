<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemory
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.btnGoto = New System.Windows.Forms.Button()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.lstMemory = New System.Windows.Forms.ListBox()
        Me.components = New System.ComponentModel.Container()
        Me.tmrUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTools
        '
        Me.pnlTools.Controls.Add(Me.Label1)
        Me.pnlTools.Controls.Add(Me.txtAddress)
        Me.pnlTools.Controls.Add(Me.btnGoto)
        Me.pnlTools.Controls.Add(Me.btnFind)
        Me.pnlTools.Controls.Add(Me.btnSet)
        Me.pnlTools.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTools.Name = "pnlTools"
        Me.pnlTools.Size = New System.Drawing.Size(560, 32)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Address:"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(60, 6)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(70, 20)
        '
        'btnGoto
        '
        Me.btnGoto.Location = New System.Drawing.Point(136, 4)
        Me.btnGoto.Name = "btnGoto"
        Me.btnGoto.Size = New System.Drawing.Size(60, 23)
        Me.btnGoto.Text = "Go to"
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(202, 4)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(60, 23)
        Me.btnFind.Text = "Find..."
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(268, 4)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(60, 23)
        Me.btnSet.Text = "Set..."
        '
        'lstMemory
        '
        Me.lstMemory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMemory.IntegralHeight = False
        Me.lstMemory.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMemory.Name = "lstMemory"
        '
        'tmrUpdate
        '
        Me.tmrUpdate.Interval = 500
        '
        'frmMemory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 420)
        Me.Controls.Add(Me.lstMemory)
        Me.Controls.Add(Me.pnlTools)
        Me.Name = "frmMemory"
        Me.Text = "Memory"
        Me.pnlTools.ResumeLayout(False)
        Me.pnlTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlTools As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnGoto As System.Windows.Forms.Button
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents lstMemory As System.Windows.Forms.ListBox
    Friend WithEvents tmrUpdate As System.Windows.Forms.Timer
End Class
