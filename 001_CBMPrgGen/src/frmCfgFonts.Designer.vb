<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCfgFonts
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
        Me.chkMonoFonts = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFontSize = New System.Windows.Forms.TextBox()
        Me.txtFontName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtMemFontSize = New System.Windows.Forms.TextBox()
        Me.txtMemFontName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnMemFont = New System.Windows.Forms.Button()
        Me.SourceFontDialog = New System.Windows.Forms.FontDialog()
        Me.MemFontDialog = New System.Windows.Forms.FontDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkMonoFonts)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 407)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Font Options"
        '
        'chkMonoFonts
        '
        Me.chkMonoFonts.AutoSize = True
        Me.chkMonoFonts.Location = New System.Drawing.Point(17, 30)
        Me.chkMonoFonts.Name = "chkMonoFonts"
        Me.chkMonoFonts.Size = New System.Drawing.Size(160, 17)
        Me.chkMonoFonts.TabIndex = 10
        Me.chkMonoFonts.Text = "Use only mono-spaced fonts"
        Me.chkMonoFonts.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFontSize)
        Me.GroupBox2.Controls.Add(Me.txtFontName)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.btnFont)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 129)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(388, 70)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Source Font"
        '
        'txtFontSize
        '
        Me.txtFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtFontSize.Location = New System.Drawing.Point(263, 33)
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.ReadOnly = True
        Me.txtFontSize.Size = New System.Drawing.Size(35, 20)
        Me.txtFontSize.TabIndex = 4
        '
        'txtFontName
        '
        Me.txtFontName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFontName.Location = New System.Drawing.Point(10, 33)
        Me.txtFontName.Name = "txtFontName"
        Me.txtFontName.ReadOnly = True
        Me.txtFontName.Size = New System.Drawing.Size(245, 20)
        Me.txtFontName.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Size"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name"
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(304, 31)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(75, 23)
        Me.btnFont.TabIndex = 0
        Me.btnFont.Text = "Change..."
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtMemFontSize)
        Me.GroupBox3.Controls.Add(Me.txtMemFontName)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.btnMemFont)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 53)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(388, 70)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Memory/Preview/Disassembler Font"
        '
        'txtMemFontSize
        '
        Me.txtMemFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemFontSize.Location = New System.Drawing.Point(263, 33)
        Me.txtMemFontSize.Name = "txtMemFontSize"
        Me.txtMemFontSize.ReadOnly = True
        Me.txtMemFontSize.Size = New System.Drawing.Size(35, 20)
        Me.txtMemFontSize.TabIndex = 4
        '
        'txtMemFontName
        '
        Me.txtMemFontName.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemFontName.Location = New System.Drawing.Point(10, 33)
        Me.txtMemFontName.Name = "txtMemFontName"
        Me.txtMemFontName.ReadOnly = True
        Me.txtMemFontName.Size = New System.Drawing.Size(245, 20)
        Me.txtMemFontName.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(260, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Size"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Name"
        '
        'btnMemFont
        '
        Me.btnMemFont.Location = New System.Drawing.Point(304, 31)
        Me.btnMemFont.Name = "btnMemFont"
        Me.btnMemFont.Size = New System.Drawing.Size(75, 23)
        Me.btnMemFont.TabIndex = 0
        Me.btnMemFont.Text = "Change..."
        Me.btnMemFont.UseVisualStyleBackColor = True
        '
        'frmCfgFonts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(535, 438)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmCfgFonts"
        Me.Text = "frmCfgFonts"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMemFontSize As System.Windows.Forms.TextBox
    Friend WithEvents txtMemFontName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnMemFont As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFontSize As System.Windows.Forms.TextBox
    Friend WithEvents txtFontName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents SourceFontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents MemFontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents chkMonoFonts As System.Windows.Forms.CheckBox
End Class
