<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DlgConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is always disposed, even if disposing the
        ' component list throws.
        Try
            ' InitializeComponent never creates components, so it can be Nothing here. It is only
            ' disposed when called from Dispose, not from the finalizer.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblPBASIC = New System.Windows.Forms.Label()
        Me.lblDiskImages = New System.Windows.Forms.Label()
        Me.lblBinEdit = New System.Windows.Forms.Label()
        Me.lblKick = New System.Windows.Forms.Label()
        Me.lblGit = New System.Windows.Forms.Label()
        Me.lblIDE = New System.Windows.Forms.Label()
        Me.lblPalette = New System.Windows.Forms.Label()
        Me.lblScreenDesigner = New System.Windows.Forms.Label()
        Me.lblDebugger = New System.Windows.Forms.Label()
        Me.lblColours = New System.Windows.Forms.Label()
        Me.lblPrgImport = New System.Windows.Forms.Label()
        Me.lblCodeGen = New System.Windows.Forms.Label()
        Me.lblEmu = New System.Windows.Forms.Label()
        Me.lblConstants = New System.Windows.Forms.Label()
        Me.lblTargets = New System.Windows.Forms.Label()
        Me.lblFonts = New System.Windows.Forms.Label()
        Me.lblTools = New System.Windows.Forms.Label()
        Me.lblAssembler = New System.Windows.Forms.Label()
        Me.lblGeneral = New System.Windows.Forms.Label()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button2, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(464, 540)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(212, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(73, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(64, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(143, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(65, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Help"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblFiles)
        Me.Panel1.Controls.Add(Me.lblPBASIC)
        Me.Panel1.Controls.Add(Me.lblDiskImages)
        Me.Panel1.Controls.Add(Me.lblBinEdit)
        Me.Panel1.Controls.Add(Me.lblKick)
        Me.Panel1.Controls.Add(Me.lblGit)
        Me.Panel1.Controls.Add(Me.lblIDE)
        Me.Panel1.Controls.Add(Me.lblPalette)
        Me.Panel1.Controls.Add(Me.lblScreenDesigner)
        Me.Panel1.Controls.Add(Me.lblDebugger)
        Me.Panel1.Controls.Add(Me.lblColours)
        Me.Panel1.Controls.Add(Me.lblPrgImport)
        Me.Panel1.Controls.Add(Me.lblCodeGen)
        Me.Panel1.Controls.Add(Me.lblEmu)
        Me.Panel1.Controls.Add(Me.lblConstants)
        Me.Panel1.Controls.Add(Me.lblTargets)
        Me.Panel1.Controls.Add(Me.lblFonts)
        Me.Panel1.Controls.Add(Me.lblTools)
        Me.Panel1.Controls.Add(Me.lblAssembler)
        Me.Panel1.Controls.Add(Me.lblGeneral)
        Me.Panel1.Controls.Add(Me.lblProject)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(144, 505)
        Me.Panel1.TabIndex = 2
        '
        'lblPBASIC
        '
        Me.lblPBASIC.Location = New System.Drawing.Point(1, 451)
        Me.lblPBASIC.Name = "lblPBASIC"
        Me.lblPBASIC.Size = New System.Drawing.Size(140, 25)
        Me.lblPBASIC.TabIndex = 21
        Me.lblPBASIC.Text = "pBASIC"
        Me.lblPBASIC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDiskImages
        '
        Me.lblDiskImages.Location = New System.Drawing.Point(1, 401)
        Me.lblDiskImages.Name = "lblDiskImages"
        Me.lblDiskImages.Size = New System.Drawing.Size(140, 25)
        Me.lblDiskImages.TabIndex = 20
        Me.lblDiskImages.Text = "Disk Images"
        Me.lblDiskImages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBinEdit
        '
        Me.lblBinEdit.Location = New System.Drawing.Point(1, 426)
        Me.lblBinEdit.Name = "lblBinEdit"
        Me.lblBinEdit.Size = New System.Drawing.Size(140, 25)
        Me.lblBinEdit.TabIndex = 19
        Me.lblBinEdit.Text = "Binary Editor"
        Me.lblBinEdit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKick
        '
        Me.lblKick.Location = New System.Drawing.Point(1, 376)
        Me.lblKick.Name = "lblKick"
        Me.lblKick.Size = New System.Drawing.Size(140, 25)
        Me.lblKick.TabIndex = 18
        Me.lblKick.Text = "Kick Assembler"
        Me.lblKick.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGit
        '
        Me.lblGit.Location = New System.Drawing.Point(1, 351)
        Me.lblGit.Name = "lblGit"
        Me.lblGit.Size = New System.Drawing.Size(140, 25)
        Me.lblGit.TabIndex = 17
        Me.lblGit.Text = "Git"
        Me.lblGit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIDE
        '
        Me.lblIDE.Location = New System.Drawing.Point(1, 326)
        Me.lblIDE.Name = "lblIDE"
        Me.lblIDE.Size = New System.Drawing.Size(140, 25)
        Me.lblIDE.TabIndex = 16
        Me.lblIDE.Text = "IDE Colours"
        Me.lblIDE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPalette
        '
        Me.lblPalette.Location = New System.Drawing.Point(1, 301)
        Me.lblPalette.Name = "lblPalette"
        Me.lblPalette.Size = New System.Drawing.Size(140, 25)
        Me.lblPalette.TabIndex = 15
        Me.lblPalette.Text = "Palette (C64)"
        Me.lblPalette.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblScreenDesigner
        '
        Me.lblScreenDesigner.Location = New System.Drawing.Point(1, 276)
        Me.lblScreenDesigner.Name = "lblScreenDesigner"
        Me.lblScreenDesigner.Size = New System.Drawing.Size(140, 25)
        Me.lblScreenDesigner.TabIndex = 14
        Me.lblScreenDesigner.Text = "Screen Editor"
        Me.lblScreenDesigner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDebugger
        '
        Me.lblDebugger.Location = New System.Drawing.Point(1, 251)
        Me.lblDebugger.Name = "lblDebugger"
        Me.lblDebugger.Size = New System.Drawing.Size(140, 25)
        Me.lblDebugger.TabIndex = 13
        Me.lblDebugger.Text = "Debugger"
        Me.lblDebugger.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblColours
        '
        Me.lblColours.Location = New System.Drawing.Point(1, 226)
        Me.lblColours.Name = "lblColours"
        Me.lblColours.Size = New System.Drawing.Size(140, 25)
        Me.lblColours.TabIndex = 12
        Me.lblColours.Text = "Syntax Colouring"
        Me.lblColours.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrgImport
        '
        Me.lblPrgImport.Location = New System.Drawing.Point(1, 176)
        Me.lblPrgImport.Name = "lblPrgImport"
        Me.lblPrgImport.Size = New System.Drawing.Size(140, 25)
        Me.lblPrgImport.TabIndex = 11
        Me.lblPrgImport.Text = "prg Import"
        Me.lblPrgImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCodeGen
        '
        Me.lblCodeGen.Location = New System.Drawing.Point(1, 201)
        Me.lblCodeGen.Name = "lblCodeGen"
        Me.lblCodeGen.Size = New System.Drawing.Size(140, 25)
        Me.lblCodeGen.TabIndex = 10
        Me.lblCodeGen.Text = "BASIC Code Generation"
        Me.lblCodeGen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEmu
        '
        Me.lblEmu.Location = New System.Drawing.Point(1, 151)
        Me.lblEmu.Name = "lblEmu"
        Me.lblEmu.Size = New System.Drawing.Size(140, 25)
        Me.lblEmu.TabIndex = 9
        Me.lblEmu.Text = "Emulator Control"
        Me.lblEmu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblConstants
        '
        Me.lblConstants.Location = New System.Drawing.Point(1, 126)
        Me.lblConstants.Name = "lblConstants"
        Me.lblConstants.Size = New System.Drawing.Size(140, 25)
        Me.lblConstants.TabIndex = 8
        Me.lblConstants.Text = "BASIC Constants"
        Me.lblConstants.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTargets
        '
        Me.lblTargets.Location = New System.Drawing.Point(-1, 515)
        Me.lblTargets.Name = "lblTargets"
        Me.lblTargets.Size = New System.Drawing.Size(140, 16)
        Me.lblTargets.TabIndex = 5
        Me.lblTargets.Text = "Targets"
        Me.lblTargets.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTargets.Visible = False
        '
        'lblFonts
        '
        Me.lblFonts.Location = New System.Drawing.Point(1, 101)
        Me.lblFonts.Name = "lblFonts"
        Me.lblFonts.Size = New System.Drawing.Size(140, 25)
        Me.lblFonts.TabIndex = 4
        Me.lblFonts.Text = "Fonts"
        Me.lblFonts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTools
        '
        Me.lblTools.Location = New System.Drawing.Point(1, 76)
        Me.lblTools.Name = "lblTools"
        Me.lblTools.Size = New System.Drawing.Size(140, 25)
        Me.lblTools.TabIndex = 3
        Me.lblTools.Text = "Tools"
        Me.lblTools.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAssembler
        '
        Me.lblAssembler.Location = New System.Drawing.Point(1, 51)
        Me.lblAssembler.Name = "lblAssembler"
        Me.lblAssembler.Size = New System.Drawing.Size(140, 25)
        Me.lblAssembler.TabIndex = 2
        Me.lblAssembler.Text = "Assembler"
        Me.lblAssembler.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGeneral
        '
        Me.lblGeneral.Location = New System.Drawing.Point(1, 26)
        Me.lblGeneral.Name = "lblGeneral"
        Me.lblGeneral.Size = New System.Drawing.Size(140, 25)
        Me.lblGeneral.TabIndex = 1
        Me.lblGeneral.Text = "General"
        Me.lblGeneral.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProject
        '
        Me.lblProject.Location = New System.Drawing.Point(1, 1)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(140, 25)
        Me.lblProject.TabIndex = 0
        Me.lblProject.Text = "Project"
        Me.lblProject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(13, 526)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(664, 4)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(11, 538)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(110, 23)
        Me.btnExport.TabIndex = 4
        Me.btnExport.Text = "Export Settings..."
        Me.btnExport.UseVisualStyleBackColor = True
        Me.btnExport.Visible = False
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(129, 538)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(110, 23)
        Me.btnImport.TabIndex = 5
        Me.btnImport.Text = "Import Settings..."
        Me.btnImport.UseVisualStyleBackColor = True
        Me.btnImport.Visible = False
        '
        'lblFiles
        '
        Me.lblFiles.Location = New System.Drawing.Point(1, 476)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(140, 25)
        Me.lblFiles.TabIndex = 22
        Me.lblFiles.Text = "Files"
        Me.lblFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DlgConfig
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 581)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' OK_Button is the form's AcceptButton, so Enter clicks it. Unlike Button1 it sets no
    ''' DialogResult here, so neither pressing it nor pressing Enter closes the dialog by itself.
    ''' </summary>
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    ''' <summary>
    ''' Button1 is the Cancel button because its DialogResult is Cancel, and Button2 is the Help
    ''' button.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Panel1 is the sidebar, 144 by 505 with the window background colour. Each page label inside
    ''' it is 140 wide at x 1, just inside the single-pixel border.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents lblGeneral As System.Windows.Forms.Label
    Friend WithEvents lblAssembler As System.Windows.Forms.Label
    Friend WithEvents lblTools As System.Windows.Forms.Label
    ''' <summary>
    ''' Browsing starts at My Computer, so every drive is reachable from the root of the folder
    ''' dialog.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' PictureBox1 only draws a 664 by 4 sunken line at y 526 between the pages and the bottom
    ''' buttons. TabStop is False, so focus never lands on it.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblFonts As System.Windows.Forms.Label
    ''' <summary>
    ''' This label sits at y 515, below the panel's 505 height, and is hidden, so it takes no place
    ''' in the sidebar.
    ''' </summary>
    Friend WithEvents lblTargets As System.Windows.Forms.Label
    Friend WithEvents lblConstants As System.Windows.Forms.Label
    Friend WithEvents lblEmu As System.Windows.Forms.Label
    ''' <summary>
    ''' The on-screen order follows y, not TabIndex. prg Import at y 176 sits above BASIC Code
    ''' Generation at y 201, even though its TabIndex is 11 against 10.
    ''' </summary>
    Friend WithEvents lblPrgImport As System.Windows.Forms.Label
    Friend WithEvents lblCodeGen As System.Windows.Forms.Label
    Friend WithEvents lblColours As System.Windows.Forms.Label
    ''' <summary>
    ''' Button2 shares the button table with OK and Cancel, in column 2 of three equal columns of
    ''' the 212-wide table at x 464.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblDebugger As System.Windows.Forms.Label
    Friend WithEvents lblScreenDesigner As System.Windows.Forms.Label
    Friend WithEvents lblPalette As System.Windows.Forms.Label
    Friend WithEvents lblIDE As System.Windows.Forms.Label
    ''' <summary>
    ''' btnExport and btnImport start hidden, at x 11 and x 129 on the bottom row, clear of the
    ''' button table that begins at x 464.
    ''' </summary>
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents lblGit As System.Windows.Forms.Label
    Friend WithEvents lblKick As System.Windows.Forms.Label
    Friend WithEvents lblBinEdit As System.Windows.Forms.Label
    ''' <summary>
    ''' Disk Images at y 401 shows above Binary Editor at y 426, although its TabIndex is 20 against
    ''' 19.
    ''' </summary>
    Friend WithEvents lblDiskImages As System.Windows.Forms.Label
    Friend WithEvents lblPBASIC As System.Windows.Forms.Label
    ''' <summary>
    ''' Sidebar entries are 25 pixels high and stacked from y 1. This last one spans 476 to 501,
    ''' which fits inside the 505-high panel, so another entry needs a taller panel.
    ''' </summary>
    Friend WithEvents lblFiles As System.Windows.Forms.Label

    'Sizes of all group boxes
    Public Const GBSIZEX As Integer = 509
    ''' <summary>
    ''' A group box placed at yPos 11 ends at 11 + 508 = 519, which stays above the separator line
    ''' at y 526.
    ''' </summary>
    Public Const GBSIZEY As Integer = 508
    'Images for derived label
    Private imgOver As Image
    Private imgSelected As Image
    'Bitmaps for default label
    Private imgOverR As Bitmap
    Private imgSelectedR As Bitmap
    'Indicators, used on exit
    Private m_bChangedPrgFont As Boolean
    ''' <summary>
    ''' Together with m_bChangedPrgFont, this records a font change made while the dialog is open.
    ''' </summary>
    Private m_bChangedMemFont As Boolean
    'Focus indicators
    Private bLblAssembler As Boolean
    ''' <summary>
    ''' There is one flag for each sidebar label.
    ''' </summary>
    Private bLblTools As Boolean
    Private bLblGeneral As Boolean
    Private bLblProject As Boolean
    Private bLblFonts As Boolean
    Private bLblConstants As Boolean
    Private bLblEmu As Boolean
    Private bLblCodeGen As Boolean
    Private bLblPrgImport As Boolean
    Private bLblColours As Boolean
    Private bLblDebugger As Boolean
    Private bLblScreenDesigner As Boolean
    Private bLblPalette As Boolean
    Private bLblIDE As Boolean
    Private bLblGit As Boolean
    Private bLblKick As Boolean
    ''' <summary>
    ''' Visual Basic names are not case-sensitive, so blblBinEdit and bLblBinEdit name this same
    ''' field. The lowercase prefix on the last four flags makes no difference.
    ''' </summary>
    Private blblBinEdit As Boolean
    Private blblDiskImages As Boolean
    Private blblPBASIC As Boolean
    Private blblFiles As Boolean
    ''' <summary>
    ''' The page to pre-select when the dialog loads
    ''' </summary>
    Private m_nPageToShow As Integer
    ''' <summary>
    ''' The Current config file version
    ''' </summary>
    Private m_nConfigVersion As Integer
    ''' <summary>
    ''' The Current Emulator selected
    ''' </summary>
    Private m_nCurrentEmu As Integer
    ''' <summary>
    ''' Which page we're currently on
    ''' </summary>
    Private m_eCurrentPage As ConfigPages
    ''' <summary>
    ''' xPosition we are continually updating.
    ''' </summary>
    Private xPos As Integer
    ''' <summary>
    ''' Fixed yPos
    ''' </summary>
    Private Const yPos As Integer = 11
    'Emulator constants
    Private Const emuC64 As Integer = 0
    ''' <summary>
    ''' The emulator codes run consecutively from 0 to 10.
    ''' </summary>
    Private Const emuVic20 As Integer = 1
    Private Const emuC128 As Integer = 2
    Private Const emuC16 As Integer = 3
    Private Const emuPlus4 As Integer = 4
    Private Const emuPETBV2 As Integer = 5
    Private Const emuPETBV4 As Integer = 6
    ''' <summary>
    ''' The two Vic-20 memory variants take codes 7 and 8 rather than following emuVic20 at 1, so
    ''' related machines do not have adjacent codes.
    ''' </summary>
    Private Const emuVic203K As Integer = 7
    Private Const emuVic208K As Integer = 8
    Private Const emuMega65 As Integer = 9
    ''' <summary>
    ''' emuX16 is the highest code, so an array indexed by emulator code needs bounds 0 to 10, which
    ''' is 11 entries.
    ''' </summary>
    Private Const emuX16 As Integer = 10
    'Nasty internal font not supporting err msg
    Private Const szFontErrMsg As String = "This may not be a True Type font. CBM prg Studio may need to be restarted to use it."
    'Array with target emu details.
    Private stTargetEmuParams() As EmuParams
    'Load config sets this.
    Private m_bLoadedConfig As Boolean
    ''' <summary>
    ''' Highlight colour
    ''' </summary>
    Private m_cBackHighlightColour As Color
End Class
