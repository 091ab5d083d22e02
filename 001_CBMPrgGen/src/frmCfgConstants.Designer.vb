<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCfgConstants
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteCst = New System.Windows.Forms.Button()
        Me.btnAddCst = New System.Windows.Forms.Button()
        Me.dgConstants = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgConstants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDeleteCst)
        Me.GroupBox1.Controls.Add(Me.btnAddCst)
        Me.GroupBox1.Controls.Add(Me.dgConstants)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 407)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "BASIC Constants"
        '
        'btnDeleteCst
        '
        Me.btnDeleteCst.Location = New System.Drawing.Point(423, 369)
        Me.btnDeleteCst.Name = "btnDeleteCst"
        Me.btnDeleteCst.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteCst.TabIndex = 165
        Me.btnDeleteCst.Text = "Delete"
        Me.btnDeleteCst.UseVisualStyleBackColor = True
        '
        'btnAddCst
        '
        Me.btnAddCst.Location = New System.Drawing.Point(342, 369)
        Me.btnAddCst.Name = "btnAddCst"
        Me.btnAddCst.Size = New System.Drawing.Size(75, 23)
        Me.btnAddCst.TabIndex = 164
        Me.btnAddCst.Text = "Add"
        Me.btnAddCst.UseVisualStyleBackColor = True
        '
        'dgConstants
        '
        Me.dgConstants.AllowUserToAddRows = False
        Me.dgConstants.AllowUserToDeleteRows = False
        Me.dgConstants.AllowUserToResizeRows = False
        Me.dgConstants.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgConstants.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Description})
        Me.dgConstants.Location = New System.Drawing.Point(6, 19)
        Me.dgConstants.MultiSelect = False
        Me.dgConstants.Name = "dgConstants"
        Me.dgConstants.RowHeadersVisible = False
        Me.dgConstants.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgConstants.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgConstants.Size = New System.Drawing.Size(492, 344)
        Me.dgConstants.TabIndex = 163
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.HeaderText = "Constant"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 140
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "Value"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 70
        '
        'Description
        '
        Me.Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Description.HeaderText = "Description"
        Me.Description.Name = "Description"
        Me.Description.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Description.Width = 275
        '
        'frmCfgConstants
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 435)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmCfgConstants"
        Me.Text = "frmCfgConstants"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgConstants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeleteCst As System.Windows.Forms.Button
    Friend WithEvents btnAddCst As System.Windows.Forms.Button
    Friend WithEvents dgConstants As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
