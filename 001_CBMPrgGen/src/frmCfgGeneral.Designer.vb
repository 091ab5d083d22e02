<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCfgGeneral
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkCheckForNewVersion = New System.Windows.Forms.CheckBox()
        Me.chkShowTimeInOutput = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTaskPeriod = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkVSShortcuts = New System.Windows.Forms.CheckBox()
        Me.chkBlinkCursor = New System.Windows.Forms.CheckBox()
        Me.btnQuickMode = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optToLower = New System.Windows.Forms.RadioButton()
        Me.optToUpper = New System.Windows.Forms.RadioButton()
        Me.chkShowCharCount = New System.Windows.Forms.CheckBox()
        Me.chkDragAndDrop = New System.Windows.Forms.CheckBox()
        Me.chkAutoCompleteBrackets = New System.Windows.Forms.CheckBox()
        Me.chkCurrentCulture = New System.Windows.Forms.CheckBox()
        Me.btnEvents = New System.Windows.Forms.Button()
        Me.txtIndentChar = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAutoIncrement = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkAutoLineNumber = New System.Windows.Forms.CheckBox()
        Me.chkShowStartPage = New System.Windows.Forms.CheckBox()
        Me.chkShowFileInfo = New System.Windows.Forms.CheckBox()
        Me.chkAutoComplete = New System.Windows.Forms.CheckBox()
        Me.chkShowMemory = New System.Windows.Forms.CheckBox()
        Me.chkAutoRefreshLabVars = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtIndent = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.optWrapChar = New System.Windows.Forms.RadioButton()
        Me.optWrapWord = New System.Windows.Forms.RadioButton()
        Me.chkWordWrap = New System.Windows.Forms.CheckBox()
        Me.chkShowErrorWindow = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLineSpacing = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtColumnIndicator = New System.Windows.Forms.TextBox()
        Me.chkClearOutput = New System.Windows.Forms.CheckBox()
        Me.chkConfirmExit = New System.Windows.Forms.CheckBox()
        Me.txtBuffSize = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkConfirmLoad = New System.Windows.Forms.CheckBox()
        Me.chkSmartComment = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkCheckForNewVersion)
        Me.GroupBox1.Controls.Add(Me.chkShowTimeInOutput)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtTaskPeriod)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.chkVSShortcuts)
        Me.GroupBox1.Controls.Add(Me.chkBlinkCursor)
        Me.GroupBox1.Controls.Add(Me.btnQuickMode)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.chkShowCharCount)
        Me.GroupBox1.Controls.Add(Me.chkDragAndDrop)
        Me.GroupBox1.Controls.Add(Me.chkAutoCompleteBrackets)
        Me.GroupBox1.Controls.Add(Me.chkCurrentCulture)
        Me.GroupBox1.Controls.Add(Me.btnEvents)
        Me.GroupBox1.Controls.Add(Me.txtIndentChar)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtAutoIncrement)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.chkAutoLineNumber)
        Me.GroupBox1.Controls.Add(Me.chkShowStartPage)
        Me.GroupBox1.Controls.Add(Me.chkShowFileInfo)
        Me.GroupBox1.Controls.Add(Me.chkAutoComplete)
        Me.GroupBox1.Controls.Add(Me.chkShowMemory)
        Me.GroupBox1.Controls.Add(Me.chkAutoRefreshLabVars)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.txtIndent)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.optWrapChar)
        Me.GroupBox1.Controls.Add(Me.optWrapWord)
        Me.GroupBox1.Controls.Add(Me.chkWordWrap)
        Me.GroupBox1.Controls.Add(Me.chkShowErrorWindow)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtLineSpacing)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtColumnIndicator)
        Me.GroupBox1.Controls.Add(Me.chkClearOutput)
        Me.GroupBox1.Controls.Add(Me.chkConfirmExit)
        Me.GroupBox1.Controls.Add(Me.txtBuffSize)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkConfirmLoad)
        Me.GroupBox1.Controls.Add(Me.chkSmartComment)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 407)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General Options"
        '
        'chkCheckForNewVersion
        '
        Me.chkCheckForNewVersion.AutoSize = True
        Me.chkCheckForNewVersion.Location = New System.Drawing.Point(15, 371)
        Me.chkCheckForNewVersion.Name = "chkCheckForNewVersion"
        Me.chkCheckForNewVersion.Size = New System.Drawing.Size(182, 17)
        Me.chkCheckForNewVersion.TabIndex = 50
        Me.chkCheckForNewVersion.Text = "Check for new version on startup"
        Me.chkCheckForNewVersion.UseVisualStyleBackColor = True
        '
        'chkShowTimeInOutput
        '
        Me.chkShowTimeInOutput.AutoSize = True
        Me.chkShowTimeInOutput.Location = New System.Drawing.Point(15, 348)
        Me.chkShowTimeInOutput.Name = "chkShowTimeInOutput"
        Me.chkShowTimeInOutput.Size = New System.Drawing.Size(121, 17)
        Me.chkShowTimeInOutput.TabIndex = 49
        Me.chkShowTimeInOutput.Text = "Show time in Output"
        Me.chkShowTimeInOutput.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(397, 306)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "seconds"
        '
        'txtTaskPeriod
        '
        Me.txtTaskPeriod.Location = New System.Drawing.Point(361, 303)
        Me.txtTaskPeriod.Name = "txtTaskPeriod"
        Me.txtTaskPeriod.Size = New System.Drawing.Size(30, 20)
        Me.txtTaskPeriod.TabIndex = 47
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(251, 306)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Scan for tasks every"
        '
        'chkVSShortcuts
        '
        Me.chkVSShortcuts.AutoSize = True
        Me.chkVSShortcuts.Location = New System.Drawing.Point(15, 325)
        Me.chkVSShortcuts.Name = "chkVSShortcuts"
        Me.chkVSShortcuts.Size = New System.Drawing.Size(154, 17)
        Me.chkVSShortcuts.TabIndex = 45
        Me.chkVSShortcuts.Text = "Use VS Build shortcut keys"
        Me.chkVSShortcuts.UseVisualStyleBackColor = True
        '
        'chkBlinkCursor
        '
        Me.chkBlinkCursor.AutoSize = True
        Me.chkBlinkCursor.Location = New System.Drawing.Point(15, 302)
        Me.chkBlinkCursor.Name = "chkBlinkCursor"
        Me.chkBlinkCursor.Size = New System.Drawing.Size(81, 17)
        Me.chkBlinkCursor.TabIndex = 44
        Me.chkBlinkCursor.Text = "Blink cursor"
        Me.chkBlinkCursor.UseVisualStyleBackColor = True
        '
        'btnQuickMode
        '
        Me.btnQuickMode.Location = New System.Drawing.Point(473, 243)
        Me.btnQuickMode.Name = "btnQuickMode"
        Me.btnQuickMode.Size = New System.Drawing.Size(179, 23)
        Me.btnQuickMode.TabIndex = 43
        Me.btnQuickMode.Text = "Quick Mode settings..."
        Me.btnQuickMode.UseVisualStyleBackColor = True
        Me.btnQuickMode.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optToLower)
        Me.GroupBox2.Controls.Add(Me.optToUpper)
        Me.GroupBox2.Location = New System.Drawing.Point(254, 224)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 74)
        Me.GroupBox2.TabIndex = 42
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "When uncompressing BASIC code"
        '
        'optToLower
        '
        Me.optToLower.AutoSize = True
        Me.optToLower.Location = New System.Drawing.Point(9, 42)
        Me.optToLower.Name = "optToLower"
        Me.optToLower.Size = New System.Drawing.Size(128, 17)
        Me.optToLower.TabIndex = 1
        Me.optToLower.TabStop = True
        Me.optToLower.Text = "Convert to lower case"
        Me.optToLower.UseVisualStyleBackColor = True
        '
        'optToUpper
        '
        Me.optToUpper.AutoSize = True
        Me.optToUpper.Location = New System.Drawing.Point(9, 19)
        Me.optToUpper.Name = "optToUpper"
        Me.optToUpper.Size = New System.Drawing.Size(130, 17)
        Me.optToUpper.TabIndex = 0
        Me.optToUpper.TabStop = True
        Me.optToUpper.Text = "Convert to upper case"
        Me.optToUpper.UseVisualStyleBackColor = True
        '
        'chkShowCharCount
        '
        Me.chkShowCharCount.AutoSize = True
        Me.chkShowCharCount.Location = New System.Drawing.Point(254, 155)
        Me.chkShowCharCount.Name = "chkShowCharCount"
        Me.chkShowCharCount.Size = New System.Drawing.Size(131, 17)
        Me.chkShowCharCount.TabIndex = 41
        Me.chkShowCharCount.Text = "Show character count"
        Me.chkShowCharCount.UseVisualStyleBackColor = True
        '
        'chkDragAndDrop
        '
        Me.chkDragAndDrop.AutoSize = True
        Me.chkDragAndDrop.Location = New System.Drawing.Point(254, 201)
        Me.chkDragAndDrop.Name = "chkDragAndDrop"
        Me.chkDragAndDrop.Size = New System.Drawing.Size(140, 17)
        Me.chkDragAndDrop.TabIndex = 40
        Me.chkDragAndDrop.Text = "Allow drag and drop text"
        Me.chkDragAndDrop.UseVisualStyleBackColor = True
        '
        'chkAutoCompleteBrackets
        '
        Me.chkAutoCompleteBrackets.AutoSize = True
        Me.chkAutoCompleteBrackets.Location = New System.Drawing.Point(254, 178)
        Me.chkAutoCompleteBrackets.Name = "chkAutoCompleteBrackets"
        Me.chkAutoCompleteBrackets.Size = New System.Drawing.Size(194, 17)
        Me.chkAutoCompleteBrackets.TabIndex = 39
        Me.chkAutoCompleteBrackets.Text = "Auto complete brackets and quotes"
        Me.chkAutoCompleteBrackets.UseVisualStyleBackColor = True
        '
        'chkCurrentCulture
        '
        Me.chkCurrentCulture.AutoSize = True
        Me.chkCurrentCulture.Location = New System.Drawing.Point(15, 279)
        Me.chkCurrentCulture.Name = "chkCurrentCulture"
        Me.chkCurrentCulture.Size = New System.Drawing.Size(116, 17)
        Me.chkCurrentCulture.TabIndex = 38
        Me.chkCurrentCulture.Text = "Use current culture"
        Me.chkCurrentCulture.UseVisualStyleBackColor = True
        '
        'btnEvents
        '
        Me.btnEvents.Location = New System.Drawing.Point(254, 325)
        Me.btnEvents.Name = "btnEvents"
        Me.btnEvents.Size = New System.Drawing.Size(94, 23)
        Me.btnEvents.TabIndex = 37
        Me.btnEvents.Text = "Build Events..."
        Me.btnEvents.UseVisualStyleBackColor = True
        '
        'txtIndentChar
        '
        Me.txtIndentChar.Location = New System.Drawing.Point(446, 335)
        Me.txtIndentChar.Name = "txtIndentChar"
        Me.txtIndentChar.Size = New System.Drawing.Size(43, 20)
        Me.txtIndentChar.TabIndex = 36
        Me.txtIndentChar.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(470, 279)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "character"
        Me.Label7.Visible = False
        '
        'txtAutoIncrement
        '
        Me.txtAutoIncrement.Location = New System.Drawing.Point(457, 133)
        Me.txtAutoIncrement.Name = "txtAutoIncrement"
        Me.txtAutoIncrement.Size = New System.Drawing.Size(32, 20)
        Me.txtAutoIncrement.TabIndex = 34
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(397, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 13)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Increment"
        '
        'chkAutoLineNumber
        '
        Me.chkAutoLineNumber.AutoSize = True
        Me.chkAutoLineNumber.Location = New System.Drawing.Point(254, 134)
        Me.chkAutoLineNumber.Name = "chkAutoLineNumber"
        Me.chkAutoLineNumber.Size = New System.Drawing.Size(125, 17)
        Me.chkAutoLineNumber.TabIndex = 32
        Me.chkAutoLineNumber.Text = "Auto Line Numbering"
        Me.chkAutoLineNumber.UseVisualStyleBackColor = True
        '
        'chkShowStartPage
        '
        Me.chkShowStartPage.AutoSize = True
        Me.chkShowStartPage.Location = New System.Drawing.Point(254, 112)
        Me.chkShowStartPage.Name = "chkShowStartPage"
        Me.chkShowStartPage.Size = New System.Drawing.Size(103, 17)
        Me.chkShowStartPage.TabIndex = 31
        Me.chkShowStartPage.Text = "Show start page"
        Me.chkShowStartPage.UseVisualStyleBackColor = True
        '
        'chkShowFileInfo
        '
        Me.chkShowFileInfo.AutoSize = True
        Me.chkShowFileInfo.Location = New System.Drawing.Point(254, 89)
        Me.chkShowFileInfo.Name = "chkShowFileInfo"
        Me.chkShowFileInfo.Size = New System.Drawing.Size(187, 17)
        Me.chkShowFileInfo.TabIndex = 30
        Me.chkShowFileInfo.Text = "Show file info when saving project"
        Me.chkShowFileInfo.UseVisualStyleBackColor = True
        '
        'chkAutoComplete
        '
        Me.chkAutoComplete.AutoSize = True
        Me.chkAutoComplete.Location = New System.Drawing.Point(254, 66)
        Me.chkAutoComplete.Name = "chkAutoComplete"
        Me.chkAutoComplete.Size = New System.Drawing.Size(202, 17)
        Me.chkAutoComplete.TabIndex = 29
        Me.chkAutoComplete.Text = "Enable Auto Complete for source files"
        Me.chkAutoComplete.UseVisualStyleBackColor = True
        '
        'chkShowMemory
        '
        Me.chkShowMemory.AutoSize = True
        Me.chkShowMemory.Location = New System.Drawing.Point(254, 42)
        Me.chkShowMemory.Name = "chkShowMemory"
        Me.chkShowMemory.Size = New System.Drawing.Size(180, 17)
        Me.chkShowMemory.TabIndex = 28
        Me.chkShowMemory.Text = "Show Memory if build destination"
        Me.chkShowMemory.UseVisualStyleBackColor = True
        '
        'chkAutoRefreshLabVars
        '
        Me.chkAutoRefreshLabVars.AutoSize = True
        Me.chkAutoRefreshLabVars.Location = New System.Drawing.Point(254, 19)
        Me.chkAutoRefreshLabVars.Name = "chkAutoRefreshLabVars"
        Me.chkAutoRefreshLabVars.Size = New System.Drawing.Size(179, 17)
        Me.chkAutoRefreshLabVars.TabIndex = 27
        Me.chkAutoRefreshLabVars.Text = "Auto Refresh Project Information"
        Me.chkAutoRefreshLabVars.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(244, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(4, 367)
        Me.PictureBox1.TabIndex = 26
        Me.PictureBox1.TabStop = False
        '
        'txtIndent
        '
        Me.txtIndent.Location = New System.Drawing.Point(151, 253)
        Me.txtIndent.Name = "txtIndent"
        Me.txtIndent.Size = New System.Drawing.Size(43, 20)
        Me.txtIndent.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 256)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(133, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Indent/Outdent characters"
        '
        'optWrapChar
        '
        Me.optWrapChar.AutoSize = True
        Me.optWrapChar.Location = New System.Drawing.Point(34, 139)
        Me.optWrapChar.Name = "optWrapChar"
        Me.optWrapChar.Size = New System.Drawing.Size(111, 17)
        Me.optWrapChar.TabIndex = 23
        Me.optWrapChar.TabStop = True
        Me.optWrapChar.Text = "Wrap at character"
        Me.optWrapChar.UseVisualStyleBackColor = True
        '
        'optWrapWord
        '
        Me.optWrapWord.AutoSize = True
        Me.optWrapWord.Location = New System.Drawing.Point(34, 116)
        Me.optWrapWord.Name = "optWrapWord"
        Me.optWrapWord.Size = New System.Drawing.Size(77, 17)
        Me.optWrapWord.TabIndex = 22
        Me.optWrapWord.TabStop = True
        Me.optWrapWord.Text = "Wrap word"
        Me.optWrapWord.UseVisualStyleBackColor = True
        '
        'chkWordWrap
        '
        Me.chkWordWrap.AutoSize = True
        Me.chkWordWrap.Location = New System.Drawing.Point(15, 93)
        Me.chkWordWrap.Name = "chkWordWrap"
        Me.chkWordWrap.Size = New System.Drawing.Size(175, 17)
        Me.chkWordWrap.TabIndex = 18
        Me.chkWordWrap.Text = "Word Wrap at Column Indicator"
        Me.chkWordWrap.UseVisualStyleBackColor = True
        '
        'chkShowErrorWindow
        '
        Me.chkShowErrorWindow.AutoSize = True
        Me.chkShowErrorWindow.Location = New System.Drawing.Point(15, 203)
        Me.chkShowErrorWindow.Name = "chkShowErrorWindow"
        Me.chkShowErrorWindow.Size = New System.Drawing.Size(189, 17)
        Me.chkShowErrorWindow.TabIndex = 17
        Me.chkShowErrorWindow.Text = "Show Error output window on error"
        Me.chkShowErrorWindow.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 173)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Line Spacing"
        '
        'txtLineSpacing
        '
        Me.txtLineSpacing.Location = New System.Drawing.Point(87, 170)
        Me.txtLineSpacing.Name = "txtLineSpacing"
        Me.txtLineSpacing.Size = New System.Drawing.Size(45, 20)
        Me.txtLineSpacing.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Show Column Indicator at Column"
        '
        'txtColumnIndicator
        '
        Me.txtColumnIndicator.Location = New System.Drawing.Point(184, 63)
        Me.txtColumnIndicator.Name = "txtColumnIndicator"
        Me.txtColumnIndicator.Size = New System.Drawing.Size(42, 20)
        Me.txtColumnIndicator.TabIndex = 13
        '
        'chkClearOutput
        '
        Me.chkClearOutput.AutoSize = True
        Me.chkClearOutput.Location = New System.Drawing.Point(15, 42)
        Me.chkClearOutput.Name = "chkClearOutput"
        Me.chkClearOutput.Size = New System.Drawing.Size(157, 17)
        Me.chkClearOutput.TabIndex = 11
        Me.chkClearOutput.Text = "Clear Output before building"
        Me.chkClearOutput.UseVisualStyleBackColor = True
        '
        'chkConfirmExit
        '
        Me.chkConfirmExit.AutoSize = True
        Me.chkConfirmExit.Location = New System.Drawing.Point(15, 226)
        Me.chkConfirmExit.Name = "chkConfirmExit"
        Me.chkConfirmExit.Size = New System.Drawing.Size(81, 17)
        Me.chkConfirmExit.TabIndex = 10
        Me.chkConfirmExit.Text = "Confirm Exit"
        Me.chkConfirmExit.UseVisualStyleBackColor = True
        '
        'txtBuffSize
        '
        Me.txtBuffSize.Location = New System.Drawing.Point(464, 313)
        Me.txtBuffSize.Name = "txtBuffSize"
        Me.txtBuffSize.Size = New System.Drawing.Size(32, 20)
        Me.txtBuffSize.TabIndex = 7
        Me.txtBuffSize.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(320, 316)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Source Buffer Size (k bytes)"
        Me.Label3.Visible = False
        '
        'chkConfirmLoad
        '
        Me.chkConfirmLoad.AutoSize = True
        Me.chkConfirmLoad.Location = New System.Drawing.Point(495, 339)
        Me.chkConfirmLoad.Name = "chkConfirmLoad"
        Me.chkConfirmLoad.Size = New System.Drawing.Size(88, 17)
        Me.chkConfirmLoad.TabIndex = 3
        Me.chkConfirmLoad.Text = "Confirm Load"
        Me.chkConfirmLoad.UseVisualStyleBackColor = True
        Me.chkConfirmLoad.Visible = False
        '
        'chkSmartComment
        '
        Me.chkSmartComment.AutoSize = True
        Me.chkSmartComment.Location = New System.Drawing.Point(15, 19)
        Me.chkSmartComment.Name = "chkSmartComment"
        Me.chkSmartComment.Size = New System.Drawing.Size(127, 17)
        Me.chkSmartComment.TabIndex = 2
        Me.chkSmartComment.Text = "Use Smart Comments"
        Me.chkSmartComment.UseVisualStyleBackColor = True
        '
        'frmCfgGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 440)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmCfgGeneral"
        Me.Text = "frmGeneral"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents chkConfirmExit As Windows.Forms.CheckBox
    Friend WithEvents txtBuffSize As Windows.Forms.TextBox
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents chkConfirmLoad As Windows.Forms.CheckBox
    Friend WithEvents chkSmartComment As Windows.Forms.CheckBox
    Friend WithEvents chkClearOutput As Windows.Forms.CheckBox
    Friend WithEvents txtColumnIndicator As Windows.Forms.TextBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents txtLineSpacing As Windows.Forms.TextBox
    Friend WithEvents chkShowErrorWindow As Windows.Forms.CheckBox
    Friend WithEvents chkWordWrap As Windows.Forms.CheckBox
    Friend WithEvents optWrapChar As Windows.Forms.RadioButton
    Friend WithEvents optWrapWord As Windows.Forms.RadioButton
    Friend WithEvents txtIndent As Windows.Forms.TextBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents chkAutoRefreshLabVars As Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As Windows.Forms.PictureBox
    Friend WithEvents chkShowMemory As Windows.Forms.CheckBox
    Friend WithEvents chkAutoComplete As Windows.Forms.CheckBox
    Friend WithEvents chkShowFileInfo As Windows.Forms.CheckBox
    Friend WithEvents chkShowStartPage As Windows.Forms.CheckBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents chkAutoLineNumber As Windows.Forms.CheckBox
    Friend WithEvents txtAutoIncrement As Windows.Forms.TextBox
    Friend WithEvents txtIndentChar As Windows.Forms.TextBox
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents btnEvents As Windows.Forms.Button
    Friend WithEvents chkCurrentCulture As Windows.Forms.CheckBox
    Friend WithEvents chkAutoCompleteBrackets As Windows.Forms.CheckBox
    Friend WithEvents chkDragAndDrop As Windows.Forms.CheckBox
    Friend WithEvents chkShowCharCount As Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents optToLower As Windows.Forms.RadioButton
    Friend WithEvents optToUpper As Windows.Forms.RadioButton
    Friend WithEvents btnQuickMode As Windows.Forms.Button
    Friend WithEvents chkBlinkCursor As Windows.Forms.CheckBox
    Friend WithEvents chkVSShortcuts As Windows.Forms.CheckBox
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents txtTaskPeriod As Windows.Forms.TextBox
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents chkShowTimeInOutput As Windows.Forms.CheckBox
    Friend WithEvents chkCheckForNewVersion As Windows.Forms.CheckBox
End Class
