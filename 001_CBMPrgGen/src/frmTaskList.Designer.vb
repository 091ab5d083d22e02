<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskList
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

    'Windows Form Designer requires the following procedure
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskList))
        Me.lvTaskList = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'lvTaskList
        '
        Me.lvTaskList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvTaskList.FullRowSelect = True
        Me.lvTaskList.Location = New System.Drawing.Point(0, 0)
        Me.lvTaskList.MultiSelect = False
        Me.lvTaskList.Name = "lvTaskList"
        Me.lvTaskList.Size = New System.Drawing.Size(292, 266)
        Me.lvTaskList.TabIndex = 0
        Me.lvTaskList.UseCompatibleStateImageBehavior = False
        Me.lvTaskList.View = System.Windows.Forms.View.Details
        '
        'frmTaskList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.lvTaskList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTaskList"
        Me.Text = "Tasks"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lvTaskList As ListView
End Class
