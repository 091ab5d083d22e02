<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgBuildEvents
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
        Me.chkPreBuild = New System.Windows.Forms.CheckBox()
        Me.txtPreBuild = New System.Windows.Forms.TextBox()
        Me.chkPostBuild = New System.Windows.Forms.CheckBox()
        Me.txtPostBuild = New System.Windows.Forms.TextBox()
        Me.optAlways = New System.Windows.Forms.RadioButton()
        Me.optOnSuccess = New System.Windows.Forms.RadioButton()
        Me.btnMacros = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkPreBuild
        '
        Me.chkPreBuild.AutoSize = True
        Me.chkPreBuild.Location = New System.Drawing.Point(12, 12)
        Me.chkPreBuild.Name = "chkPreBuild"
        Me.chkPreBuild.Text = "Run before the build:"
        '
        'txtPreBuild
        '
        Me.txtPreBuild.Location = New System.Drawing.Point(12, 35)
        Me.txtPreBuild.Name = "txtPreBuild"
        Me.txtPreBuild.Size = New System.Drawing.Size(420, 60)
        Me.txtPreBuild.Multiline = True
        Me.txtPreBuild.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'chkPostBuild
        '
        Me.chkPostBuild.AutoSize = True
        Me.chkPostBuild.Location = New System.Drawing.Point(12, 105)
        Me.chkPostBuild.Name = "chkPostBuild"
        Me.chkPostBuild.Text = "Run after the build:"
        '
        'txtPostBuild
        '
        Me.txtPostBuild.Location = New System.Drawing.Point(12, 128)
        Me.txtPostBuild.Name = "txtPostBuild"
        Me.txtPostBuild.Size = New System.Drawing.Size(420, 60)
        Me.txtPostBuild.Multiline = True
        Me.txtPostBuild.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'optAlways
        '
        Me.optAlways.AutoSize = True
        Me.optAlways.Location = New System.Drawing.Point(30, 196)
        Me.optAlways.Name = "optAlways"
        Me.optAlways.Text = "Always"
        '
        'optOnSuccess
        '
        Me.optOnSuccess.AutoSize = True
        Me.optOnSuccess.Location = New System.Drawing.Point(110, 196)
        Me.optOnSuccess.Name = "optOnSuccess"
        Me.optOnSuccess.Text = "When the build succeeds"
        '
        'btnMacros
        '
        Me.btnMacros.Location = New System.Drawing.Point(12, 230)
        Me.btnMacros.Name = "btnMacros"
        Me.btnMacros.Size = New System.Drawing.Size(75, 23)
        Me.btnMacros.Text = "Macros..."
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(276, 230)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(357, 230)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.Text = "Cancel"
        '
        'dlgBuildEvents
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(444, 265)
        Me.Controls.Add(Me.chkPreBuild)
        Me.Controls.Add(Me.txtPreBuild)
        Me.Controls.Add(Me.chkPostBuild)
        Me.Controls.Add(Me.txtPostBuild)
        Me.Controls.Add(Me.optAlways)
        Me.Controls.Add(Me.optOnSuccess)
        Me.Controls.Add(Me.btnMacros)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgBuildEvents"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Build Events"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkPreBuild As System.Windows.Forms.CheckBox
    Friend WithEvents txtPreBuild As System.Windows.Forms.TextBox
    Friend WithEvents chkPostBuild As System.Windows.Forms.CheckBox
    Friend WithEvents txtPostBuild As System.Windows.Forms.TextBox
    Friend WithEvents optAlways As System.Windows.Forms.RadioButton
    Friend WithEvents optOnSuccess As System.Windows.Forms.RadioButton
    Friend WithEvents btnMacros As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
