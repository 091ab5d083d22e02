Imports System.Xml.Linq

''' <summary>
''' Loading and saving the options: each page label shows its page's GroupBox beside the labels,
''' Load fills every page from My.Settings and OK writes every page back. The buttons of the
''' designed pages are handled here (the handlers DlgConfig_FormClosing removes).
''' </summary>
Partial Public Class DlgConfig

    ''' <summary>
    ''' The label of each page.
    ''' </summary>
    Private m_dLabels As Dictionary(Of Label, ConfigPages)

#Region "Pages and labels"

    ''' <summary>
    ''' The GroupBox a page shows, or Nothing for a page that has none (Binary Editor).
    ''' </summary>
    Private Function PageGroupBox(ByVal ePage As ConfigPages) As GroupBox
        ' Each page maps to the GroupBox of its own designer form, and a page with no Case here
        ' reaches the final Return. ShowPage uses the result to place a page, DeSelectLabels and
        ' the Binary Editor branch use it to show or hide pages, and SavePages uses it in reverse
        ' to find a page's label from a form. For that reason each GroupBox must belong to exactly
        ' one page.
        Select Case ePage
            Case ConfigPages.Project : Return My.Forms.frmCfgProject.GroupBox1
            Case ConfigPages.General : Return My.Forms.frmCfgGeneral.GroupBox1
            Case ConfigPages.Assembler : Return My.Forms.frmCfgAssembler.GroupBox1
            Case ConfigPages.Tools : Return My.Forms.frmCfgTools.GroupBox1
            Case ConfigPages.Fonts : Return My.Forms.frmCfgFonts.GroupBox1
            Case ConfigPages.Constants : Return My.Forms.frmCfgConstants.GroupBox1
            Case ConfigPages.Emulator : Return My.Forms.frmCfgEmu.GroupBox1
            Case ConfigPages.Import : Return My.Forms.frmCfgPrgImport.GroupBox1
            Case ConfigPages.CodeGen : Return My.Forms.frmCfgCodeGen.GroupBox1
            Case ConfigPages.Colouring : Return My.Forms.frmCfgColouring.GroupBox1
            Case ConfigPages.Debugger : Return My.Forms.frmCfgDebugger.GroupBox1
            Case ConfigPages.ScreenDesigner : Return My.Forms.frmCfgScreenDesigner.GroupBox1
            Case ConfigPages.Palette : Return My.Forms.frmCfgPalette.GroupBox1
            Case ConfigPages.IDE : Return My.Forms.frmCfgIDE.GroupBox1
            Case ConfigPages.Git : Return My.Forms.frmCfgGit.GroupBox1
            Case ConfigPages.KickAssembler : Return My.Forms.frmCfgKick.GroupBox1
            Case ConfigPages.DiskImages : Return My.Forms.frmCfgDiskImage.GroupBox1
            Case ConfigPages.PBASIC : Return My.Forms.frmCfgPBASIC.GroupBox1
            Case ConfigPages.Files : Return My.Forms.frmCfgFiles.GroupBox1
        End Select
        ' BinaryEditor has no Case above, so it ends up here. ShowPage reads Nothing as "hide
        ' every page already shown".
        Return Nothing
    End Function

    ''' <summary>
    ''' The pages made of frmCfgPage, which load and save themselves.
    ''' </summary>
    Private Function PlainPages() As frmCfgPage()
        ' Only these ten forms go through frmCfgPage.LoadSettings and SaveSettings; LoadPages and
        ' SavePages fill and read every other page control by control. A form added here is loaded
        ' and saved without further code. Its GroupBox must also be listed in PageGroupBox,
        ' because SavePages finds the page to show by that GroupBox when SaveSettings fails.
        Return New frmCfgPage() {My.Forms.frmCfgProject, My.Forms.frmCfgAssembler, My.Forms.frmCfgCodeGen,
                                 My.Forms.frmCfgDebugger, My.Forms.frmCfgPalette, My.Forms.frmCfgIDE,
                                 My.Forms.frmCfgKick, My.Forms.frmCfgDiskImage, My.Forms.frmCfgPBASIC,
                                 My.Forms.frmCfgFiles}
    End Function

    ''' <summary>
    ''' The focus flag of a page's label (the Help button reads them).
    ''' </summary>
    Private Sub SetLabelFlag(ByVal ePage As ConfigPages, ByVal bValue As Boolean)
        ' Each page keeps its selected state in its own Boolean field. The Disk Images, pBASIC and
        ' Files click handlers in the other part set theirs directly, so the field names here must
        ' match theirs. A page with no Case is never marked selected, and its label would then
        ' lose its highlight on MouseLeave.
        Select Case ePage
            Case ConfigPages.Project : bLblProject = bValue
            Case ConfigPages.General : bLblGeneral = bValue
            Case ConfigPages.Assembler : bLblAssembler = bValue
            Case ConfigPages.Tools : bLblTools = bValue
            Case ConfigPages.Fonts : bLblFonts = bValue
            Case ConfigPages.Constants : bLblConstants = bValue
            Case ConfigPages.Emulator : bLblEmu = bValue
            Case ConfigPages.Import : bLblPrgImport = bValue
            Case ConfigPages.CodeGen : bLblCodeGen = bValue
            Case ConfigPages.Colouring : bLblColours = bValue
            Case ConfigPages.Debugger : bLblDebugger = bValue
            Case ConfigPages.ScreenDesigner : bLblScreenDesigner = bValue
            Case ConfigPages.Palette : bLblPalette = bValue
            Case ConfigPages.IDE : bLblIDE = bValue
            Case ConfigPages.Git : bLblGit = bValue
            Case ConfigPages.KickAssembler : bLblKick = bValue
            Case ConfigPages.BinaryEditor : blblBinEdit = bValue
            Case ConfigPages.DiskImages : blblDiskImages = bValue
            Case ConfigPages.PBASIC : blblPBASIC = bValue
            Case ConfigPages.Files : blblFiles = bValue
        End Select
    End Sub

    ''' <summary>
    ''' Reads the same fields SetLabelFlag writes. The shared hover handlers call it so that a
    ''' selected label is left alone. For example, after ShowPage(Git) sets bLblGit to True,
    ''' hovering lblGit changes nothing, and leaving it does not turn it back to black on white.
    ''' </summary>
    Private Function LabelFlag(ByVal ePage As ConfigPages) As Boolean
        Select Case ePage
            Case ConfigPages.Project : Return bLblProject
            Case ConfigPages.General : Return bLblGeneral
            Case ConfigPages.Assembler : Return bLblAssembler
            Case ConfigPages.Tools : Return bLblTools
            Case ConfigPages.Fonts : Return bLblFonts
            Case ConfigPages.Constants : Return bLblConstants
            Case ConfigPages.Emulator : Return bLblEmu
            Case ConfigPages.Import : Return bLblPrgImport
            Case ConfigPages.CodeGen : Return bLblCodeGen
            Case ConfigPages.Colouring : Return bLblColours
            Case ConfigPages.Debugger : Return bLblDebugger
            Case ConfigPages.ScreenDesigner : Return bLblScreenDesigner
            Case ConfigPages.Palette : Return bLblPalette
            Case ConfigPages.IDE : Return bLblIDE
            Case ConfigPages.Git : Return bLblGit
            Case ConfigPages.KickAssembler : Return bLblKick
            Case ConfigPages.BinaryEditor : Return blblBinEdit
            Case ConfigPages.DiskImages : Return blblDiskImages
            Case ConfigPages.PBASIC : Return blblPBASIC
            Case ConfigPages.Files : Return blblFiles
        End Select
        ' A page with no Case reads as unselected, so its label always reacts to hover.
        Return False
    End Function

    ''' <summary>
    ''' Every label back to black on white and unselected. The pages shown so far can be seen again;
    ''' the one in front is the one shown.
    ''' </summary>
    Private Sub DeSelectLabels()
        ' m_dLabels must already be built, because this walks it, and DlgConfig_Load fills it
        ' before the first ShowPage. The loop resets every label and clears every flag, so
        ' afterwards the caller can mark exactly one label as selected.
        For Each oLabel As KeyValuePair(Of Label, ConfigPages) In m_dLabels
            oLabel.Key.Image = Nothing
            oLabel.Key.ForeColor = Color.Black
            oLabel.Key.BackColor = Color.White
            SetLabelFlag(oLabel.Value, False)
            Dim gbPage As GroupBox = PageGroupBox(oLabel.Value)
            ' Only GroupBoxes already moved into this dialog (Parent Is Me) are touched. This
            ' undoes the hiding done when the Binary Editor label was shown, while pages never
            ' opened stay inside their own designer forms.
            If gbPage IsNot Nothing AndAlso gbPage.Parent Is Me Then gbPage.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Selects a label and shows its page, as the Disk Images, pBASIC and Files labels do.
    ''' </summary>
    Private Sub ShowPage(ByVal ePage As ConfigPages)
        ' Deselecting first leaves only the flag set below true, so exactly one label is
        ' highlighted and protected from the hover handlers.
        DeSelectLabels()
        ' First needs a label for ePage and throws InvalidOperationException when none exists, so
        ' every ConfigPages value passed here must be in m_dLabels. For example,
        ' ShowPage(ConfigPages.Git) finds lblGit.
        Dim lblPage As Label = m_dLabels.First(Function(o) o.Value = ePage).Key
        lblPage.ForeColor = Color.White
        lblPage.BackColor = m_cBackHighlightColour
        ' The flag is set after DeSelectLabels cleared it. MouseLeave then keeps this label
        ' highlighted when the pointer moves off.
        SetLabelFlag(ePage, True)
        Dim gbPage As GroupBox = PageGroupBox(ePage)
        If gbPage IsNot Nothing Then
            ' Adding the GroupBox moves it out of its designer form into this dialog, because a
            ' control has only one parent. Location and Size are set on every call so every page
            ' fills the same rectangle, starting at xPos, which DlgConfig_Load derives from
            ' Panel1.
            Me.Controls.Add(gbPage)
            gbPage.Location = New System.Drawing.Point(xPos, yPos)
            gbPage.Size = New System.Drawing.Size(GBSIZEX, GBSIZEY)
            ' All added pages overlap exactly, so the one brought to the front is the one the user
            ' sees.
            gbPage.BringToFront()
        Else
            ' A page without a GroupBox shows none of the others.
            For Each oLabel As KeyValuePair(Of Label, ConfigPages) In m_dLabels
                ' Hidden GroupBoxes stay in this dialog. DeSelectLabels makes them visible again
                ' on the next selection, and the GroupBox brought to the front then decides what
                ' shows.
                Dim gbOther As GroupBox = PageGroupBox(oLabel.Value)
                If gbOther IsNot Nothing AndAlso gbOther.Parent Is Me Then gbOther.Visible = False
            Next
        End If
        ' btnImport_Click reads this back to show the same page again after the controls are
        ' reloaded.
        m_eCurrentPage = ePage
    End Sub

    ''' <summary>
    ''' One handler serves seventeen labels. lblDiskImages, lblPBASIC and lblFiles are not in the
    ''' list because their own Click handlers in the other part do the same work. A label added to
    ''' this list must also be added to m_dLabels, or the dictionary lookup throws
    ''' KeyNotFoundException.
    ''' </summary>
    Private Sub lblPage_Click(sender As Object, e As EventArgs) Handles lblProject.Click, lblGeneral.Click, lblAssembler.Click, lblTools.Click, lblFonts.Click, lblConstants.Click, lblEmu.Click, lblPrgImport.Click, lblCodeGen.Click, lblColours.Click, lblDebugger.Click, lblScreenDesigner.Click, lblPalette.Click, lblIDE.Click, lblGit.Click, lblKick.Click, lblBinEdit.Click
        ShowPage(m_dLabels(CType(sender, Label)))
    End Sub

    ''' <summary>
    ''' The highlight is applied on hover only while the label is unselected, so hovering cannot
    ''' change how the current page's label looks.
    ''' </summary>
    Private Sub lblPage_MouseEnter(sender As Object, e As EventArgs) Handles lblProject.MouseEnter, lblGeneral.MouseEnter, lblAssembler.MouseEnter, lblTools.MouseEnter, lblFonts.MouseEnter, lblConstants.MouseEnter, lblEmu.MouseEnter, lblPrgImport.MouseEnter, lblCodeGen.MouseEnter, lblColours.MouseEnter, lblDebugger.MouseEnter, lblScreenDesigner.MouseEnter, lblPalette.MouseEnter, lblIDE.MouseEnter, lblGit.MouseEnter, lblKick.MouseEnter, lblBinEdit.MouseEnter
        Dim lblPage As Label = CType(sender, Label)
        If Not LabelFlag(m_dLabels(lblPage)) Then
            lblPage.ForeColor = Color.White
            lblPage.BackColor = m_cBackHighlightColour
        End If
    End Sub

    ''' <summary>
    ''' An unselected label returns to black on white. The selected one keeps the highlight ShowPage
    ''' gave it.
    ''' </summary>
    Private Sub lblPage_MouseLeave(sender As Object, e As EventArgs) Handles lblProject.MouseLeave, lblGeneral.MouseLeave, lblAssembler.MouseLeave, lblTools.MouseLeave, lblFonts.MouseLeave, lblConstants.MouseLeave, lblEmu.MouseLeave, lblPrgImport.MouseLeave, lblCodeGen.MouseLeave, lblColours.MouseLeave, lblDebugger.MouseLeave, lblScreenDesigner.MouseLeave, lblPalette.MouseLeave, lblIDE.MouseLeave, lblGit.MouseLeave, lblKick.MouseLeave, lblBinEdit.MouseLeave
        Dim lblPage As Label = CType(sender, Label)
        If Not LabelFlag(m_dLabels(lblPage)) Then
            lblPage.Image = Nothing
            lblPage.ForeColor = Color.Black
            lblPage.BackColor = Color.White
        End If
    End Sub

#End Region

#Region "Load"

    ''' <summary>
    ''' The order matters. The highlight colour and xPos must be set before ShowPage uses them, and
    ''' m_dLabels must exist before LoadPages and ShowPage walk it. If Panel1.Right is 150, every
    ''' page is placed at x = 162.
    ''' </summary>
    Private Sub DlgConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_cBackHighlightColour = SystemColors.Highlight
        xPos = Panel1.Right + 12
        ' btnExport_Click writes this value into the Version attribute of the exported file.
        m_nConfigVersion = 1
        ' The dictionary holds all twenty labels. It is both the list DeSelectLabels walks and the
        ' lookup from a clicked label to its page, so each label appears once with its own page.
        m_dLabels = New Dictionary(Of Label, ConfigPages) From {
            {lblProject, ConfigPages.Project}, {lblGeneral, ConfigPages.General}, {lblAssembler, ConfigPages.Assembler},
            {lblTools, ConfigPages.Tools}, {lblFonts, ConfigPages.Fonts}, {lblConstants, ConfigPages.Constants},
            {lblEmu, ConfigPages.Emulator}, {lblPrgImport, ConfigPages.Import}, {lblCodeGen, ConfigPages.CodeGen},
            {lblColours, ConfigPages.Colouring}, {lblDebugger, ConfigPages.Debugger}, {lblScreenDesigner, ConfigPages.ScreenDesigner},
            {lblPalette, ConfigPages.Palette}, {lblIDE, ConfigPages.IDE}, {lblGit, ConfigPages.Git},
            {lblKick, ConfigPages.KickAssembler}, {lblBinEdit, ConfigPages.BinaryEditor}, {lblDiskImages, ConfigPages.DiskImages},
            {lblPBASIC, ConfigPages.PBASIC}, {lblFiles, ConfigPages.Files}}

        ' These buttons belong to the page forms, not to this dialog, so their Click events are
        ' wired at run time to handlers in this class that act on those forms.
        AddHandler My.Forms.frmCfgConstants.btnAddCst.Click, AddressOf btnAddConstant_Click
        AddHandler My.Forms.frmCfgConstants.btnDeleteCst.Click, AddressOf btnDeleteConstant_Click
        AddHandler My.Forms.frmCfgTools.btnAdd.Click, AddressOf btnAdd_Click
        AddHandler My.Forms.frmCfgTools.btnDelete.Click, AddressOf btnDelete_Click
        AddHandler My.Forms.frmCfgFonts.btnFont.Click, AddressOf btnFont_Click
        AddHandler My.Forms.frmCfgFonts.btnMemFont.Click, AddressOf btnMem_Font_Click
        AddHandler My.Forms.frmCfgEmu.btnEmuPath.Click, AddressOf btnEmuBrowse_Click
        ' Click, not CheckedChanged, selects a target's emulator. SwitchEmu ignores a click on the
        ' target already shown, and the Checked change made in LoadPages raises no Click.
        AddHandler My.Forms.frmCfgEmu.optC64.Click, AddressOf optC64_Click
        AddHandler My.Forms.frmCfgEmu.optVIC20.Click, AddressOf optVIC20_Click
        AddHandler My.Forms.frmCfgEmu.optVIC203k.Click, AddressOf optVIC203K_Click
        AddHandler My.Forms.frmCfgEmu.optVIC208k.Click, AddressOf optVIC208K_Click
        AddHandler My.Forms.frmCfgEmu.optC128.Click, AddressOf optC128_Click
        AddHandler My.Forms.frmCfgEmu.optC16.Click, AddressOf optC16_Click
        AddHandler My.Forms.frmCfgEmu.optPlus4.Click, AddressOf optPlus4_Click
        AddHandler My.Forms.frmCfgEmu.optPETBV2.Click, AddressOf optPETBV2_Click
        AddHandler My.Forms.frmCfgEmu.optPETBV4.Click, AddressOf optPETBV4_Click
        AddHandler My.Forms.frmCfgEmu.optMega65.Click, AddressOf optMega65_Click
        AddHandler My.Forms.frmCfgEmu.optX16.Click, AddressOf optX16_Click
        AddHandler My.Forms.frmCfgColouring.btnChangeComment.Click, AddressOf btnSynColourChangeComment_Click
        AddHandler My.Forms.frmCfgColouring.btnChangeQuote.Click, AddressOf btnSynColourChangeQuote_Click
        AddHandler My.Forms.frmCfgColouring.btnChangeRes.Click, AddressOf btnSynColourChangeRes_Click
        AddHandler My.Forms.frmCfgColouring.btnChangeNumber.Click, AddressOf btnSynColourChangeNumber_Click
        AddHandler My.Forms.frmCfgColouring.btnChangeOpcode.Click, AddressOf btnSynColourChangeOpcode_Click
        AddHandler My.Forms.frmCfgColouring.btnChangeDirective.Click, AddressOf btnSynColourChangeDirective_Click
        AddHandler My.Forms.frmCfgColouring.btnChangeTextColour.Click, AddressOf btnTextColourChange_Click
        AddHandler My.Forms.frmCfgColouring.btnChangeNormalColour.Click, AddressOf btnChangeNormalColour_Click
        AddHandler My.Forms.frmCfgColouring.btnReset.Click, AddressOf btnSynColourReset_Click

        ' The pages are filled before one is shown. m_nPageToShow is cast to ConfigPages, so it
        ' must hold one of the values 0 to 19; otherwise ShowPage's First finds no label and
        ' throws.
        LoadPages()
        ShowPage(CType(m_nPageToShow, ConfigPages))
    End Sub

    ''' <summary>
    ''' Fills every page from the settings.
    ''' </summary>
    Private Sub LoadPages()
        ' LoadPages also runs after an import, so every block here overwrites its controls from
        ' My.Settings and never adds to what they already hold.
        For Each frmPage As frmCfgPage In PlainPages()
            frmPage.LoadSettings()
        Next
        ' frmCfgSID is not in PlainPages, so it is loaded here and saved separately in SavePages.
        My.Forms.frmCfgSID.LoadSettings()

        ' Numbers go into text boxes as text. SavePages checks each one before converting it back
        ' with CInt.
        With My.Forms.frmCfgGeneral
            .chkConfirmExit.Checked = My.Settings.cfgNagQuit
            .chkSmartComment.Checked = My.Settings.cfgSmartComment
            .chkClearOutput.Checked = My.Settings.cfgClearOutput
            .txtColumnIndicator.Text = My.Settings.cfgColumnIndicator.ToString
            .txtLineSpacing.Text = My.Settings.cfgLineSpacing.ToString
            .chkShowErrorWindow.Checked = My.Settings.cfgShowErrorWindow
            .chkWordWrap.Checked = My.Settings.cfgWordWrap
            ' A stored mode of 1 means word wrap, and any other value selects character wrap; for
            ' example, 0 or 2 both check optWrapChar. SavePages writes back only 1 or 0.
            .optWrapWord.Checked = My.Settings.cfgWordWrapMode = 1
            .optWrapChar.Checked = Not .optWrapWord.Checked
            ' The wrap options can only be used while word wrap is on. txtAutoIncrement below is
            ' tied to chkAutoLineNumber the same way.
            .optWrapChar.Enabled = .chkWordWrap.Checked
            .optWrapWord.Enabled = .chkWordWrap.Checked
            .txtIndent.Text = My.Settings.cfgTabSpaces.ToString
            .chkAutoRefreshLabVars.Checked = My.Settings.cfgAutoRefreshLabVars
            .chkShowMemory.Checked = My.Settings.cfgShowMemory
            .chkAutoComplete.Checked = My.Settings.cfgAutoComplete
            .chkShowFileInfo.Checked = My.Settings.cfgShowFileInfo
            .chkShowStartPage.Checked = My.Settings.cfgShowStartPage
            .chkAutoLineNumber.Checked = My.Settings.cfgAutoLineNumber
            .txtAutoIncrement.Text = My.Settings.cfgAutoLineNumberInc.ToString
            .txtAutoIncrement.Enabled = .chkAutoLineNumber.Checked
            .chkCurrentCulture.Checked = My.Settings.cfgUseCurrentCulture
            .chkAutoCompleteBrackets.Checked = My.Settings.cfgAutoCompleteBrackets
            .chkDragAndDrop.Checked = My.Settings.cfgAllowDragDrop
            .chkShowCharCount.Checked = My.Settings.cfgShowCharCount
            ' One Boolean drives two option buttons, so exactly one of them is checked.
            .optToLower.Checked = My.Settings.cfgUncompressLowercase
            .optToUpper.Checked = Not My.Settings.cfgUncompressLowercase
            .chkBlinkCursor.Checked = My.Settings.cfgBlinkCursor
            .chkVSShortcuts.Checked = My.Settings.cfgVSShortcuts
            .txtTaskPeriod.Text = My.Settings.cfgTaskScanPeriod.ToString
            .chkShowTimeInOutput.Checked = My.Settings.cfgShowTimeInOutput
            .chkCheckForNewVersion.Checked = My.Settings.cfgCheckForNewVersion
        End With

        With My.Forms.frmCfgTools
            ' Clearing first keeps a second call from duplicating rows.
            .dgTools.Rows.Clear()
            If My.Settings.cfgTools IsNot Nothing Then
                For nTool As Integer = 0 To My.Settings.cfgTools.Count - 1
                    ' Tools are stored as three parallel collections, where index n of each
                    ' belongs to tool n. The count of tool names sets the number of rows, and
                    ' SettingItem gives "" when cfgExes or cfgParams is Nothing or shorter. For
                    ' example, 3 names and 2 exes give a third row with an empty program.
                    .dgTools.Rows.Add(My.Settings.cfgTools(nTool), SettingItem(My.Settings.cfgExes, nTool), SettingItem(My.Settings.cfgParams, nTool))
                Next
            End If
        End With

        With My.Forms.frmCfgFonts
            .chkMonoFonts.Checked = My.Settings.cfgMonoFontsOnly
            ' ShowFont does nothing for a Nothing font and leaves the text boxes as they are.
            ShowFont(My.Settings.cfgFontName, .txtFontName, .txtFontSize)
            ShowFont(My.Settings.cfgMemFontName, .txtMemFontName, .txtMemFontSize)
        End With
        ' Both flags start False, so only a font picked through the font dialog after this point
        ' counts as changed.
        m_bChangedPrgFont = False
        m_bChangedMemFont = False

        ' Constants follow the same parallel-collection rule as tools, with the names deciding the
        ' row count.
        With My.Forms.frmCfgConstants
            .dgConstants.Rows.Clear()
            If My.Settings.cfgCstNames IsNot Nothing Then
                For nCst As Integer = 0 To My.Settings.cfgCstNames.Count - 1
                    .dgConstants.Rows.Add(My.Settings.cfgCstNames(nCst), SettingItem(My.Settings.cfgCstValues, nCst), SettingItem(My.Settings.cfgCstDescription, nCst))
                Next
            End If
        End With

        ' Every target's emulator; the page shows the project's target first.
        ReDim stTargetEmuParams(emuX16)
        ' The ReDim gives indexes 0 to emuX16, one per emulator entry. Each entry copies the five
        ' strings of its target's collection by their Constants.EmuSettings positions, and a
        ' missing position becomes "". The page then edits these copies, not the collections.
        For nEmu As Integer = emuC64 To emuX16
            Dim cEmu As System.Collections.Specialized.StringCollection = DebugEventHandler.GetEmulatorSettings(EmuTarget(nEmu))
            stTargetEmuParams(nEmu).EmuNameAndPath = SettingItem(cEmu, Constants.EmuSettings.EmuNameAndPath)
            stTargetEmuParams(nEmu).EmuAutoPrgAndPath = SettingItem(cEmu, Constants.EmuSettings.EmuAutoPrgAndPath)
            stTargetEmuParams(nEmu).EmuParameters = SettingItem(cEmu, Constants.EmuSettings.EmuParams)
            stTargetEmuParams(nEmu).EmuCloseIfRunning = SettingItem(cEmu, Constants.EmuSettings.EmuCloseIfRunniing)
            stTargetEmuParams(nEmu).EmuWaitBeforeLaunch = SettingItem(cEmu, Constants.EmuSettings.EmuWaitBeforeLaunch)
            stTargetEmuParams(nEmu).bValid = True
        Next
        ' C64 is the fallback. The loop then picks the entry whose target matches the open
        ' project's target machine.
        m_nCurrentEmu = emuC64
        For nEmu As Integer = emuC64 To emuX16
            If EmuTarget(nEmu) = frmMain.m_project.TargetMachineType Then m_nCurrentEmu = nEmu
        Next
        ' ShowEmu sets m_bIgnoreChange on frmCfgEmu while it writes the fields, then clears it
        ' again.
        EmuButton(m_nCurrentEmu).Checked = True
        ShowEmu(m_nCurrentEmu)
        My.Forms.frmCfgEmu.chkRebuildSource.Checked = My.Settings.cfgRebuildSourceBeforeEmuLaunch

        My.Forms.frmCfgPrgImport.chkConvertSpaces.Checked = My.Settings.cfgImportConvertSpaces
        My.Forms.frmCfgPrgImport.chkImportAsUpper.Checked = My.Settings.cfgImportAsUppercase

        ' Each colour is kept as a PictureBox BackColor, which ChooseColour edits and SavePages
        ' reads back.
        With My.Forms.frmCfgColouring
            .pbCommentColour.BackColor = My.Settings.cfgCommentColour
            .pbQuoteColour.BackColor = My.Settings.cfgTextColour
            .pbResColour.BackColor = My.Settings.cfgKeywordColour
            .pbNumberColour.BackColor = My.Settings.cfgNumberColour
            .pbOpcodeColour.BackColor = My.Settings.cfgIllegalOpcodeColour
            .pbDirectiveColour.BackColor = My.Settings.cfgDirectiveTextColour
            .pbTextColour.BackColor = My.Settings.cfgGlobalTextColour
            .pbENormalColour.BackColor = My.Settings.cfgNormalTextColour
            .chkUseGlobalTextColour.Checked = My.Settings.cfgUseGlobalTextColour
            ' The global text colour and its button are enabled only when the global colour is in
            ' use.
            .pbTextColour.Enabled = .chkUseGlobalTextColour.Checked
            .btnChangeTextColour.Enabled = .chkUseGlobalTextColour.Checked
            .chkCommentItalic.Checked = My.Settings.cfgItalicComment
            .chkTextItalic.Checked = My.Settings.cfgItalicText
            .chkKeywordItalic.Checked = My.Settings.cfgItalicKeyword
            .chkNumberItalic.Checked = My.Settings.cfgItalicNumber
            .chkOpcodeItalic.Checked = My.Settings.cfgItalicOpcode
            .chkDirectiveItalic.Checked = My.Settings.cfgItalicDirective
            .chkNormalItalic.Checked = My.Settings.cfgItalicNormalTextColour
        End With

        With My.Forms.frmCfgScreenDesigner
            ' The stored index is clamped into the list's range. With three items, a stored 7
            ' selects index 2 and a stored -1 selects index 0.
            .cboDefault.SelectedIndex = Math.Min(Math.Max(My.Settings.cfgScreenDesignerDefaultAction, 0), .cboDefault.Items.Count - 1)
            .optUseVKbrd.Checked = My.Settings.cfgDlgSDUseVKbd
            .optUseInput.Checked = Not My.Settings.cfgDlgSDUseVKbd
            .chkSetFocusToVKbd.Checked = My.Settings.cfgSetFocusToVKbd
            ' Moving focus to the virtual keyboard is offered only when the virtual keyboard is
            ' the chosen input.
            .chkSetFocusToVKbd.Enabled = My.Settings.cfgDlgSDUseVKbd
            .txtSizeAdjustment.Text = My.Settings.cfgSIZEBODGE.ToString
            .chkLoadColoursWithCharset.Checked = My.Settings.cfgLoadColoursWithCharset
            .txtQuickSelectChars.Text = My.Settings.cfgQuickSelectChars
            .chkAssociate.Checked = My.Settings.cfgAssociateCharSet
            ' The row order is fixed: SavePages reads the screen addresses back from Rows(0) to
            ' Rows(4) by position, so a new row or a reordering must be made in both places.
            .dgTargets.Rows.Clear()
            .dgTargets.Rows.Add("VIC 20", My.Settings.cfgVideoV20ScreenAddress.ToString, "")
            .dgTargets.Rows.Add("C64", My.Settings.cfgVideoC64ScreenAddress.ToString, "")
            .dgTargets.Rows.Add("C16, Plus/4", My.Settings.cfgVideoC16Plus4ScreenAddress.ToString, "")
            .dgTargets.Rows.Add("PET 2001", My.Settings.cfgVideoPETBV2ScreenAddress.ToString, "")
            .dgTargets.Rows.Add("PET 4000/9000", My.Settings.cfgVideoPETBV4ScreenAddress.ToString, "")
        End With

        With My.Forms.frmCfgGit
            ' The author and email belong to the open project.
            .txtAuthor.Text = frmMain.m_project.Author
            .txtEmail.Text = frmMain.m_project.Email
            ' Without a loaded project, author and email cannot be edited, and SavePages does not
            ' write them back.
            .txtAuthor.Enabled = frmMain.m_project.ProjectLoaded
            .txtEmail.Enabled = frmMain.m_project.ProjectLoaded
            .chkAddBeforeCommit.Checked = My.Settings.cfgGitAutoAdd
            .chkCreateIgnoreList.Checked = My.Settings.cfgGitCreateIgnoreList
            .txtGitIgnore.Text = My.Settings.cfgGitIgnore
            .pbInsertedColour.BackColor = My.Settings.cfgGitInsertedColour
            .pbDeletedColour.BackColor = My.Settings.cfgGitDeletedColour
            .txtOpacity.Text = My.Settings.cfgGitOpacity.ToString
        End With

        ' Set only after every page is filled.
        m_bLoadedConfig = True
    End Sub

    ''' <summary>
    ''' A Nothing collection or an index past its end gives "" instead of an exception. With two
    ''' items, index 2 gives "".
    ''' </summary>
    Private Function SettingItem(ByVal cItems As System.Collections.Specialized.StringCollection, ByVal nIndex As Integer) As String
        If cItems Is Nothing OrElse nIndex >= cItems.Count Then Return ""
        Return cItems(nIndex)
    End Function

    ''' <summary>
    ''' The size is shown in points, for example "9.75". SavePages and ChooseFont read that text
    ''' back with CSng.
    ''' </summary>
    Private Sub ShowFont(ByVal oFont As Font, ByVal txtName As TextBox, ByVal txtSize As TextBox)
        If oFont Is Nothing Then Exit Sub
        txtName.Text = oFont.Name
        txtSize.Text = oFont.SizeInPoints.ToString
    End Sub

#End Region

#Region "OK"

    ''' <summary>
    ''' Writes every page to the settings and saves them. A value that does not fit keeps the
    ''' dialog open on its page.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' When SavePages returns False it has already shown a message and the page concerned, and
        ' the dialog stays open. The settings are persisted only after every page has been copied
        ' into them.
        If Not SavePages() Then Exit Sub
        My.Settings.Save()
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' This always returns False, so a caller can report a bad value and stop SavePages in one
    ''' statement: Return InvalidValue(...).
    ''' </summary>
    Private Function InvalidValue(ByVal szWhat As String, ByVal ePage As ConfigPages) As Boolean
        MessageBox.Show("Invalid value for '" & szWhat & "'", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ShowPage(ePage)
        Return False
    End Function

    Private Function SavePages() As Boolean
        ' Numbers are checked first, so nothing is saved while one is wrong.
        With My.Forms.frmCfgGeneral
            ' The CInt conversions further down run only after these checks have passed.
            If Not ValidValue(.txtColumnIndicator.Text) Then Return InvalidValue("Show Column Indicator at Column", ConfigPages.General)
            If Not ValidValue(.txtLineSpacing.Text) Then Return InvalidValue("Line Spacing", ConfigPages.General)
            If Not ValidValue(.txtIndent.Text) Then Return InvalidValue("Indent/Outdent characters", ConfigPages.General)
            If Not ValidValue(.txtAutoIncrement.Text) Then Return InvalidValue("Increment", ConfigPages.General)
            If Not ValidValue(.txtTaskPeriod.Text) Then Return InvalidValue("Scan for tasks every", ConfigPages.General)
        End With
        ' Every constant's value cell is checked, and the message names the constant from the
        ' first cell.
        For Each oRow As DataGridViewRow In My.Forms.frmCfgConstants.dgConstants.Rows
            If Not ValidValue(CStr(oRow.Cells(1).Value)) Then Return InvalidValue("Value of " & CStr(oRow.Cells(0).Value), ConfigPages.Constants)
        Next
        With My.Forms.frmCfgScreenDesigner
            ' IsNumeric accepts fractions here, but CInt rounds when the value is stored. For
            ' example, "2.5" is stored as 2, because CInt rounds halves to even.
            If Not IsNumeric(.txtSizeAdjustment.Text) Then Return InvalidValue("Size adjustment", ConfigPages.ScreenDesigner)
            For Each oRow As DataGridViewRow In .dgTargets.Rows
                If Not ValidValue(CStr(oRow.Cells(1).Value)) Then Return InvalidValue("Screen Address of " & CStr(oRow.Cells(0).Value), ConfigPages.ScreenDesigner)
            Next
        End With
        ' OrElse makes CInt run only on text that ValidValue accepted, and values above 100 are
        ' refused. For example, "100" passes and "150" shows the Git page with a message.
        If Not ValidValue(My.Forms.frmCfgGit.txtOpacity.Text) OrElse CInt(My.Forms.frmCfgGit.txtOpacity.Text) > 100 Then Return InvalidValue("Opacity", ConfigPages.Git)
        Dim oFont As Font = Nothing
        Dim oMemFont As Font = Nothing
        With My.Forms.frmCfgFonts
            ' Both fonts are built before any setting is written, so a bad size is reported while
            ' nothing has been copied yet.
            If Not IsNumeric(.txtFontSize.Text) Then Return InvalidValue("Source Font Size", ConfigPages.Fonts)
            If Not IsNumeric(.txtMemFontSize.Text) Then Return InvalidValue("Memory Font Size", ConfigPages.Fonts)
            oFont = New Font(.txtFontName.Text, CSng(.txtFontSize.Text))
            oMemFont = New Font(.txtMemFontName.Text, CSng(.txtMemFontSize.Text))
        End With
        ' Each plain page writes its own settings and returns False to stop.
        For Each frmPage As frmCfgPage In PlainPages()
            If Not frmPage.SaveSettings() Then
                ' The failing page is found by matching its form's GroupBox1 against PageGroupBox
                ' of each label. For example, frmCfgKick leads to lblKick and the KickAssembler
                ' page.
                ShowPage(m_dLabels.First(Function(o) PageGroupBox(o.Value) Is frmPage.GroupBox1).Value)
                Return False
            End If
        Next
        My.Forms.frmCfgSID.SaveSettings()

        With My.Forms.frmCfgGeneral
            My.Settings.cfgNagQuit = .chkConfirmExit.Checked
            My.Settings.cfgSmartComment = .chkSmartComment.Checked
            My.Settings.cfgClearOutput = .chkClearOutput.Checked
            My.Settings.cfgColumnIndicator = CInt(.txtColumnIndicator.Text)
            My.Settings.cfgLineSpacing = CInt(.txtLineSpacing.Text)
            My.Settings.cfgShowErrorWindow = .chkShowErrorWindow.Checked
            My.Settings.cfgWordWrap = .chkWordWrap.Checked
            ' 1 for word wrap and 0 for character wrap, the values LoadPages tells apart.
            My.Settings.cfgWordWrapMode = If(.optWrapWord.Checked, 1, 0)
            My.Settings.cfgTabSpaces = CInt(.txtIndent.Text)
            My.Settings.cfgAutoRefreshLabVars = .chkAutoRefreshLabVars.Checked
            My.Settings.cfgShowMemory = .chkShowMemory.Checked
            My.Settings.cfgAutoComplete = .chkAutoComplete.Checked
            My.Settings.cfgShowFileInfo = .chkShowFileInfo.Checked
            My.Settings.cfgShowStartPage = .chkShowStartPage.Checked
            My.Settings.cfgAutoLineNumber = .chkAutoLineNumber.Checked
            My.Settings.cfgAutoLineNumberInc = CInt(.txtAutoIncrement.Text)
            My.Settings.cfgUseCurrentCulture = .chkCurrentCulture.Checked
            My.Settings.cfgAutoCompleteBrackets = .chkAutoCompleteBrackets.Checked
            My.Settings.cfgAllowDragDrop = .chkDragAndDrop.Checked
            My.Settings.cfgShowCharCount = .chkShowCharCount.Checked
            My.Settings.cfgUncompressLowercase = .optToLower.Checked
            My.Settings.cfgBlinkCursor = .chkBlinkCursor.Checked
            My.Settings.cfgVSShortcuts = .chkVSShortcuts.Checked
            My.Settings.cfgTaskScanPeriod = CInt(.txtTaskPeriod.Text)
            My.Settings.cfgShowTimeInOutput = .chkShowTimeInOutput.Checked
            My.Settings.cfgCheckForNewVersion = .chkCheckForNewVersion.Checked
        End With

        ' New collections are built from the grid rows and replace the old ones, so deleted rows
        ' disappear and index n of each collection belongs to row n.
        Dim cTools As New System.Collections.Specialized.StringCollection
        Dim cExes As New System.Collections.Specialized.StringCollection
        Dim cParams As New System.Collections.Specialized.StringCollection
        For Each oRow As DataGridViewRow In My.Forms.frmCfgTools.dgTools.Rows
            cTools.Add(CStr(oRow.Cells(0).Value))
            cExes.Add(CStr(oRow.Cells(1).Value))
            ' "<NULL>" stands for no parameters.
            cParams.Add(If(Trim(CStr(oRow.Cells(2).Value)) = "", "<NULL>", CStr(oRow.Cells(2).Value)))
        Next
        My.Settings.cfgTools = cTools
        My.Settings.cfgExes = cExes
        My.Settings.cfgParams = cParams

        My.Settings.cfgMonoFontsOnly = My.Forms.frmCfgFonts.chkMonoFonts.Checked
        ' These are the fonts built and checked before any setting was written.
        My.Settings.cfgFontName = oFont
        My.Settings.cfgMemFontName = oMemFont

        ' Names, values and descriptions are rebuilt in parallel, the same way as tools, and
        ' replace the stored collections.
        Dim cNames As New System.Collections.Specialized.StringCollection
        Dim cValues As New System.Collections.Specialized.StringCollection
        Dim cDescriptions As New System.Collections.Specialized.StringCollection
        For Each oRow As DataGridViewRow In My.Forms.frmCfgConstants.dgConstants.Rows
            cNames.Add(CStr(oRow.Cells(0).Value))
            cValues.Add(CStr(oRow.Cells(1).Value))
            cDescriptions.Add(CStr(oRow.Cells(2).Value))
        Next
        My.Settings.cfgCstNames = cNames
        My.Settings.cfgCstValues = cValues
        My.Settings.cfgCstDescription = cDescriptions

        ' The emulator page's fields reach stTargetEmuParams only when another target is chosen,
        ' so the shown target is stored first. Without this, edits to the last target shown would
        ' be lost.
        StoreEmu(m_nCurrentEmu)
        For nEmu As Integer = emuC64 To emuX16
            ' Each target's collection is cleared and refilled in the order path, auto program,
            ' parameters, close flag and delay. That order must match the Constants.EmuSettings
            ' positions LoadPages reads them by.
            Dim cEmu As System.Collections.Specialized.StringCollection = DebugEventHandler.GetEmulatorSettings(EmuTarget(nEmu))
            cEmu.Clear()
            cEmu.AddRange({stTargetEmuParams(nEmu).EmuNameAndPath, stTargetEmuParams(nEmu).EmuAutoPrgAndPath, stTargetEmuParams(nEmu).EmuParameters,
                           stTargetEmuParams(nEmu).EmuCloseIfRunning, stTargetEmuParams(nEmu).EmuWaitBeforeLaunch})
        Next
        My.Settings.cfgRebuildSourceBeforeEmuLaunch = My.Forms.frmCfgEmu.chkRebuildSource.Checked

        My.Settings.cfgImportConvertSpaces = My.Forms.frmCfgPrgImport.chkConvertSpaces.Checked
        My.Settings.cfgImportAsUppercase = My.Forms.frmCfgPrgImport.chkImportAsUpper.Checked

        ' Colours and italics are copied back from the controls LoadPages filled.
        With My.Forms.frmCfgColouring
            My.Settings.cfgCommentColour = .pbCommentColour.BackColor
            My.Settings.cfgTextColour = .pbQuoteColour.BackColor
            My.Settings.cfgKeywordColour = .pbResColour.BackColor
            My.Settings.cfgNumberColour = .pbNumberColour.BackColor
            My.Settings.cfgIllegalOpcodeColour = .pbOpcodeColour.BackColor
            My.Settings.cfgDirectiveTextColour = .pbDirectiveColour.BackColor
            My.Settings.cfgGlobalTextColour = .pbTextColour.BackColor
            My.Settings.cfgNormalTextColour = .pbENormalColour.BackColor
            My.Settings.cfgUseGlobalTextColour = .chkUseGlobalTextColour.Checked
            My.Settings.cfgItalicComment = .chkCommentItalic.Checked
            My.Settings.cfgItalicText = .chkTextItalic.Checked
            My.Settings.cfgItalicKeyword = .chkKeywordItalic.Checked
            My.Settings.cfgItalicNumber = .chkNumberItalic.Checked
            My.Settings.cfgItalicOpcode = .chkOpcodeItalic.Checked
            My.Settings.cfgItalicDirective = .chkDirectiveItalic.Checked
            My.Settings.cfgItalicNormalTextColour = .chkNormalItalic.Checked
        End With

        With My.Forms.frmCfgScreenDesigner
            ' Math.Max stores 0 instead of -1 when nothing is selected in the list.
            My.Settings.cfgScreenDesignerDefaultAction = Math.Max(.cboDefault.SelectedIndex, 0)
            My.Settings.cfgDlgSDUseVKbd = .optUseVKbrd.Checked
            My.Settings.cfgSetFocusToVKbd = .chkSetFocusToVKbd.Checked
            My.Settings.cfgSIZEBODGE = CInt(.txtSizeAdjustment.Text)
            My.Settings.cfgLoadColoursWithCharset = .chkLoadColoursWithCharset.Checked
            My.Settings.cfgQuickSelectChars = .txtQuickSelectChars.Text
            My.Settings.cfgAssociateCharSet = .chkAssociate.Checked
            ' The addresses are read by row position, in the order LoadPages added the rows: VIC
            ' 20, C64, C16/Plus4, PET 2001, PET 4000/9000.
            My.Settings.cfgVideoV20ScreenAddress = CInt(.dgTargets.Rows(0).Cells(1).Value)
            My.Settings.cfgVideoC64ScreenAddress = CInt(.dgTargets.Rows(1).Cells(1).Value)
            My.Settings.cfgVideoC16Plus4ScreenAddress = CInt(.dgTargets.Rows(2).Cells(1).Value)
            My.Settings.cfgVideoPETBV2ScreenAddress = CInt(.dgTargets.Rows(3).Cells(1).Value)
            My.Settings.cfgVideoPETBV4ScreenAddress = CInt(.dgTargets.Rows(4).Cells(1).Value)
        End With

        With My.Forms.frmCfgGit
            ' Author and email belong to the project and are written only when one is loaded,
            ' trimmed of surrounding spaces.
            If frmMain.m_project.ProjectLoaded Then
                frmMain.m_project.Author = Trim(.txtAuthor.Text)
                frmMain.m_project.Email = Trim(.txtEmail.Text)
            End If
            My.Settings.cfgGitAutoAdd = .chkAddBeforeCommit.Checked
            My.Settings.cfgGitCreateIgnoreList = .chkCreateIgnoreList.Checked
            My.Settings.cfgGitIgnore = .txtGitIgnore.Text
            My.Settings.cfgGitInsertedColour = .pbInsertedColour.BackColor
            My.Settings.cfgGitDeletedColour = .pbDeletedColour.BackColor
            My.Settings.cfgGitOpacity = CInt(.txtOpacity.Text)
        End With

        ' Reached only when every check and every page save has passed.
        Return True
    End Function

#End Region

#Region "Page buttons"

    ''' <summary>
    ''' A new constant starts with the value "0" so that it passes the value check in SavePages. The
    ''' new row's name cell is then opened for editing with its text selected.
    ''' </summary>
    Private Sub btnAddConstant_Click(sender As Object, e As EventArgs)
        With My.Forms.frmCfgConstants.dgConstants
            .Rows.Add("", "0", "")
            .CurrentCell = .Rows(.Rows.Count - 1).Cells(0)
            .BeginEdit(True)
        End With
    End Sub

    ''' <summary>
    ''' The shared DeleteSelectedRows handles both grids.
    ''' </summary>
    Private Sub btnDeleteConstant_Click(sender As Object, e As EventArgs)
        DeleteSelectedRows(My.Forms.frmCfgConstants.dgConstants)
    End Sub

    ''' <summary>
    ''' A new tool: the program picked, named after its file, with no parameters.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs)
        ' The tool's name is the picked file's name without its extension. Its parameters start
        ' empty, which SavePages stores as "<NULL>".
        Dim dlg As New OpenFileDialog
        dlg.Title = "Tool"
        dlg.Filter = "All Files (*.*)|*.*"
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            My.Forms.frmCfgTools.dgTools.Rows.Add(IO.Path.GetFileNameWithoutExtension(dlg.FileName), dlg.FileName, "")
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs)
        DeleteSelectedRows(My.Forms.frmCfgTools.dgTools)
    End Sub

    ''' <summary>
    ''' The distinct rows are collected first and removed afterwards, so removing rows cannot
    ''' disturb the walk over SelectedCells. For example, three selected cells in one row remove
    ''' that row once.
    ''' </summary>
    Private Sub DeleteSelectedRows(ByVal dg As DataGridView)
        Dim lRows As New List(Of DataGridViewRow)
        For Each oCell As DataGridViewCell In dg.SelectedCells
            If Not lRows.Contains(oCell.OwningRow) Then lRows.Add(oCell.OwningRow)
        Next
        For Each oRow As DataGridViewRow In lRows
            dg.Rows.Remove(oRow)
        Next
    End Sub

    ''' <summary>
    ''' The font dialog for a font's name and size; a font the dialog can't use is reported.
    ''' </summary>
    Private Function ChooseFont(ByVal dlgFont As FontDialog, ByVal txtName As TextBox, ByVal txtSize As TextBox) As Boolean
        ' The dialog offers only fixed-pitch fonts when the monospace box is checked, and it opens
        ' on the current font when the size text is numeric. An ArgumentException from building or
        ' showing the font is reported with szFontErrMsg. The function returns True only when the
        ' user confirms.
        Try
            dlgFont.FixedPitchOnly = My.Forms.frmCfgFonts.chkMonoFonts.Checked
            If IsNumeric(txtSize.Text) Then dlgFont.Font = New Font(txtName.Text, CSng(txtSize.Text))
            If dlgFont.ShowDialog(Me) = DialogResult.OK Then
                ShowFont(dlgFont.Font, txtName, txtSize)
                Return True
            End If
        Catch ex As ArgumentException
            MessageBox.Show(szFontErrMsg, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return False
    End Function

    Private Sub btnFont_Click(sender As Object, e As EventArgs)
        With My.Forms.frmCfgFonts
            ' The changed flag is set only when a font was actually picked.
            If ChooseFont(.SourceFontDialog, .txtFontName, .txtFontSize) Then m_bChangedPrgFont = True
        End With
    End Sub

    Private Sub btnMem_Font_Click(sender As Object, e As EventArgs)
        With My.Forms.frmCfgFonts
            If ChooseFont(.MemFontDialog, .txtMemFontName, .txtMemFontSize) Then m_bChangedMemFont = True
        End With
    End Sub

    ''' <summary>
    ''' The path is written with m_bIgnoreChange set, the same way ShowEmu writes the fields.
    ''' </summary>
    Private Sub btnEmuBrowse_Click(sender As Object, e As EventArgs)
        Dim dlg As New OpenFileDialog
        dlg.Title = "Emulator"
        dlg.Filter = "All Files (*.*)|*.*"
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            My.Forms.frmCfgEmu.m_bIgnoreChange = True
            My.Forms.frmCfgEmu.txtEmuPath.Text = dlg.FileName
            My.Forms.frmCfgEmu.m_bIgnoreChange = False
        End If
    End Sub

    ''' <summary>
    ''' The target of an emulator entry (emuC64 to emuX16).
    ''' </summary>
    Private Function EmuTarget(ByVal nEmu As Integer) As Constants.targetMachine
        ' Every entry index listed maps to one target. emuC64, and any index not listed, falls
        ' back to C64.
        Select Case nEmu
            Case emuVic20 : Return Constants.targetMachine.VIC20
            Case emuC128 : Return Constants.targetMachine.C128
            Case emuC16 : Return Constants.targetMachine.C16
            Case emuPlus4 : Return Constants.targetMachine.Plus4
            Case emuPETBV2 : Return Constants.targetMachine.PETBV2
            Case emuPETBV4 : Return Constants.targetMachine.PETBV4
            Case emuVic203K : Return Constants.targetMachine.VIC20_3K
            Case emuVic208K : Return Constants.targetMachine.VIC20_8K
            Case emuMega65 : Return Constants.targetMachine.Mega65
            Case emuX16 : Return Constants.targetMachine.X16
        End Select
        Return Constants.targetMachine.C64
    End Function

    ''' <summary>
    ''' Uses the same index-to-target pairing and the same C64 fallback as EmuTarget, so the radio
    ''' button checked in LoadPages matches the target shown.
    ''' </summary>
    Private Function EmuButton(ByVal nEmu As Integer) As RadioButton
        With My.Forms.frmCfgEmu
            Select Case nEmu
                Case emuVic20 : Return .optVIC20
                Case emuC128 : Return .optC128
                Case emuC16 : Return .optC16
                Case emuPlus4 : Return .optPlus4
                Case emuPETBV2 : Return .optPETBV2
                Case emuPETBV4 : Return .optPETBV4
                Case emuVic203K : Return .optVIC203k
                Case emuVic208K : Return .optVIC208k
                Case emuMega65 : Return .optMega65
                Case emuX16 : Return .optX16
            End Select
            Return .optC64
        End With
    End Function

    ''' <summary>
    ''' A path equal to cfgEmuDefaultPath is shown in grey, as a prompt rather than a real path. The
    ''' close flag is checked for "true" in any letter case, so "True" checks the box too.
    ''' </summary>
    Private Sub ShowEmu(ByVal nEmu As Integer)
        With My.Forms.frmCfgEmu
            .m_bIgnoreChange = True
            .txtEmuPath.Text = stTargetEmuParams(nEmu).EmuNameAndPath
            .txtEmuPath.ForeColor = If(.txtEmuPath.Text = My.Settings.cfgEmuDefaultPath, Color.Gray, Color.Black)
            .txtAuto.Text = stTargetEmuParams(nEmu).EmuAutoPrgAndPath
            .txtEmuParams.Text = stTargetEmuParams(nEmu).EmuParameters
            .chkKillEmu.Checked = stTargetEmuParams(nEmu).EmuCloseIfRunning.ToLower = "true"
            .txtDelay.Text = stTargetEmuParams(nEmu).EmuWaitBeforeLaunch
            .m_bIgnoreChange = False
        End With
    End Sub

    ''' <summary>
    ''' The close flag is stored as "true" or "false" in lowercase. A delay that is not numeric is
    ''' stored as "0"; for example, both "abc" and "" become "0".
    ''' </summary>
    Private Sub StoreEmu(ByVal nEmu As Integer)
        With My.Forms.frmCfgEmu
            ' An emptied path is stored as the prompt, as the page shows it.
            stTargetEmuParams(nEmu).EmuNameAndPath = If(Trim(.txtEmuPath.Text) = "", My.Settings.cfgEmuDefaultPath, Trim(.txtEmuPath.Text))
            stTargetEmuParams(nEmu).EmuAutoPrgAndPath = .txtAuto.Text
            stTargetEmuParams(nEmu).EmuParameters = .txtEmuParams.Text
            stTargetEmuParams(nEmu).EmuCloseIfRunning = .chkKillEmu.Checked.ToString.ToLower
            stTargetEmuParams(nEmu).EmuWaitBeforeLaunch = If(IsNumeric(.txtDelay.Text), .txtDelay.Text, "0")
        End With
    End Sub

    ''' <summary>
    ''' The page keeps what was typed for the target it showed, then shows another target.
    ''' </summary>
    Private Sub SwitchEmu(ByVal nEmu As Integer)
        ' Storing must happen before m_nCurrentEmu changes. Otherwise the fields typed for the old
        ' target would be saved under the new one.
        If nEmu = m_nCurrentEmu Then Exit Sub
        StoreEmu(m_nCurrentEmu)
        m_nCurrentEmu = nEmu
        ShowEmu(nEmu)
    End Sub

    ''' <summary>
    ''' Each target's option button has a handler that only passes its entry index to SwitchEmu.
    ''' </summary>
    Private Sub optC64_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuC64)
    End Sub

    Private Sub optVIC20_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuVic20)
    End Sub

    Private Sub optVIC203K_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuVic203K)
    End Sub

    Private Sub optVIC208K_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuVic208K)
    End Sub

    Private Sub optC128_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuC128)
    End Sub

    Private Sub optC16_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuC16)
    End Sub

    Private Sub optPlus4_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuPlus4)
    End Sub

    Private Sub optPETBV2_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuPETBV2)
    End Sub

    Private Sub optPETBV4_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuPETBV4)
    End Sub

    Private Sub optMega65_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuMega65)
    End Sub

    Private Sub optX16_Click(sender As Object, e As EventArgs)
        SwitchEmu(emuX16)
    End Sub

    ''' <summary>
    ''' The dialog opens on the current colour, and Cancel leaves it unchanged. Only the PictureBox
    ''' changes here; SavePages copies the colour into the settings.
    ''' </summary>
    Private Sub ChooseColour(ByVal pb As PictureBox)
        Dim dlg As New ColorDialog
        dlg.Color = pb.BackColor
        If dlg.ShowDialog(Me) = DialogResult.OK Then pb.BackColor = dlg.Color
    End Sub

    Private Sub btnSynColourChangeComment_Click(sender As Object, e As EventArgs)
        ChooseColour(My.Forms.frmCfgColouring.pbCommentColour)
    End Sub

    Private Sub btnSynColourChangeQuote_Click(sender As Object, e As EventArgs)
        ChooseColour(My.Forms.frmCfgColouring.pbQuoteColour)
    End Sub

    Private Sub btnSynColourChangeRes_Click(sender As Object, e As EventArgs)
        ChooseColour(My.Forms.frmCfgColouring.pbResColour)
    End Sub

    Private Sub btnSynColourChangeNumber_Click(sender As Object, e As EventArgs)
        ChooseColour(My.Forms.frmCfgColouring.pbNumberColour)
    End Sub

    Private Sub btnSynColourChangeOpcode_Click(sender As Object, e As EventArgs)
        ChooseColour(My.Forms.frmCfgColouring.pbOpcodeColour)
    End Sub

    Private Sub btnSynColourChangeDirective_Click(sender As Object, e As EventArgs)
        ChooseColour(My.Forms.frmCfgColouring.pbDirectiveColour)
    End Sub

    Private Sub btnTextColourChange_Click(sender As Object, e As EventArgs)
        ChooseColour(My.Forms.frmCfgColouring.pbTextColour)
    End Sub

    Private Sub btnChangeNormalColour_Click(sender As Object, e As EventArgs)
        ChooseColour(My.Forms.frmCfgColouring.pbENormalColour)
    End Sub

    ''' <summary>
    ''' The syntax colours and italics as the settings first had them.
    ''' </summary>
    Private Sub btnSynColourReset_Click(sender As Object, e As EventArgs)
        ' Only the page controls are reset. The settings change when OK runs SavePages, so Cancel
        ' still leaves them as they were.
        With My.Forms.frmCfgColouring
            .pbCommentColour.BackColor = DefaultSetting(Of Color)("cfgCommentColour")
            .pbQuoteColour.BackColor = DefaultSetting(Of Color)("cfgTextColour")
            .pbResColour.BackColor = DefaultSetting(Of Color)("cfgKeywordColour")
            .pbNumberColour.BackColor = DefaultSetting(Of Color)("cfgNumberColour")
            .pbOpcodeColour.BackColor = DefaultSetting(Of Color)("cfgIllegalOpcodeColour")
            .pbDirectiveColour.BackColor = DefaultSetting(Of Color)("cfgDirectiveTextColour")
            .pbTextColour.BackColor = DefaultSetting(Of Color)("cfgGlobalTextColour")
            .pbENormalColour.BackColor = DefaultSetting(Of Color)("cfgNormalTextColour")
            .chkUseGlobalTextColour.Checked = DefaultSetting(Of Boolean)("cfgUseGlobalTextColour")
            .chkCommentItalic.Checked = DefaultSetting(Of Boolean)("cfgItalicComment")
            .chkTextItalic.Checked = DefaultSetting(Of Boolean)("cfgItalicText")
            .chkKeywordItalic.Checked = DefaultSetting(Of Boolean)("cfgItalicKeyword")
            .chkNumberItalic.Checked = DefaultSetting(Of Boolean)("cfgItalicNumber")
            .chkOpcodeItalic.Checked = DefaultSetting(Of Boolean)("cfgItalicOpcode")
            .chkDirectiveItalic.Checked = DefaultSetting(Of Boolean)("cfgItalicDirective")
            .chkNormalItalic.Checked = DefaultSetting(Of Boolean)("cfgItalicNormalTextColour")
        End With
    End Sub

    ''' <summary>
    ''' A setting's default value, as its DefaultSettingValue attribute gives it.
    ''' </summary>
    Private Function DefaultSetting(Of T)(ByVal szSetting As String) As T
        ' The default is kept as text and is converted with the type's TypeDescriptor converter
        ' under the invariant culture. For example, "True" becomes True for a Boolean, and "128,
        ' 0, 0" becomes that RGB colour for a Color. The setting name must match exactly, because
        ' Properties(name) is looked up directly.
        Dim szDefault As String = CStr(My.Settings.Properties(szSetting).DefaultValue)
        Return CType(System.ComponentModel.TypeDescriptor.GetConverter(GetType(T)).ConvertFromInvariantString(szDefault), T)
    End Function

#End Region

#Region "Import and export"

    ''' <summary>
    ''' The user settings as XML: one element for each setting, holding its stored form.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        ' The file name is asked for first. SavePages then copies the pages into the settings, so
        ' the file holds what the pages show. An invalid value stops the export and shows its
        ' page.
        Dim dlg As New SaveFileDialog
        dlg.Title = "Export Settings"
        dlg.Filter = "Settings (*.xml)|*.xml"
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        If Not SavePages() Then Exit Sub

        ' The version comes from m_nConfigVersion, set in DlgConfig_Load.
        Dim xSettings As New XElement("Settings", New XAttribute("Version", m_nConfigVersion))
        For Each oProperty As System.Configuration.SettingsProperty In My.Settings.Properties
            ' Only user-scoped settings are exported, and import accepts only those as well.
            If oProperty.Attributes.ContainsKey(GetType(System.Configuration.UserScopedSettingAttribute)) Then
                Dim oValue As System.Configuration.SettingsPropertyValue = My.Settings.PropertyValues(oProperty.Name)
                ' SerializedValue is the settings' own stored text form, and the declared default
                ' text is used when no value is present. If(szValue, "") turns Nothing into an
                ' empty element.
                Dim szValue As String = If(oValue Is Nothing, CStr(oProperty.DefaultValue), CStr(oValue.SerializedValue))
                xSettings.Add(New XElement("Setting", New XAttribute("Name", oProperty.Name), If(szValue, "")))
            End If
        Next
        ' A failed write is shown in a message box and is not thrown.
        Try
            xSettings.Save(dlg.FileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the settings of an exported file; names the file does not hold keep their values.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        ' The settings are changed in memory only; they are persisted when OK runs.
        Dim dlg As New OpenFileDialog
        dlg.Title = "Import Settings"
        dlg.Filter = "Settings (*.xml)|*.xml"
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Try
            Dim xSettings As XElement = XElement.Load(dlg.FileName)
            For Each xSetting As XElement In xSettings.Elements("Setting")
                Dim szName As String = CStr(xSetting.Attribute("Name"))
                Dim oProperty As System.Configuration.SettingsProperty = My.Settings.Properties(szName)
                ' Names no longer known, and settings that are not user-scoped, are skipped, so an
                ' older or edited file still imports the rest.
                If oProperty Is Nothing OrElse Not oProperty.Attributes.ContainsKey(GetType(System.Configuration.UserScopedSettingAttribute)) Then Continue For
                ' A stored form is read back the way the settings read their own file.
                Dim oValue As New System.Configuration.SettingsPropertyValue(oProperty)
                ' Assigning SerializedValue and then reading PropertyValue turns the text back
                ' into the setting's type, the same way it was turned into text on export.
                oValue.SerializedValue = xSetting.Value
                My.Settings(szName) = oValue.PropertyValue
            Next
        Catch ex As Exception
            ' Settings assigned before the failing element keep their new values, and Exit Sub
            ' skips reloading the pages.
            MessageBox.Show("Can't import the settings: " & ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' The controls are refilled from the imported settings, and the page that was showing is
        ' shown again.
        LoadPages()
        ShowPage(m_eCurrentPage)
    End Sub

#End Region

    ''' <summary>
    ''' The page forms are made afresh for the next time the dialog opens (their GroupBoxes stay
    ''' with this dialog).
    ''' </summary>
    Private Sub DlgConfig_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The emulator option handlers were added in DlgConfig_Load. Disposing every page form,
        ' frmCfgSID included, makes My.Forms create new instances on next access, so the next Load
        ' wires its handlers to new buttons.
        RemoveHandler My.Forms.frmCfgEmu.optMega65.Click, AddressOf optMega65_Click
        RemoveHandler My.Forms.frmCfgEmu.optX16.Click, AddressOf optX16_Click
        For Each frmPage As Form In New Form() {My.Forms.frmCfgProject, My.Forms.frmCfgGeneral, My.Forms.frmCfgAssembler, My.Forms.frmCfgTools,
                                               My.Forms.frmCfgFonts, My.Forms.frmCfgConstants, My.Forms.frmCfgEmu, My.Forms.frmCfgPrgImport,
                                               My.Forms.frmCfgCodeGen, My.Forms.frmCfgColouring, My.Forms.frmCfgDebugger, My.Forms.frmCfgScreenDesigner,
                                               My.Forms.frmCfgPalette, My.Forms.frmCfgIDE, My.Forms.frmCfgGit, My.Forms.frmCfgKick,
                                               My.Forms.frmCfgDiskImage, My.Forms.frmCfgPBASIC, My.Forms.frmCfgFiles, My.Forms.frmCfgSID}
            frmPage.Dispose()
        Next
    End Sub

End Class
