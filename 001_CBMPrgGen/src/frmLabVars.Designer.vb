<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLabVars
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
        Me.tcLabVars = New System.Windows.Forms.TabControl()
        Me.tpLabels = New System.Windows.Forms.TabPage()
        Me.lvLabels = New System.Windows.Forms.ListView()
        Me.colLabel = New System.Windows.Forms.ColumnHeader()
        Me.colLabelFile = New System.Windows.Forms.ColumnHeader()
        Me.colLabelLine = New System.Windows.Forms.ColumnHeader()
        Me.tpVariables = New System.Windows.Forms.TabPage()
        Me.lvVariables = New System.Windows.Forms.ListView()
        Me.colVariable = New System.Windows.Forms.ColumnHeader()
        Me.colValue = New System.Windows.Forms.ColumnHeader()
        Me.colVariableFile = New System.Windows.Forms.ColumnHeader()
        Me.colVariableLine = New System.Windows.Forms.ColumnHeader()
        Me.tcLabVars.SuspendLayout()
        Me.tpLabels.SuspendLayout()
        Me.tpVariables.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcLabVars
        '
        Me.tcLabVars.Controls.Add(Me.tpLabels)
        Me.tcLabVars.Controls.Add(Me.tpVariables)
        Me.tcLabVars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcLabVars.Location = New System.Drawing.Point(0, 0)
        Me.tcLabVars.Name = "tcLabVars"
        Me.tcLabVars.SelectedIndex = 0
        Me.tcLabVars.Size = New System.Drawing.Size(244, 444)
        Me.tcLabVars.TabIndex = 0
        '
        'tpLabels
        '
        Me.tpLabels.Controls.Add(Me.lvLabels)
        Me.tpLabels.Location = New System.Drawing.Point(4, 22)
        Me.tpLabels.Name = "tpLabels"
        Me.tpLabels.Size = New System.Drawing.Size(236, 418)
        Me.tpLabels.TabIndex = 0
        Me.tpLabels.Text = "Labels"
        Me.tpLabels.UseVisualStyleBackColor = True
        '
        'lvLabels
        '
        Me.lvLabels.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colLabel, Me.colLabelFile, Me.colLabelLine})
        Me.lvLabels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvLabels.FullRowSelect = True
        Me.lvLabels.HideSelection = False
        Me.lvLabels.Location = New System.Drawing.Point(0, 0)
        Me.lvLabels.MultiSelect = False
        Me.lvLabels.Name = "lvLabels"
        Me.lvLabels.Size = New System.Drawing.Size(236, 418)
        Me.lvLabels.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvLabels.TabIndex = 0
        Me.lvLabels.UseCompatibleStateImageBehavior = False
        Me.lvLabels.View = System.Windows.Forms.View.Details
        '
        'colLabel
        '
        Me.colLabel.Text = "Label"
        Me.colLabel.Width = 110
        '
        'colLabelFile
        '
        Me.colLabelFile.Text = "File"
        Me.colLabelFile.Width = 80
        '
        'colLabelLine
        '
        Me.colLabelLine.Text = "Line"
        Me.colLabelLine.Width = 40
        '
        'tpVariables
        '
        Me.tpVariables.Controls.Add(Me.lvVariables)
        Me.tpVariables.Location = New System.Drawing.Point(4, 22)
        Me.tpVariables.Name = "tpVariables"
        Me.tpVariables.Size = New System.Drawing.Size(236, 418)
        Me.tpVariables.TabIndex = 1
        Me.tpVariables.Text = "Variables"
        Me.tpVariables.UseVisualStyleBackColor = True
        '
        'lvVariables
        '
        Me.lvVariables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colVariable, Me.colValue, Me.colVariableFile, Me.colVariableLine})
        Me.lvVariables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvVariables.FullRowSelect = True
        Me.lvVariables.HideSelection = False
        Me.lvVariables.Location = New System.Drawing.Point(0, 0)
        Me.lvVariables.MultiSelect = False
        Me.lvVariables.Name = "lvVariables"
        Me.lvVariables.Size = New System.Drawing.Size(236, 418)
        Me.lvVariables.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvVariables.TabIndex = 0
        Me.lvVariables.UseCompatibleStateImageBehavior = False
        Me.lvVariables.View = System.Windows.Forms.View.Details
        '
        'colVariable
        '
        Me.colVariable.Text = "Variable"
        Me.colVariable.Width = 80
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 60
        '
        'colVariableFile
        '
        Me.colVariableFile.Text = "File"
        Me.colVariableFile.Width = 60
        '
        'colVariableLine
        '
        Me.colVariableLine.Text = "Line"
        Me.colVariableLine.Width = 40
        '
        'frmLabVars
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 444)
        Me.Controls.Add(Me.tcLabVars)
        Me.Name = "frmLabVars"
        Me.ShowInTaskbar = False
        Me.Text = "Project Information"
        Me.tcLabVars.ResumeLayout(False)
        Me.tpLabels.ResumeLayout(False)
        Me.tpVariables.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcLabVars As System.Windows.Forms.TabControl
    Friend WithEvents tpLabels As System.Windows.Forms.TabPage
    Friend WithEvents lvLabels As System.Windows.Forms.ListView
    Friend WithEvents colLabel As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLabelFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLabelLine As System.Windows.Forms.ColumnHeader
    Friend WithEvents tpVariables As System.Windows.Forms.TabPage
    Friend WithEvents lvVariables As System.Windows.Forms.ListView
    Friend WithEvents colVariable As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVariableFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVariableLine As System.Windows.Forms.ColumnHeader
End Class
