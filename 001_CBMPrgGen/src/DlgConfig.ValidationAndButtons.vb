' Validates numeric text typed into the configuration dialog and handles its close, help and
' closing events. The help button checks a chain of bLbl flags in a fixed order and turns the
' first one that is True into a help keyword. It then opens that keyword through one hidden form
' that all instances of the dialog share. When the dialog closes, the Click handlers it has on
' controls of the My.Forms configuration pages are detached.
Imports System.Data.OleDb

Partial Public Class DlgConfig
    Inherits System.Windows.Forms.Form

#Region "Validation"

    ''' <summary>
    ''' Accepts only whole values from 0 to 15 inclusive, for example "15" passes and "16" fails.
    ''' Text that is not a whole number is rejected without throwing.
    ''' </summary>
    Private Function ValidColourValue(ByVal szValue As String) As Boolean
        Dim iValue As Integer
        If Integer.TryParse(szValue, iValue) Then
            If iValue < 0 Or iValue > 15 Then
                ValidColourValue = False
            Else
                ValidColourValue = True
            End If
        Else
            ValidColourValue = False
        End If
    End Function

    ''' <summary>
    ''' Accepts whole numbers from 0 to 65535, for example "65535" passes while "65536" and "-1"
    ''' fail; text that is not a number, or is too large for Integer, makes TryParse return False,
    ''' so the result is False.
    ''' </summary>
    Private Function ValidValue(ByVal szValue As String) As Boolean
        Dim iValue As Integer
        If Integer.TryParse(szValue, iValue) Then
            If iValue < 0 Or iValue > 65535 Then
                ValidValue = False
            Else
                ValidValue = True
            End If
        Else
            ValidValue = False
        End If
    End Function

#End Region

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The caller sees Cancel as the dialog result, so whatever the user changed is not taken as
    ''' confirmed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Shared, so one hidden owner form is reused by every instance of the dialog and every help
    ''' request, and it is only rebuilt when it is missing or disposed.
    ''' </summary>
    Private Shared frmHelpForm As Form

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim whelp As HelpNavigator = HelpNavigator.TableOfContents
        Dim szHelpRef As String

        ' A keyword index lookup is used, so szHelpRef must match an index keyword in the help
        ' file.
        whelp = HelpNavigator.KeywordIndex

        szHelpRef = ""
        ' Only the first True flag counts, for example if bLblAssembler and bLblIDE are both True
        ' the keyword is "config assembler"; if none is True, szHelpRef stays at the value set
        ' just above.
        If bLblAssembler = True Then
            szHelpRef = "config assembler"
        ElseIf bLblTools = True Then
            szHelpRef = "config tools"
        ElseIf bLblGeneral = True Then
            szHelpRef = "config general"
        ElseIf bLblProject = True Then
            szHelpRef = "config project"
        ElseIf bLblFonts = True Then
            szHelpRef = "config fonts"
        ElseIf bLblConstants = True Then
            szHelpRef = "config constants"
        ElseIf bLblEmu = True Then
            szHelpRef = "config emulator"
        ElseIf bLblCodeGen = True Then
            szHelpRef = "config code generation"
        ElseIf bLblPrgImport = True Then
            szHelpRef = "config prg import"
        ElseIf bLblColours = True Then
            szHelpRef = "config syntax highlight"
        ElseIf bLblDebugger = True Then
            szHelpRef = "config debugger"
        ElseIf bLblScreenDesigner = True Then
            szHelpRef = "config screen designer"
        ElseIf bLblPalette = True Then
            szHelpRef = "config palette"
        ElseIf bLblIDE = True Then
            szHelpRef = "config IDE"
        End If

        ' create an instance of the Form class and call the
        ' CreateControl method to generate the control's handle.
        If frmHelpForm Is Nothing OrElse frmHelpForm.IsDisposed Then
            frmHelpForm = New Form()
            frmHelpForm.CreateControl()
        End If

        ' The keyword is opened through the shared hidden form above rather than through this
        ' dialog.
        Help.ShowHelp(frmHelpForm, My.Settings.cfgHelpFile, whelp, szHelpRef)
    End Sub

    ''' <summary>
    ''' Accessing My.Forms.frmX gives the default instance, creating it if needed, and that instance
    ''' is not disposed along with this dialog, so leaving these handlers attached would keep
    ''' calling this dialog's methods after it closed; RemoveHandler on a handler that is not
    ''' attached does nothing.
    ''' </summary>
    Private Sub DlgConfig_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler My.Forms.frmCfgConstants.btnAddCst.Click, AddressOf btnAddConstant_Click
        RemoveHandler My.Forms.frmCfgConstants.btnDeleteCst.Click, AddressOf btnDeleteConstant_Click
        RemoveHandler My.Forms.frmCfgTools.btnAdd.Click, AddressOf btnAdd_Click
        RemoveHandler My.Forms.frmCfgTools.btnDelete.Click, AddressOf btnDelete_Click
        RemoveHandler My.Forms.frmCfgFonts.btnFont.Click, AddressOf btnFont_Click
        RemoveHandler My.Forms.frmCfgFonts.btnMemFont.Click, AddressOf btnMem_Font_Click
        RemoveHandler My.Forms.frmCfgEmu.btnEmuPath.Click, AddressOf btnEmuBrowse_Click
        ' The emulator page has one option per machine model, and each option's Click handler is
        ' detached separately.
        RemoveHandler My.Forms.frmCfgEmu.optC64.Click, AddressOf optC64_Click
        RemoveHandler My.Forms.frmCfgEmu.optVIC20.Click, AddressOf optVIC20_Click
        RemoveHandler My.Forms.frmCfgEmu.optVIC203k.Click, AddressOf optVIC203K_Click
        RemoveHandler My.Forms.frmCfgEmu.optVIC208k.Click, AddressOf optVIC208K_Click
        RemoveHandler My.Forms.frmCfgEmu.optC128.Click, AddressOf optC128_Click
        RemoveHandler My.Forms.frmCfgEmu.optC16.Click, AddressOf optC16_Click
        RemoveHandler My.Forms.frmCfgEmu.optPlus4.Click, AddressOf optPlus4_Click
        RemoveHandler My.Forms.frmCfgEmu.optPETBV2.Click, AddressOf optPETBV2_Click
        RemoveHandler My.Forms.frmCfgEmu.optPETBV4.Click, AddressOf optPETBV4_Click
        ' On the colouring page, each change button and the reset button lose their handlers too,
        ' so all of the page's buttons stop reaching this closed dialog.
        RemoveHandler My.Forms.frmCfgColouring.btnChangeComment.Click, AddressOf btnSynColourChangeComment_Click
        RemoveHandler My.Forms.frmCfgColouring.btnChangeQuote.Click, AddressOf btnSynColourChangeQuote_Click
        RemoveHandler My.Forms.frmCfgColouring.btnChangeRes.Click, AddressOf btnSynColourChangeRes_Click
        RemoveHandler My.Forms.frmCfgColouring.btnChangeNumber.Click, AddressOf btnSynColourChangeNumber_Click
        RemoveHandler My.Forms.frmCfgColouring.btnChangeOpcode.Click, AddressOf btnSynColourChangeOpcode_Click
        RemoveHandler My.Forms.frmCfgColouring.btnChangeDirective.Click, AddressOf btnSynColourChangeDirective_Click
        RemoveHandler My.Forms.frmCfgColouring.btnChangeTextColour.Click, AddressOf btnTextColourChange_Click
        RemoveHandler My.Forms.frmCfgColouring.btnChangeNormalColour.Click, AddressOf btnChangeNormalColour_Click
        RemoveHandler My.Forms.frmCfgColouring.btnReset.Click, AddressOf btnSynColourReset_Click
    End Sub

End Class
