<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCfgEmu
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
        Me.chkRebuildSource = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optMega65 = New System.Windows.Forms.RadioButton()
        Me.optVIC208k = New System.Windows.Forms.RadioButton()
        Me.optVIC203k = New System.Windows.Forms.RadioButton()
        Me.optPETBV4 = New System.Windows.Forms.RadioButton()
        Me.optPETBV2 = New System.Windows.Forms.RadioButton()
        Me.optPlus4 = New System.Windows.Forms.RadioButton()
        Me.optC16 = New System.Windows.Forms.RadioButton()
        Me.optC128 = New System.Windows.Forms.RadioButton()
        Me.optC64 = New System.Windows.Forms.RadioButton()
        Me.optVIC20 = New System.Windows.Forms.RadioButton()
        Me.txtEmuParams = New System.Windows.Forms.TextBox()
        Me.txtDelay = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkKillEmu = New System.Windows.Forms.CheckBox()
        Me.txtEmuPath = New System.Windows.Forms.TextBox()
        Me.btnEmuPath = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAuto = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.optX16 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkRebuildSource)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.txtEmuParams)
        Me.GroupBox1.Controls.Add(Me.txtDelay)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.chkKillEmu)
        Me.GroupBox1.Controls.Add(Me.txtEmuPath)
        Me.GroupBox1.Controls.Add(Me.btnEmuPath)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtAuto)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 407)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Emulator Control Options"
        '
        'chkRebuildSource
        '
        Me.chkRebuildSource.AutoSize = True
        Me.chkRebuildSource.Location = New System.Drawing.Point(18, 319)
        Me.chkRebuildSource.Name = "chkRebuildSource"
        Me.chkRebuildSource.Size = New System.Drawing.Size(253, 17)
        Me.chkRebuildSource.TabIndex = 52
        Me.chkRebuildSource.Text = "Always rebuild source before launching emulator"
        Me.chkRebuildSource.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 225)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Emulator Parameters"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optX16)
        Me.GroupBox3.Controls.Add(Me.optMega65)
        Me.GroupBox3.Controls.Add(Me.optVIC208k)
        Me.GroupBox3.Controls.Add(Me.optVIC203k)
        Me.GroupBox3.Controls.Add(Me.optPETBV4)
        Me.GroupBox3.Controls.Add(Me.optPETBV2)
        Me.GroupBox3.Controls.Add(Me.optPlus4)
        Me.GroupBox3.Controls.Add(Me.optC16)
        Me.GroupBox3.Controls.Add(Me.optC128)
        Me.GroupBox3.Controls.Add(Me.optC64)
        Me.GroupBox3.Controls.Add(Me.optVIC20)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 20)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(466, 122)
        Me.GroupBox3.TabIndex = 51
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Target"
        '
        'optMega65
        '
        Me.optMega65.AutoSize = True
        Me.optMega65.Location = New System.Drawing.Point(6, 88)
        Me.optMega65.Name = "optMega65"
        Me.optMega65.Size = New System.Drawing.Size(64, 17)
        Me.optMega65.TabIndex = 12
        Me.optMega65.TabStop = True
        Me.optMega65.Text = "Mega65"
        Me.optMega65.UseVisualStyleBackColor = True
        '
        'optVIC208k
        '
        Me.optVIC208k.AutoSize = True
        Me.optVIC208k.Location = New System.Drawing.Point(314, 42)
        Me.optVIC208k.Name = "optVIC208k"
        Me.optVIC208k.Size = New System.Drawing.Size(136, 17)
        Me.optVIC208k.TabIndex = 11
        Me.optVIC208k.TabStop = True
        Me.optVIC208k.Text = "VIC 20 (8+K expansion)"
        Me.optVIC208k.UseVisualStyleBackColor = True
        '
        'optVIC203k
        '
        Me.optVIC203k.AutoSize = True
        Me.optVIC203k.Location = New System.Drawing.Point(168, 42)
        Me.optVIC203k.Name = "optVIC203k"
        Me.optVIC203k.Size = New System.Drawing.Size(130, 17)
        Me.optVIC203k.TabIndex = 10
        Me.optVIC203k.TabStop = True
        Me.optVIC203k.Text = "VIC 20 (3K expansion)"
        Me.optVIC203k.UseVisualStyleBackColor = True
        '
        'optPETBV4
        '
        Me.optPETBV4.AutoSize = True
        Me.optPETBV4.Location = New System.Drawing.Point(168, 65)
        Me.optPETBV4.Name = "optPETBV4"
        Me.optPETBV4.Size = New System.Drawing.Size(195, 17)
        Me.optPETBV4.TabIndex = 9
        Me.optPETBV4.TabStop = True
        Me.optPETBV4.Text = "PET BASIC V 4.0 (PET 4000, 9000)"
        Me.optPETBV4.UseVisualStyleBackColor = True
        '
        'optPETBV2
        '
        Me.optPETBV2.AutoSize = True
        Me.optPETBV2.Location = New System.Drawing.Point(6, 65)
        Me.optPETBV2.Name = "optPETBV2"
        Me.optPETBV2.Size = New System.Drawing.Size(165, 17)
        Me.optPETBV2.TabIndex = 8
        Me.optPETBV2.TabStop = True
        Me.optPETBV2.Text = "PET BASIC V 2.0 (PET 2001)"
        Me.optPETBV2.UseVisualStyleBackColor = True
        '
        'optPlus4
        '
        Me.optPlus4.AutoSize = True
        Me.optPlus4.Location = New System.Drawing.Point(248, 19)
        Me.optPlus4.Name = "optPlus4"
        Me.optPlus4.Size = New System.Drawing.Size(56, 17)
        Me.optPlus4.TabIndex = 4
        Me.optPlus4.TabStop = True
        Me.optPlus4.Text = "Plus/4"
        Me.optPlus4.UseVisualStyleBackColor = True
        '
        'optC16
        '
        Me.optC16.AutoSize = True
        Me.optC16.Location = New System.Drawing.Point(168, 19)
        Me.optC16.Name = "optC16"
        Me.optC16.Size = New System.Drawing.Size(47, 17)
        Me.optC16.TabIndex = 3
        Me.optC16.TabStop = True
        Me.optC16.Text = "C 16"
        Me.optC16.UseVisualStyleBackColor = True
        '
        'optC128
        '
        Me.optC128.AutoSize = True
        Me.optC128.Location = New System.Drawing.Point(83, 19)
        Me.optC128.Name = "optC128"
        Me.optC128.Size = New System.Drawing.Size(53, 17)
        Me.optC128.TabIndex = 2
        Me.optC128.TabStop = True
        Me.optC128.Text = "C 128"
        Me.optC128.UseVisualStyleBackColor = True
        '
        'optC64
        '
        Me.optC64.AutoSize = True
        Me.optC64.Location = New System.Drawing.Point(6, 19)
        Me.optC64.Name = "optC64"
        Me.optC64.Size = New System.Drawing.Size(47, 17)
        Me.optC64.TabIndex = 1
        Me.optC64.TabStop = True
        Me.optC64.Text = "C 64"
        Me.optC64.UseVisualStyleBackColor = True
        '
        'optVIC20
        '
        Me.optVIC20.AutoSize = True
        Me.optVIC20.Location = New System.Drawing.Point(6, 42)
        Me.optVIC20.Name = "optVIC20"
        Me.optVIC20.Size = New System.Drawing.Size(127, 17)
        Me.optVIC20.TabIndex = 0
        Me.optVIC20.TabStop = True
        Me.optVIC20.Text = "VIC 20 (Unexpanded)"
        Me.optVIC20.UseVisualStyleBackColor = True
        '
        'txtEmuParams
        '
        Me.txtEmuParams.Location = New System.Drawing.Point(130, 222)
        Me.txtEmuParams.Name = "txtEmuParams"
        Me.txtEmuParams.Size = New System.Drawing.Size(354, 20)
        Me.txtEmuParams.TabIndex = 5
        '
        'txtDelay
        '
        Me.txtDelay.Location = New System.Drawing.Point(47, 282)
        Me.txtDelay.Name = "txtDelay"
        Me.txtDelay.Size = New System.Drawing.Size(40, 20)
        Me.txtDelay.TabIndex = 43
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(93, 285)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 13)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "second(s) before launching"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 285)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "Wait"
        '
        'chkKillEmu
        '
        Me.chkKillEmu.AutoSize = True
        Me.chkKillEmu.Location = New System.Drawing.Point(18, 257)
        Me.chkKillEmu.Name = "chkKillEmu"
        Me.chkKillEmu.Size = New System.Drawing.Size(199, 17)
        Me.chkKillEmu.TabIndex = 47
        Me.chkKillEmu.Text = "Close emulator if it's already running?"
        Me.chkKillEmu.UseVisualStyleBackColor = True
        '
        'txtEmuPath
        '
        Me.txtEmuPath.Location = New System.Drawing.Point(18, 161)
        Me.txtEmuPath.Name = "txtEmuPath"
        Me.txtEmuPath.Size = New System.Drawing.Size(382, 20)
        Me.txtEmuPath.TabIndex = 37
        '
        'btnEmuPath
        '
        Me.btnEmuPath.Location = New System.Drawing.Point(409, 158)
        Me.btnEmuPath.Name = "btnEmuPath"
        Me.btnEmuPath.Size = New System.Drawing.Size(75, 23)
        Me.btnEmuPath.TabIndex = 38
        Me.btnEmuPath.Text = "Browse..."
        Me.btnEmuPath.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Emulator and path"
        '
        'txtAuto
        '
        Me.txtAuto.Location = New System.Drawing.Point(211, 190)
        Me.txtAuto.Name = "txtAuto"
        Me.txtAuto.ReadOnly = True
        Me.txtAuto.Size = New System.Drawing.Size(189, 20)
        Me.txtAuto.TabIndex = 41
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(92, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 13)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Autolaunch .prg Name"
        '
        'optX16
        '
        Me.optX16.AutoSize = True
        Me.optX16.Location = New System.Drawing.Point(168, 88)
        Me.optX16.Name = "optX16"
        Me.optX16.Size = New System.Drawing.Size(103, 17)
        Me.optX16.TabIndex = 13
        Me.optX16.TabStop = True
        Me.optX16.Text = "Commander X16"
        Me.optX16.UseVisualStyleBackColor = True
        '
        'frmCfgEmu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 427)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmCfgEmu"
        Me.Text = "frmCfgEmu"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEmuParams As System.Windows.Forms.TextBox
    Friend WithEvents txtDelay As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkKillEmu As System.Windows.Forms.CheckBox
    Friend WithEvents txtEmuPath As System.Windows.Forms.TextBox
    Friend WithEvents btnEmuPath As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAuto As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optC64 As System.Windows.Forms.RadioButton
    Friend WithEvents optVIC20 As System.Windows.Forms.RadioButton
    Friend WithEvents optC128 As System.Windows.Forms.RadioButton
    Friend WithEvents optPlus4 As System.Windows.Forms.RadioButton
    Friend WithEvents optC16 As System.Windows.Forms.RadioButton
    Friend WithEvents optPETBV4 As System.Windows.Forms.RadioButton
    Friend WithEvents optPETBV2 As System.Windows.Forms.RadioButton
    Friend WithEvents optVIC203k As System.Windows.Forms.RadioButton
    Friend WithEvents optVIC208k As System.Windows.Forms.RadioButton
    Friend WithEvents chkRebuildSource As System.Windows.Forms.CheckBox
    Friend WithEvents optMega65 As System.Windows.Forms.RadioButton
    Friend WithEvents optX16 As System.Windows.Forms.RadioButton
End Class
