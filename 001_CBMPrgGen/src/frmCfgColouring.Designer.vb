<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCfgColouring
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
        Me.chkDirectiveItalic = New System.Windows.Forms.CheckBox()
        Me.pbDirectiveColour = New System.Windows.Forms.PictureBox()
        Me.btnChangeDirective = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkNormalItalic = New System.Windows.Forms.CheckBox()
        Me.pbENormalColour = New System.Windows.Forms.PictureBox()
        Me.btnChangeNormalColour = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pbTextColour = New System.Windows.Forms.PictureBox()
        Me.btnChangeTextColour = New System.Windows.Forms.Button()
        Me.chkUseGlobalTextColour = New System.Windows.Forms.CheckBox()
        Me.chkOpcodeItalic = New System.Windows.Forms.CheckBox()
        Me.pbOpcodeColour = New System.Windows.Forms.PictureBox()
        Me.btnChangeOpcode = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkNumberItalic = New System.Windows.Forms.CheckBox()
        Me.pbNumberColour = New System.Windows.Forms.PictureBox()
        Me.btnChangeNumber = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkKeywordItalic = New System.Windows.Forms.CheckBox()
        Me.chkCommentItalic = New System.Windows.Forms.CheckBox()
        Me.chkTextItalic = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.pbCommentColour = New System.Windows.Forms.PictureBox()
        Me.pbQuoteColour = New System.Windows.Forms.PictureBox()
        Me.btnChangeComment = New System.Windows.Forms.Button()
        Me.btnChangeQuote = New System.Windows.Forms.Button()
        Me.btnChangeRes = New System.Windows.Forms.Button()
        Me.pbResColour = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbDirectiveColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbENormalColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTextColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOpcodeColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbNumberColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCommentColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbQuoteColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbResColour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDirectiveItalic)
        Me.GroupBox1.Controls.Add(Me.pbDirectiveColour)
        Me.GroupBox1.Controls.Add(Me.btnChangeDirective)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.chkNormalItalic)
        Me.GroupBox1.Controls.Add(Me.pbENormalColour)
        Me.GroupBox1.Controls.Add(Me.btnChangeNormalColour)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.pbTextColour)
        Me.GroupBox1.Controls.Add(Me.btnChangeTextColour)
        Me.GroupBox1.Controls.Add(Me.chkUseGlobalTextColour)
        Me.GroupBox1.Controls.Add(Me.chkOpcodeItalic)
        Me.GroupBox1.Controls.Add(Me.pbOpcodeColour)
        Me.GroupBox1.Controls.Add(Me.btnChangeOpcode)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.chkNumberItalic)
        Me.GroupBox1.Controls.Add(Me.pbNumberColour)
        Me.GroupBox1.Controls.Add(Me.btnChangeNumber)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.chkKeywordItalic)
        Me.GroupBox1.Controls.Add(Me.chkCommentItalic)
        Me.GroupBox1.Controls.Add(Me.chkTextItalic)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnReset)
        Me.GroupBox1.Controls.Add(Me.pbCommentColour)
        Me.GroupBox1.Controls.Add(Me.pbQuoteColour)
        Me.GroupBox1.Controls.Add(Me.btnChangeComment)
        Me.GroupBox1.Controls.Add(Me.btnChangeQuote)
        Me.GroupBox1.Controls.Add(Me.btnChangeRes)
        Me.GroupBox1.Controls.Add(Me.pbResColour)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 407)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Syntax Highlighting Options"
        '
        'chkDirectiveItalic
        '
        Me.chkDirectiveItalic.AutoSize = True
        Me.chkDirectiveItalic.Location = New System.Drawing.Point(408, 192)
        Me.chkDirectiveItalic.Name = "chkDirectiveItalic"
        Me.chkDirectiveItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkDirectiveItalic.TabIndex = 33
        Me.chkDirectiveItalic.Text = "Italic"
        Me.chkDirectiveItalic.UseVisualStyleBackColor = True
        '
        'pbDirectiveColour
        '
        Me.pbDirectiveColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbDirectiveColour.Location = New System.Drawing.Point(264, 188)
        Me.pbDirectiveColour.Name = "pbDirectiveColour"
        Me.pbDirectiveColour.Size = New System.Drawing.Size(48, 23)
        Me.pbDirectiveColour.TabIndex = 32
        Me.pbDirectiveColour.TabStop = False
        '
        'btnChangeDirective
        '
        Me.btnChangeDirective.Location = New System.Drawing.Point(327, 188)
        Me.btnChangeDirective.Name = "btnChangeDirective"
        Me.btnChangeDirective.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeDirective.TabIndex = 31
        Me.btnChangeDirective.Text = "Change..."
        Me.btnChangeDirective.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 193)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(105, 13)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Assembler Directives"
        '
        'chkNormalItalic
        '
        Me.chkNormalItalic.AutoSize = True
        Me.chkNormalItalic.Enabled = False
        Me.chkNormalItalic.Location = New System.Drawing.Point(408, 223)
        Me.chkNormalItalic.Name = "chkNormalItalic"
        Me.chkNormalItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkNormalItalic.TabIndex = 29
        Me.chkNormalItalic.Text = "Italic"
        Me.chkNormalItalic.UseVisualStyleBackColor = True
        Me.chkNormalItalic.Visible = False
        '
        'pbENormalColour
        '
        Me.pbENormalColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbENormalColour.Location = New System.Drawing.Point(264, 219)
        Me.pbENormalColour.Name = "pbENormalColour"
        Me.pbENormalColour.Size = New System.Drawing.Size(48, 23)
        Me.pbENormalColour.TabIndex = 28
        Me.pbENormalColour.TabStop = False
        '
        'btnChangeNormalColour
        '
        Me.btnChangeNormalColour.Location = New System.Drawing.Point(327, 219)
        Me.btnChangeNormalColour.Name = "btnChangeNormalColour"
        Me.btnChangeNormalColour.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeNormalColour.TabIndex = 27
        Me.btnChangeNormalColour.Text = "Change..."
        Me.btnChangeNormalColour.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 224)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Everything else"
        '
        'pbTextColour
        '
        Me.pbTextColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbTextColour.Location = New System.Drawing.Point(264, 250)
        Me.pbTextColour.Name = "pbTextColour"
        Me.pbTextColour.Size = New System.Drawing.Size(48, 23)
        Me.pbTextColour.TabIndex = 25
        Me.pbTextColour.TabStop = False
        '
        'btnChangeTextColour
        '
        Me.btnChangeTextColour.Location = New System.Drawing.Point(327, 250)
        Me.btnChangeTextColour.Name = "btnChangeTextColour"
        Me.btnChangeTextColour.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeTextColour.TabIndex = 24
        Me.btnChangeTextColour.Text = "Change..."
        Me.btnChangeTextColour.UseVisualStyleBackColor = True
        '
        'chkUseGlobalTextColour
        '
        Me.chkUseGlobalTextColour.AutoSize = True
        Me.chkUseGlobalTextColour.Location = New System.Drawing.Point(16, 254)
        Me.chkUseGlobalTextColour.Name = "chkUseGlobalTextColour"
        Me.chkUseGlobalTextColour.Size = New System.Drawing.Size(128, 17)
        Me.chkUseGlobalTextColour.TabIndex = 23
        Me.chkUseGlobalTextColour.Text = "Use global text colour"
        Me.chkUseGlobalTextColour.UseVisualStyleBackColor = True
        '
        'chkOpcodeItalic
        '
        Me.chkOpcodeItalic.AutoSize = True
        Me.chkOpcodeItalic.Location = New System.Drawing.Point(408, 161)
        Me.chkOpcodeItalic.Name = "chkOpcodeItalic"
        Me.chkOpcodeItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkOpcodeItalic.TabIndex = 22
        Me.chkOpcodeItalic.Text = "Italic"
        Me.chkOpcodeItalic.UseVisualStyleBackColor = True
        '
        'pbOpcodeColour
        '
        Me.pbOpcodeColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbOpcodeColour.Location = New System.Drawing.Point(264, 157)
        Me.pbOpcodeColour.Name = "pbOpcodeColour"
        Me.pbOpcodeColour.Size = New System.Drawing.Size(48, 23)
        Me.pbOpcodeColour.TabIndex = 21
        Me.pbOpcodeColour.TabStop = False
        '
        'btnChangeOpcode
        '
        Me.btnChangeOpcode.Location = New System.Drawing.Point(327, 157)
        Me.btnChangeOpcode.Name = "btnChangeOpcode"
        Me.btnChangeOpcode.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeOpcode.TabIndex = 20
        Me.btnChangeOpcode.Text = "Change..."
        Me.btnChangeOpcode.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 162)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(163, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Unpublished Assembler Opcodes"
        '
        'chkNumberItalic
        '
        Me.chkNumberItalic.AutoSize = True
        Me.chkNumberItalic.Location = New System.Drawing.Point(408, 130)
        Me.chkNumberItalic.Name = "chkNumberItalic"
        Me.chkNumberItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkNumberItalic.TabIndex = 18
        Me.chkNumberItalic.Text = "Italic"
        Me.chkNumberItalic.UseVisualStyleBackColor = True
        '
        'pbNumberColour
        '
        Me.pbNumberColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbNumberColour.Location = New System.Drawing.Point(264, 126)
        Me.pbNumberColour.Name = "pbNumberColour"
        Me.pbNumberColour.Size = New System.Drawing.Size(48, 23)
        Me.pbNumberColour.TabIndex = 17
        Me.pbNumberColour.TabStop = False
        '
        'btnChangeNumber
        '
        Me.btnChangeNumber.Location = New System.Drawing.Point(327, 126)
        Me.btnChangeNumber.Name = "btnChangeNumber"
        Me.btnChangeNumber.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeNumber.TabIndex = 16
        Me.btnChangeNumber.Text = "Change..."
        Me.btnChangeNumber.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Numbers"
        '
        'chkKeywordItalic
        '
        Me.chkKeywordItalic.AutoSize = True
        Me.chkKeywordItalic.Location = New System.Drawing.Point(408, 34)
        Me.chkKeywordItalic.Name = "chkKeywordItalic"
        Me.chkKeywordItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkKeywordItalic.TabIndex = 14
        Me.chkKeywordItalic.Text = "Italic"
        Me.chkKeywordItalic.UseVisualStyleBackColor = True
        '
        'chkCommentItalic
        '
        Me.chkCommentItalic.AutoSize = True
        Me.chkCommentItalic.Location = New System.Drawing.Point(408, 99)
        Me.chkCommentItalic.Name = "chkCommentItalic"
        Me.chkCommentItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkCommentItalic.TabIndex = 13
        Me.chkCommentItalic.Text = "Italic"
        Me.chkCommentItalic.UseVisualStyleBackColor = True
        '
        'chkTextItalic
        '
        Me.chkTextItalic.AutoSize = True
        Me.chkTextItalic.Location = New System.Drawing.Point(408, 69)
        Me.chkTextItalic.Name = "chkTextItalic"
        Me.chkTextItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkTextItalic.TabIndex = 12
        Me.chkTextItalic.Text = "Italic"
        Me.chkTextItalic.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 283)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(451, 28)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Note: The current project must be closed and reopened for these changes to take ef" & _
    "fect."
        Me.Label4.Visible = False
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(16, 320)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(75, 23)
        Me.btnReset.TabIndex = 10
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'pbCommentColour
        '
        Me.pbCommentColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbCommentColour.Location = New System.Drawing.Point(264, 95)
        Me.pbCommentColour.Name = "pbCommentColour"
        Me.pbCommentColour.Size = New System.Drawing.Size(48, 23)
        Me.pbCommentColour.TabIndex = 9
        Me.pbCommentColour.TabStop = False
        '
        'pbQuoteColour
        '
        Me.pbQuoteColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbQuoteColour.Location = New System.Drawing.Point(264, 64)
        Me.pbQuoteColour.Name = "pbQuoteColour"
        Me.pbQuoteColour.Size = New System.Drawing.Size(48, 23)
        Me.pbQuoteColour.TabIndex = 8
        Me.pbQuoteColour.TabStop = False
        '
        'btnChangeComment
        '
        Me.btnChangeComment.Location = New System.Drawing.Point(327, 95)
        Me.btnChangeComment.Name = "btnChangeComment"
        Me.btnChangeComment.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeComment.TabIndex = 7
        Me.btnChangeComment.Text = "Change..."
        Me.btnChangeComment.UseVisualStyleBackColor = True
        '
        'btnChangeQuote
        '
        Me.btnChangeQuote.Location = New System.Drawing.Point(327, 64)
        Me.btnChangeQuote.Name = "btnChangeQuote"
        Me.btnChangeQuote.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeQuote.TabIndex = 6
        Me.btnChangeQuote.Text = "Change..."
        Me.btnChangeQuote.UseVisualStyleBackColor = True
        '
        'btnChangeRes
        '
        Me.btnChangeRes.Location = New System.Drawing.Point(327, 33)
        Me.btnChangeRes.Name = "btnChangeRes"
        Me.btnChangeRes.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeRes.TabIndex = 5
        Me.btnChangeRes.Text = "Change..."
        Me.btnChangeRes.UseVisualStyleBackColor = True
        '
        'pbResColour
        '
        Me.pbResColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbResColour.Location = New System.Drawing.Point(264, 33)
        Me.pbResColour.Name = "pbResColour"
        Me.pbResColour.Size = New System.Drawing.Size(48, 23)
        Me.pbResColour.TabIndex = 4
        Me.pbResColour.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Comments (REM, ;)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Quoted Text (e.g. ""Hello World"")"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(236, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Reserved words (PRINT, POKE, LDA, STA etc.)"
        '
        'frmCfgColouring
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(530, 426)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmCfgColouring"
        Me.Text = "frmColouring"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbDirectiveColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbENormalColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTextColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOpcodeColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbNumberColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCommentColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbQuoteColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbResColour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents pbCommentColour As System.Windows.Forms.PictureBox
    Friend WithEvents pbQuoteColour As System.Windows.Forms.PictureBox
    Friend WithEvents btnChangeComment As System.Windows.Forms.Button
    Friend WithEvents btnChangeQuote As System.Windows.Forms.Button
    Friend WithEvents btnChangeRes As System.Windows.Forms.Button
    Friend WithEvents pbResColour As System.Windows.Forms.PictureBox
    Friend WithEvents chkKeywordItalic As System.Windows.Forms.CheckBox
    Friend WithEvents chkCommentItalic As System.Windows.Forms.CheckBox
    Friend WithEvents chkTextItalic As System.Windows.Forms.CheckBox
    Friend WithEvents chkNumberItalic As System.Windows.Forms.CheckBox
    Friend WithEvents pbNumberColour As System.Windows.Forms.PictureBox
    Friend WithEvents btnChangeNumber As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkOpcodeItalic As System.Windows.Forms.CheckBox
    Friend WithEvents pbOpcodeColour As System.Windows.Forms.PictureBox
    Friend WithEvents btnChangeOpcode As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pbTextColour As System.Windows.Forms.PictureBox
    Friend WithEvents btnChangeTextColour As System.Windows.Forms.Button
    Friend WithEvents chkUseGlobalTextColour As System.Windows.Forms.CheckBox
    Friend WithEvents chkNormalItalic As System.Windows.Forms.CheckBox
    Friend WithEvents pbENormalColour As System.Windows.Forms.PictureBox
    Friend WithEvents btnChangeNormalColour As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkDirectiveItalic As System.Windows.Forms.CheckBox
    Friend WithEvents pbDirectiveColour As System.Windows.Forms.PictureBox
    Friend WithEvents btnChangeDirective As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
