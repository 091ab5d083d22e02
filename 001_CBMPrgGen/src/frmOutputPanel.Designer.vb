<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutputPanel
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
        Me.tcOutput = New System.Windows.Forms.TabControl()
        Me.tpOutput = New System.Windows.Forms.TabPage()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.tpErrors = New System.Windows.Forms.TabPage()
        Me.lvErrors = New System.Windows.Forms.ListView()
        Me.colKind = New System.Windows.Forms.ColumnHeader()
        Me.colMessage = New System.Windows.Forms.ColumnHeader()
        Me.colFile = New System.Windows.Forms.ColumnHeader()
        Me.colLine = New System.Windows.Forms.ColumnHeader()
        Me.tpCommand = New System.Windows.Forms.TabPage()
        Me.txtConsole = New System.Windows.Forms.TextBox()
        Me.txtCommand = New System.Windows.Forms.TextBox()
        Me.tcOutput.SuspendLayout()
        Me.tpOutput.SuspendLayout()
        Me.tpErrors.SuspendLayout()
        Me.tpCommand.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcOutput
        '
        Me.tcOutput.Controls.Add(Me.tpOutput)
        Me.tcOutput.Controls.Add(Me.tpErrors)
        Me.tcOutput.Controls.Add(Me.tpCommand)
        Me.tcOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcOutput.Location = New System.Drawing.Point(0, 0)
        Me.tcOutput.Name = "tcOutput"
        Me.tcOutput.SelectedIndex = 0
        Me.tcOutput.Size = New System.Drawing.Size(784, 161)
        Me.tcOutput.TabIndex = 0
        '
        'tpOutput
        '
        Me.tpOutput.Controls.Add(Me.txtOutput)
        Me.tpOutput.Location = New System.Drawing.Point(4, 22)
        Me.tpOutput.Name = "tpOutput"
        Me.tpOutput.Size = New System.Drawing.Size(776, 135)
        Me.tpOutput.TabIndex = 0
        Me.tpOutput.Text = "Output"
        Me.tpOutput.UseVisualStyleBackColor = True
        '
        'txtOutput
        '
        Me.txtOutput.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutput.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtOutput.Location = New System.Drawing.Point(0, 0)
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtOutput.Size = New System.Drawing.Size(776, 135)
        Me.txtOutput.TabIndex = 0
        Me.txtOutput.WordWrap = False
        '
        'tpErrors
        '
        Me.tpErrors.Controls.Add(Me.lvErrors)
        Me.tpErrors.Location = New System.Drawing.Point(4, 22)
        Me.tpErrors.Name = "tpErrors"
        Me.tpErrors.Size = New System.Drawing.Size(776, 135)
        Me.tpErrors.TabIndex = 1
        Me.tpErrors.Text = "Errors"
        Me.tpErrors.UseVisualStyleBackColor = True
        '
        'lvErrors
        '
        Me.lvErrors.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colKind, Me.colMessage, Me.colFile, Me.colLine})
        Me.lvErrors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvErrors.FullRowSelect = True
        Me.lvErrors.HideSelection = False
        Me.lvErrors.Location = New System.Drawing.Point(0, 0)
        Me.lvErrors.MultiSelect = False
        Me.lvErrors.Name = "lvErrors"
        Me.lvErrors.Size = New System.Drawing.Size(776, 135)
        Me.lvErrors.TabIndex = 0
        Me.lvErrors.UseCompatibleStateImageBehavior = False
        Me.lvErrors.View = System.Windows.Forms.View.Details
        '
        'colKind
        '
        Me.colKind.Text = "Type"
        Me.colKind.Width = 70
        '
        'colMessage
        '
        Me.colMessage.Text = "Description"
        Me.colMessage.Width = 420
        '
        'colFile
        '
        Me.colFile.Text = "File"
        Me.colFile.Width = 200
        '
        'colLine
        '
        Me.colLine.Text = "Line"
        Me.colLine.Width = 60
        '
        'tpCommand
        '
        Me.tpCommand.Controls.Add(Me.txtConsole)
        Me.tpCommand.Controls.Add(Me.txtCommand)
        Me.tpCommand.Location = New System.Drawing.Point(4, 22)
        Me.tpCommand.Name = "tpCommand"
        Me.tpCommand.Size = New System.Drawing.Size(776, 135)
        Me.tpCommand.TabIndex = 2
        Me.tpCommand.Text = "Command"
        Me.tpCommand.UseVisualStyleBackColor = True
        '
        'txtConsole
        '
        Me.txtConsole.BackColor = System.Drawing.SystemColors.Window
        Me.txtConsole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConsole.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtConsole.Location = New System.Drawing.Point(0, 0)
        Me.txtConsole.Multiline = True
        Me.txtConsole.Name = "txtConsole"
        Me.txtConsole.ReadOnly = True
        Me.txtConsole.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtConsole.Size = New System.Drawing.Size(776, 115)
        Me.txtConsole.TabIndex = 1
        Me.txtConsole.WordWrap = False
        '
        'txtCommand
        '
        Me.txtCommand.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtCommand.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtCommand.Location = New System.Drawing.Point(0, 115)
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(776, 20)
        Me.txtCommand.TabIndex = 0
        '
        'frmOutputPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 161)
        Me.Controls.Add(Me.tcOutput)
        Me.Name = "frmOutputPanel"
        Me.ShowInTaskbar = False
        Me.Text = "Output"
        Me.tcOutput.ResumeLayout(False)
        Me.tpOutput.ResumeLayout(False)
        Me.tpOutput.PerformLayout()
        Me.tpErrors.ResumeLayout(False)
        Me.tpCommand.ResumeLayout(False)
        Me.tpCommand.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcOutput As System.Windows.Forms.TabControl
    Friend WithEvents tpOutput As System.Windows.Forms.TabPage
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents tpErrors As System.Windows.Forms.TabPage
    Friend WithEvents lvErrors As System.Windows.Forms.ListView
    Friend WithEvents colKind As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMessage As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLine As System.Windows.Forms.ColumnHeader
    Friend WithEvents tpCommand As System.Windows.Forms.TabPage
    Friend WithEvents txtConsole As System.Windows.Forms.TextBox
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
End Class
