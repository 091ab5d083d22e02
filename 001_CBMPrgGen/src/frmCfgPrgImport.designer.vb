<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCfgPrgImport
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
        Me.chkConvertSpaces = New System.Windows.Forms.CheckBox()
        Me.chkImportAsUpper = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkImportAsUpper)
        Me.GroupBox1.Controls.Add(Me.chkConvertSpaces)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 407)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = ".prg Import Options"
        '
        'chkConvertSpaces
        '
        Me.chkConvertSpaces.AutoSize = True
        Me.chkConvertSpaces.Location = New System.Drawing.Point(15, 36)
        Me.chkConvertSpaces.Name = "chkConvertSpaces"
        Me.chkConvertSpaces.Size = New System.Drawing.Size(266, 17)
        Me.chkConvertSpaces.TabIndex = 0
        Me.chkConvertSpaces.Text = "Convert multiple spaces to '{space * n}' style codes"
        Me.chkConvertSpaces.UseVisualStyleBackColor = True
        '
        'chkImportAsUpper
        '
        Me.chkImportAsUpper.AutoSize = True
        Me.chkImportAsUpper.Location = New System.Drawing.Point(15, 59)
        Me.chkImportAsUpper.Name = "chkImportAsUpper"
        Me.chkImportAsUpper.Size = New System.Drawing.Size(176, 17)
        Me.chkImportAsUpper.TabIndex = 1
        Me.chkImportAsUpper.Text = "Convert keywords to uppercase"
        Me.chkImportAsUpper.UseVisualStyleBackColor = True
        '
        'frmCfgPrgImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(533, 432)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmCfgPrgImport"
        Me.Text = "frmCfgPrgImport"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkConvertSpaces As System.Windows.Forms.CheckBox
    Friend WithEvents chkImportAsUpper As System.Windows.Forms.CheckBox
End Class
