<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCfgGit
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
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtOpacity = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnChangeInsertedColour = New System.Windows.Forms.Button()
        Me.pbInsertedColour = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnChangeDeletedColour = New System.Windows.Forms.Button()
        Me.pbDeletedColour = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkAddBeforeCommit = New System.Windows.Forms.CheckBox()
        Me.chkCreateIgnoreList = New System.Windows.Forms.CheckBox()
        Me.txtGitIgnore = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbInsertedColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDeletedColour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(77, 44)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(262, 20)
        Me.txtEmail.TabIndex = 10
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(77, 18)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.Size = New System.Drawing.Size(262, 20)
        Me.txtAuthor.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "email"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Author"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtOpacity)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnChangeInsertedColour)
        Me.GroupBox1.Controls.Add(Me.pbInsertedColour)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.btnChangeDeletedColour)
        Me.GroupBox1.Controls.Add(Me.pbDeletedColour)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.chkAddBeforeCommit)
        Me.GroupBox1.Controls.Add(Me.chkCreateIgnoreList)
        Me.GroupBox1.Controls.Add(Me.txtGitIgnore)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtAuthor)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 432)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Git Options"
        '
        'txtOpacity
        '
        Me.txtOpacity.Location = New System.Drawing.Point(77, 320)
        Me.txtOpacity.Name = "txtOpacity"
        Me.txtOpacity.Size = New System.Drawing.Size(60, 20)
        Me.txtOpacity.TabIndex = 32
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 323)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Opacity"
        '
        'btnChangeInsertedColour
        '
        Me.btnChangeInsertedColour.Location = New System.Drawing.Point(264, 291)
        Me.btnChangeInsertedColour.Name = "btnChangeInsertedColour"
        Me.btnChangeInsertedColour.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeInsertedColour.TabIndex = 30
        Me.btnChangeInsertedColour.Text = "Change..."
        Me.btnChangeInsertedColour.UseVisualStyleBackColor = True
        '
        'pbInsertedColour
        '
        Me.pbInsertedColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbInsertedColour.Location = New System.Drawing.Point(199, 291)
        Me.pbInsertedColour.Name = "pbInsertedColour"
        Me.pbInsertedColour.Size = New System.Drawing.Size(59, 23)
        Me.pbInsertedColour.TabIndex = 29
        Me.pbInsertedColour.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(20, 296)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(101, 13)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Line Inserted Colour"
        '
        'btnChangeDeletedColour
        '
        Me.btnChangeDeletedColour.Location = New System.Drawing.Point(264, 262)
        Me.btnChangeDeletedColour.Name = "btnChangeDeletedColour"
        Me.btnChangeDeletedColour.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeDeletedColour.TabIndex = 27
        Me.btnChangeDeletedColour.Text = "Change..."
        Me.btnChangeDeletedColour.UseVisualStyleBackColor = True
        '
        'pbDeletedColour
        '
        Me.pbDeletedColour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbDeletedColour.Location = New System.Drawing.Point(199, 262)
        Me.pbDeletedColour.Name = "pbDeletedColour"
        Me.pbDeletedColour.Size = New System.Drawing.Size(59, 23)
        Me.pbDeletedColour.TabIndex = 26
        Me.pbDeletedColour.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 267)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Line Deleted Colour"
        '
        'chkAddBeforeCommit
        '
        Me.chkAddBeforeCommit.AutoSize = True
        Me.chkAddBeforeCommit.Location = New System.Drawing.Point(23, 238)
        Me.chkAddBeforeCommit.Name = "chkAddBeforeCommit"
        Me.chkAddBeforeCommit.Size = New System.Drawing.Size(220, 17)
        Me.chkAddBeforeCommit.TabIndex = 14
        Me.chkAddBeforeCommit.Text = "Automatically add a file before committing"
        Me.chkAddBeforeCommit.UseVisualStyleBackColor = True
        '
        'chkCreateIgnoreList
        '
        Me.chkCreateIgnoreList.AutoSize = True
        Me.chkCreateIgnoreList.Location = New System.Drawing.Point(23, 72)
        Me.chkCreateIgnoreList.Name = "chkCreateIgnoreList"
        Me.chkCreateIgnoreList.Size = New System.Drawing.Size(140, 17)
        Me.chkCreateIgnoreList.TabIndex = 13
        Me.chkCreateIgnoreList.Text = "Create default Ignore list"
        Me.chkCreateIgnoreList.UseVisualStyleBackColor = True
        '
        'txtGitIgnore
        '
        Me.txtGitIgnore.Location = New System.Drawing.Point(77, 121)
        Me.txtGitIgnore.Multiline = True
        Me.txtGitIgnore.Name = "txtGitIgnore"
        Me.txtGitIgnore.Size = New System.Drawing.Size(262, 111)
        Me.txtGitIgnore.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(237, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Default Ignore list (CTRL+Enter to add new lines)"
        '
        'frmCfgGit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 478)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmCfgGit"
        Me.Text = "frmCfgGit"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbInsertedColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDeletedColour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGitIgnore As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkCreateIgnoreList As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddBeforeCommit As System.Windows.Forms.CheckBox
    Friend WithEvents txtOpacity As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnChangeInsertedColour As Button
    Friend WithEvents pbInsertedColour As PictureBox
    Friend WithEvents Label15 As Label
    Friend WithEvents btnChangeDeletedColour As Button
    Friend WithEvents pbDeletedColour As PictureBox
    Friend WithEvents Label4 As Label
End Class
