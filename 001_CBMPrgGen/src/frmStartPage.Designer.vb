<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartPage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartPage))
        Me.gpRecent = New CodeVendor.Controls.Grouper
        Me.lblRecent = New System.Windows.Forms.Label
        Me.Grouper1 = New CodeVendor.Controls.Grouper
        Me.llTutorials = New System.Windows.Forms.LinkLabel
        Me.llNewProject = New System.Windows.Forms.LinkLabel
        Me.llHelp = New System.Windows.Forms.LinkLabel
        Me.llOpenProject = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Grouper2 = New CodeVendor.Controls.Grouper
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.chkShow = New System.Windows.Forms.CheckBox
        Me.chkClosePage = New System.Windows.Forms.CheckBox
        Me.gpRecent.SuspendLayout()
        Me.Grouper1.SuspendLayout()
        Me.Grouper2.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpRecent
        '
        Me.gpRecent.BackgroundColor = System.Drawing.Color.White
        Me.gpRecent.BackgroundGradientColor = System.Drawing.Color.White
        Me.gpRecent.BackgroundGradientMode = CodeVendor.Controls.Grouper.GroupBoxGradientMode.BackwardDiagonal
        Me.gpRecent.BorderColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.gpRecent.BorderThickness = 2.0!
        Me.gpRecent.Controls.Add(Me.lblRecent)
        Me.gpRecent.CustomGroupBoxColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.gpRecent.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.gpRecent.GroupImage = Nothing
        Me.gpRecent.GroupTitle = "Recent Projects"
        Me.gpRecent.Location = New System.Drawing.Point(12, 225)
        Me.gpRecent.Name = "gpRecent"
        Me.gpRecent.Padding = New System.Windows.Forms.Padding(20)
        Me.gpRecent.PaintGroupBox = True
        Me.gpRecent.RoundCorners = 3
        Me.gpRecent.ShadowColor = System.Drawing.Color.DarkGray
        Me.gpRecent.ShadowControl = False
        Me.gpRecent.ShadowThickness = 3
        Me.gpRecent.Size = New System.Drawing.Size(200, 178)
        Me.gpRecent.TabIndex = 3
        '
        'lblRecent
        '
        Me.lblRecent.AutoSize = True
        Me.lblRecent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.lblRecent.Location = New System.Drawing.Point(37, 40)
        Me.lblRecent.Name = "lblRecent"
        Me.lblRecent.Size = New System.Drawing.Size(130, 13)
        Me.lblRecent.TabIndex = 0
        Me.lblRecent.Text = "<No recent projects>"
        '
        'Grouper1
        '
        Me.Grouper1.BackgroundColor = System.Drawing.Color.White
        Me.Grouper1.BackgroundGradientColor = System.Drawing.Color.White
        Me.Grouper1.BackgroundGradientMode = CodeVendor.Controls.Grouper.GroupBoxGradientMode.BackwardDiagonal
        Me.Grouper1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Grouper1.BorderThickness = 2.0!
        Me.Grouper1.Controls.Add(Me.llTutorials)
        Me.Grouper1.Controls.Add(Me.llNewProject)
        Me.Grouper1.Controls.Add(Me.llHelp)
        Me.Grouper1.Controls.Add(Me.llOpenProject)
        Me.Grouper1.CustomGroupBoxColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Grouper1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Grouper1.GroupImage = Nothing
        Me.Grouper1.GroupTitle = "Getting Started"
        Me.Grouper1.Location = New System.Drawing.Point(12, 67)
        Me.Grouper1.Name = "Grouper1"
        Me.Grouper1.Padding = New System.Windows.Forms.Padding(20)
        Me.Grouper1.PaintGroupBox = True
        Me.Grouper1.RoundCorners = 3
        Me.Grouper1.ShadowColor = System.Drawing.Color.DarkGray
        Me.Grouper1.ShadowControl = False
        Me.Grouper1.ShadowThickness = 3
        Me.Grouper1.Size = New System.Drawing.Size(200, 152)
        Me.Grouper1.TabIndex = 4
        '
        'llTutorials
        '
        Me.llTutorials.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llTutorials.Image = CType(resources.GetObject("llTutorials.Image"), System.Drawing.Image)
        Me.llTutorials.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.llTutorials.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llTutorials.LinkColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.llTutorials.Location = New System.Drawing.Point(18, 118)
        Me.llTutorials.Name = "llTutorials"
        Me.llTutorials.Size = New System.Drawing.Size(75, 27)
        Me.llTutorials.TabIndex = 6
        Me.llTutorials.TabStop = True
        Me.llTutorials.Text = "Tutorials"
        Me.llTutorials.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'llNewProject
        '
        Me.llNewProject.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llNewProject.Image = CType(resources.GetObject("llNewProject.Image"), System.Drawing.Image)
        Me.llNewProject.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.llNewProject.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llNewProject.LinkColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.llNewProject.Location = New System.Drawing.Point(18, 63)
        Me.llNewProject.Name = "llNewProject"
        Me.llNewProject.Size = New System.Drawing.Size(149, 25)
        Me.llNewProject.TabIndex = 3
        Me.llNewProject.TabStop = True
        Me.llNewProject.Text = "Create New Project..."
        Me.llNewProject.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'llHelp
        '
        Me.llHelp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llHelp.Image = CType(resources.GetObject("llHelp.Image"), System.Drawing.Image)
        Me.llHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.llHelp.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llHelp.LinkColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.llHelp.Location = New System.Drawing.Point(18, 91)
        Me.llHelp.Name = "llHelp"
        Me.llHelp.Size = New System.Drawing.Size(51, 27)
        Me.llHelp.TabIndex = 5
        Me.llHelp.TabStop = True
        Me.llHelp.Text = "Help"
        Me.llHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'llOpenProject
        '
        Me.llOpenProject.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llOpenProject.Image = CType(resources.GetObject("llOpenProject.Image"), System.Drawing.Image)
        Me.llOpenProject.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.llOpenProject.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llOpenProject.LinkColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.llOpenProject.Location = New System.Drawing.Point(18, 32)
        Me.llOpenProject.Name = "llOpenProject"
        Me.llOpenProject.Size = New System.Drawing.Size(159, 26)
        Me.llOpenProject.TabIndex = 4
        Me.llOpenProject.TabStop = True
        Me.llOpenProject.Text = "Open Existing Project..."
        Me.llOpenProject.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ModeNine", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Menu
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(-2, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1040, 64)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = " CBM prg Studio"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Grouper2
        '
        Me.Grouper2.BackgroundColor = System.Drawing.Color.White
        Me.Grouper2.BackgroundGradientColor = System.Drawing.Color.White
        Me.Grouper2.BackgroundGradientMode = CodeVendor.Controls.Grouper.GroupBoxGradientMode.BackwardDiagonal
        Me.Grouper2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Grouper2.BorderThickness = 2.0!
        Me.Grouper2.Controls.Add(Me.RichTextBox1)
        Me.Grouper2.CustomGroupBoxColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Grouper2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Grouper2.GroupImage = Nothing
        Me.Grouper2.GroupTitle = ""
        Me.Grouper2.Location = New System.Drawing.Point(218, 67)
        Me.Grouper2.Name = "Grouper2"
        Me.Grouper2.Padding = New System.Windows.Forms.Padding(20)
        Me.Grouper2.PaintGroupBox = True
        Me.Grouper2.RoundCorners = 3
        Me.Grouper2.ShadowColor = System.Drawing.Color.DarkGray
        Me.Grouper2.ShadowControl = False
        Me.Grouper2.ShadowThickness = 3
        Me.Grouper2.Size = New System.Drawing.Size(582, 336)
        Me.Grouper2.TabIndex = 6
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(20, 20)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(542, 296)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'chkShow
        '
        Me.chkShow.AutoSize = True
        Me.chkShow.Location = New System.Drawing.Point(12, 409)
        Me.chkShow.Name = "chkShow"
        Me.chkShow.Size = New System.Drawing.Size(154, 17)
        Me.chkShow.TabIndex = 7
        Me.chkShow.Text = "Don't show this page again"
        Me.chkShow.UseVisualStyleBackColor = True
        '
        'chkClosePage
        '
        Me.chkClosePage.AutoSize = True
        Me.chkClosePage.Location = New System.Drawing.Point(12, 432)
        Me.chkClosePage.Name = "chkClosePage"
        Me.chkClosePage.Size = New System.Drawing.Size(180, 17)
        Me.chkClosePage.TabIndex = 8
        Me.chkClosePage.Text = "Close this page after project load"
        Me.chkClosePage.UseVisualStyleBackColor = True
        '
        'frmStartPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(816, 454)
        Me.Controls.Add(Me.chkClosePage)
        Me.Controls.Add(Me.chkShow)
        Me.Controls.Add(Me.Grouper2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Grouper1)
        Me.Controls.Add(Me.gpRecent)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStartPage"
        Me.Text = "Start Page"
        Me.gpRecent.ResumeLayout(False)
        Me.gpRecent.PerformLayout()
        Me.Grouper1.ResumeLayout(False)
        Me.Grouper2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gpRecent As CodeVendor.Controls.Grouper
    Friend WithEvents Grouper1 As CodeVendor.Controls.Grouper
    Friend WithEvents llHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents llOpenProject As System.Windows.Forms.LinkLabel
    Friend WithEvents llNewProject As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Grouper2 As CodeVendor.Controls.Grouper
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents chkShow As System.Windows.Forms.CheckBox
    Friend WithEvents lblRecent As System.Windows.Forms.Label
    Friend WithEvents chkClosePage As System.Windows.Forms.CheckBox
    Friend WithEvents llTutorials As System.Windows.Forms.LinkLabel
End Class
