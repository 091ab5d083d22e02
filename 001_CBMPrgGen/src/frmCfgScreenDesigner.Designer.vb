<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCfgScreenDesigner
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.optUseVKbrd = New System.Windows.Forms.RadioButton()
        Me.optUseInput = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optX16 = New System.Windows.Forms.RadioButton()
        Me.optMega65 = New System.Windows.Forms.RadioButton()
        Me.optPETBV4 = New System.Windows.Forms.RadioButton()
        Me.optPETBV2 = New System.Windows.Forms.RadioButton()
        Me.optC16 = New System.Windows.Forms.RadioButton()
        Me.optPlus4 = New System.Windows.Forms.RadioButton()
        Me.optC128 = New System.Windows.Forms.RadioButton()
        Me.optC64 = New System.Windows.Forms.RadioButton()
        Me.optVIC20 = New System.Windows.Forms.RadioButton()
        Me.txtImportColour = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtQuickSelectChars = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkLoadColoursWithCharset = New System.Windows.Forms.CheckBox()
        Me.txtSizeAdjustment = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgTargets = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboDefault = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtScreenAddress = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtAspectY = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAspectX = New System.Windows.Forms.TextBox()
        Me.optCustom = New System.Windows.Forms.RadioButton()
        Me.optNTSC = New System.Windows.Forms.RadioButton()
        Me.optPAL = New System.Windows.Forms.RadioButton()
        Me.chkAssociate = New System.Windows.Forms.CheckBox()
        Me.chkSetFocusToVKbd = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgTargets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.txtImportColour)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtQuickSelectChars)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.chkLoadColoursWithCharset)
        Me.GroupBox1.Controls.Add(Me.txtSizeAdjustment)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.dgTargets)
        Me.GroupBox1.Controls.Add(Me.cboDefault)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.chkAssociate)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 504)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Screen Editor Options"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkSetFocusToVKbd)
        Me.GroupBox5.Controls.Add(Me.optUseVKbrd)
        Me.GroupBox5.Controls.Add(Me.optUseInput)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 388)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(482, 70)
        Me.GroupBox5.TabIndex = 167
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "In text mode"
        '
        'optUseVKbrd
        '
        Me.optUseVKbrd.AutoSize = True
        Me.optUseVKbrd.Location = New System.Drawing.Point(20, 42)
        Me.optUseVKbrd.Name = "optUseVKbrd"
        Me.optUseVKbrd.Size = New System.Drawing.Size(122, 17)
        Me.optUseVKbrd.TabIndex = 1
        Me.optUseVKbrd.TabStop = True
        Me.optUseVKbrd.Text = "Use virtual keyboard"
        Me.optUseVKbrd.UseVisualStyleBackColor = True
        '
        'optUseInput
        '
        Me.optUseInput.AutoSize = True
        Me.optUseInput.Location = New System.Drawing.Point(20, 19)
        Me.optUseInput.Name = "optUseInput"
        Me.optUseInput.Size = New System.Drawing.Size(101, 17)
        Me.optUseInput.TabIndex = 0
        Me.optUseInput.TabStop = True
        Me.optUseInput.Text = "Use input dialog"
        Me.optUseInput.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optX16)
        Me.GroupBox3.Controls.Add(Me.optMega65)
        Me.GroupBox3.Controls.Add(Me.optPETBV4)
        Me.GroupBox3.Controls.Add(Me.optPETBV2)
        Me.GroupBox3.Controls.Add(Me.optC16)
        Me.GroupBox3.Controls.Add(Me.optPlus4)
        Me.GroupBox3.Controls.Add(Me.optC128)
        Me.GroupBox3.Controls.Add(Me.optC64)
        Me.GroupBox3.Controls.Add(Me.optVIC20)
        Me.GroupBox3.Location = New System.Drawing.Point(486, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(486, 80)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Target Machine"
        Me.GroupBox3.Visible = False
        '
        'optX16
        '
        Me.optX16.AutoSize = True
        Me.optX16.Location = New System.Drawing.Point(414, 25)
        Me.optX16.Name = "optX16"
        Me.optX16.Size = New System.Drawing.Size(103, 17)
        Me.optX16.TabIndex = 12
        Me.optX16.TabStop = True
        Me.optX16.Text = "Commander X16"
        Me.optX16.UseVisualStyleBackColor = True
        Me.optX16.Visible = False
        '
        'optMega65
        '
        Me.optMega65.AutoSize = True
        Me.optMega65.Location = New System.Drawing.Point(404, 48)
        Me.optMega65.Name = "optMega65"
        Me.optMega65.Size = New System.Drawing.Size(64, 17)
        Me.optMega65.TabIndex = 11
        Me.optMega65.TabStop = True
        Me.optMega65.Text = "Mega65"
        Me.optMega65.UseVisualStyleBackColor = True
        '
        'optPETBV4
        '
        Me.optPETBV4.AutoSize = True
        Me.optPETBV4.Location = New System.Drawing.Point(203, 48)
        Me.optPETBV4.Name = "optPETBV4"
        Me.optPETBV4.Size = New System.Drawing.Size(195, 17)
        Me.optPETBV4.TabIndex = 10
        Me.optPETBV4.TabStop = True
        Me.optPETBV4.Text = "PET BASIC V 4.0 (PET 4000, 9000)"
        Me.optPETBV4.UseVisualStyleBackColor = True
        '
        'optPETBV2
        '
        Me.optPETBV2.AutoSize = True
        Me.optPETBV2.Location = New System.Drawing.Point(17, 48)
        Me.optPETBV2.Name = "optPETBV2"
        Me.optPETBV2.Size = New System.Drawing.Size(165, 17)
        Me.optPETBV2.TabIndex = 9
        Me.optPETBV2.TabStop = True
        Me.optPETBV2.Text = "PET BASIC V 2.0 (PET 2001)"
        Me.optPETBV2.UseVisualStyleBackColor = True
        '
        'optC16
        '
        Me.optC16.AutoSize = True
        Me.optC16.Location = New System.Drawing.Point(102, 25)
        Me.optC16.Name = "optC16"
        Me.optC16.Size = New System.Drawing.Size(47, 17)
        Me.optC16.TabIndex = 8
        Me.optC16.TabStop = True
        Me.optC16.Text = "C 16"
        Me.optC16.UseVisualStyleBackColor = True
        '
        'optPlus4
        '
        Me.optPlus4.AutoSize = True
        Me.optPlus4.Location = New System.Drawing.Point(264, 25)
        Me.optPlus4.Name = "optPlus4"
        Me.optPlus4.Size = New System.Drawing.Size(56, 17)
        Me.optPlus4.TabIndex = 7
        Me.optPlus4.TabStop = True
        Me.optPlus4.Text = "Plus/4"
        Me.optPlus4.UseVisualStyleBackColor = True
        '
        'optC128
        '
        Me.optC128.AutoSize = True
        Me.optC128.Location = New System.Drawing.Point(181, 25)
        Me.optC128.Name = "optC128"
        Me.optC128.Size = New System.Drawing.Size(53, 17)
        Me.optC128.TabIndex = 6
        Me.optC128.TabStop = True
        Me.optC128.Text = "C 128"
        Me.optC128.UseVisualStyleBackColor = True
        '
        'optC64
        '
        Me.optC64.AutoSize = True
        Me.optC64.Location = New System.Drawing.Point(17, 25)
        Me.optC64.Name = "optC64"
        Me.optC64.Size = New System.Drawing.Size(44, 17)
        Me.optC64.TabIndex = 1
        Me.optC64.TabStop = True
        Me.optC64.Text = "C64"
        Me.optC64.UseVisualStyleBackColor = True
        '
        'optVIC20
        '
        Me.optVIC20.AutoSize = True
        Me.optVIC20.Location = New System.Drawing.Point(351, 25)
        Me.optVIC20.Name = "optVIC20"
        Me.optVIC20.Size = New System.Drawing.Size(57, 17)
        Me.optVIC20.TabIndex = 0
        Me.optVIC20.TabStop = True
        Me.optVIC20.Text = "VIC 20"
        Me.optVIC20.UseVisualStyleBackColor = True
        '
        'txtImportColour
        '
        Me.txtImportColour.Location = New System.Drawing.Point(432, 297)
        Me.txtImportColour.Name = "txtImportColour"
        Me.txtImportColour.Size = New System.Drawing.Size(62, 20)
        Me.txtImportColour.TabIndex = 166
        Me.txtImportColour.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(322, 301)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 13)
        Me.Label7.TabIndex = 165
        Me.Label7.Text = "Default import colour"
        Me.Label7.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(157, 13)
        Me.Label6.TabIndex = 164
        Me.Label6.Text = "Double click address to change"
        '
        'txtQuickSelectChars
        '
        Me.txtQuickSelectChars.Location = New System.Drawing.Point(170, 326)
        Me.txtQuickSelectChars.Name = "txtQuickSelectChars"
        Me.txtQuickSelectChars.Size = New System.Drawing.Size(197, 20)
        Me.txtQuickSelectChars.TabIndex = 163
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 329)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(158, 13)
        Me.Label5.TabIndex = 162
        Me.Label5.Text = "Default Quick Select characters"
        '
        'chkLoadColoursWithCharset
        '
        Me.chkLoadColoursWithCharset.AutoSize = True
        Me.chkLoadColoursWithCharset.Location = New System.Drawing.Point(12, 300)
        Me.chkLoadColoursWithCharset.Name = "chkLoadColoursWithCharset"
        Me.chkLoadColoursWithCharset.Size = New System.Drawing.Size(222, 17)
        Me.chkLoadColoursWithCharset.TabIndex = 161
        Me.chkLoadColoursWithCharset.Text = "Load character colours with character set"
        Me.chkLoadColoursWithCharset.UseVisualStyleBackColor = True
        '
        'txtSizeAdjustment
        '
        Me.txtSizeAdjustment.Location = New System.Drawing.Point(463, 353)
        Me.txtSizeAdjustment.Name = "txtSizeAdjustment"
        Me.txtSizeAdjustment.Size = New System.Drawing.Size(31, 20)
        Me.txtSizeAdjustment.TabIndex = 160
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(376, 356)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 159
        Me.Label4.Text = "Size adjustment"
        '
        'dgTargets
        '
        Me.dgTargets.AllowUserToAddRows = False
        Me.dgTargets.AllowUserToDeleteRows = False
        Me.dgTargets.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTargets.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgTargets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTargets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Column3})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTargets.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgTargets.Location = New System.Drawing.Point(12, 38)
        Me.dgTargets.MultiSelect = False
        Me.dgTargets.Name = "dgTargets"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTargets.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgTargets.RowHeadersVisible = False
        Me.dgTargets.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgTargets.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTargets.Size = New System.Drawing.Size(482, 233)
        Me.dgTargets.TabIndex = 158
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.HeaderText = "Machine"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 178
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "Screen Address"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column3.HeaderText = "Colour Address"
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 150
        '
        'cboDefault
        '
        Me.cboDefault.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefault.FormattingEnabled = True
        Me.cboDefault.Items.AddRange(New Object() {"Draw", "Select", "Re-colour", "Text", "Path"})
        Me.cboDefault.Location = New System.Drawing.Point(85, 352)
        Me.cboDefault.Name = "cboDefault"
        Me.cboDefault.Size = New System.Drawing.Size(121, 21)
        Me.cboDefault.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 356)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Default action"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtScreenAddress)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.optCustom)
        Me.GroupBox2.Controls.Add(Me.optNTSC)
        Me.GroupBox2.Controls.Add(Me.optPAL)
        Me.GroupBox2.Location = New System.Drawing.Point(486, 105)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(486, 58)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Video"
        Me.GroupBox2.Visible = False
        '
        'txtScreenAddress
        '
        Me.txtScreenAddress.Location = New System.Drawing.Point(102, 20)
        Me.txtScreenAddress.Name = "txtScreenAddress"
        Me.txtScreenAddress.Size = New System.Drawing.Size(64, 20)
        Me.txtScreenAddress.TabIndex = 10
        Me.txtScreenAddress.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Screen Address"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtAspectY)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.txtAspectX)
        Me.GroupBox4.Location = New System.Drawing.Point(286, 19)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 50)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Aspect Ratio"
        Me.GroupBox4.Visible = False
        '
        'txtAspectY
        '
        Me.txtAspectY.Location = New System.Drawing.Point(96, 19)
        Me.txtAspectY.Name = "txtAspectY"
        Me.txtAspectY.Size = New System.Drawing.Size(61, 20)
        Me.txtAspectY.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(80, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(11, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = ":"
        '
        'txtAspectX
        '
        Me.txtAspectX.Location = New System.Drawing.Point(15, 19)
        Me.txtAspectX.Name = "txtAspectX"
        Me.txtAspectX.Size = New System.Drawing.Size(61, 20)
        Me.txtAspectX.TabIndex = 5
        '
        'optCustom
        '
        Me.optCustom.AutoSize = True
        Me.optCustom.Location = New System.Drawing.Point(181, 65)
        Me.optCustom.Name = "optCustom"
        Me.optCustom.Size = New System.Drawing.Size(60, 17)
        Me.optCustom.TabIndex = 4
        Me.optCustom.TabStop = True
        Me.optCustom.Text = "Custom"
        Me.optCustom.UseVisualStyleBackColor = True
        Me.optCustom.Visible = False
        '
        'optNTSC
        '
        Me.optNTSC.AutoSize = True
        Me.optNTSC.Location = New System.Drawing.Point(181, 42)
        Me.optNTSC.Name = "optNTSC"
        Me.optNTSC.Size = New System.Drawing.Size(54, 17)
        Me.optNTSC.TabIndex = 3
        Me.optNTSC.TabStop = True
        Me.optNTSC.Text = "NTSC"
        Me.optNTSC.UseVisualStyleBackColor = True
        Me.optNTSC.Visible = False
        '
        'optPAL
        '
        Me.optPAL.AutoSize = True
        Me.optPAL.Location = New System.Drawing.Point(181, 19)
        Me.optPAL.Name = "optPAL"
        Me.optPAL.Size = New System.Drawing.Size(45, 17)
        Me.optPAL.TabIndex = 2
        Me.optPAL.TabStop = True
        Me.optPAL.Text = "PAL"
        Me.optPAL.UseVisualStyleBackColor = True
        Me.optPAL.Visible = False
        '
        'chkAssociate
        '
        Me.chkAssociate.AutoSize = True
        Me.chkAssociate.Location = New System.Drawing.Point(12, 277)
        Me.chkAssociate.Name = "chkAssociate"
        Me.chkAssociate.Size = New System.Drawing.Size(288, 17)
        Me.chkAssociate.TabIndex = 10
        Me.chkAssociate.Text = "Associate loaded character set with screen designer file"
        Me.chkAssociate.UseVisualStyleBackColor = True
        '
        'chkSetFocusToVKbd
        '
        Me.chkSetFocusToVKbd.AutoSize = True
        Me.chkSetFocusToVKbd.Location = New System.Drawing.Point(222, 42)
        Me.chkSetFocusToVKbd.Name = "chkSetFocusToVKbd"
        Me.chkSetFocusToVKbd.Size = New System.Drawing.Size(254, 17)
        Me.chkSetFocusToVKbd.TabIndex = 2
        Me.chkSetFocusToVKbd.Text = "Set focus to virtual keyboard after placing cursor"
        Me.chkSetFocusToVKbd.UseVisualStyleBackColor = True
        '
        'frmCfgScreenDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 528)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmCfgScreenDesigner"
        Me.Text = "frmCfgFonts"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgTargets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtAspectY As TextBox
    Friend WithEvents txtAspectX As TextBox
    Friend WithEvents optCustom As RadioButton
    Friend WithEvents optNTSC As RadioButton
    Friend WithEvents optPAL As RadioButton
    Friend WithEvents chkAssociate As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents optC64 As RadioButton
    Friend WithEvents optVIC20 As RadioButton
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txtScreenAddress As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cboDefault As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents optC16 As RadioButton
    Friend WithEvents optPlus4 As RadioButton
    Friend WithEvents optC128 As RadioButton
    Friend WithEvents optPETBV4 As RadioButton
    Friend WithEvents optPETBV2 As RadioButton
    Friend WithEvents dgTargets As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents txtSizeAdjustment As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkLoadColoursWithCharset As CheckBox
    Friend WithEvents txtQuickSelectChars As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents optMega65 As RadioButton
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtImportColour As TextBox
    Friend WithEvents optX16 As RadioButton
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents optUseVKbrd As RadioButton
    Friend WithEvents optUseInput As RadioButton
    Friend WithEvents chkSetFocusToVKbd As CheckBox
End Class
