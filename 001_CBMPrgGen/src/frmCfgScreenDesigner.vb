''' <summary>
''' Holds the per-machine video settings edited by the screen designer configuration dialog and
''' keeps its controls in step with them. The constructor seeds each machine's screen address and
''' the default action from saved settings. The PAL and NTSC options fill the aspect boxes with
''' preset ratios for the VIC-20 and C64 targets. The custom option moves values between those boxes
''' and the matching structure. eTarget must be set before the option handlers fire, since every
''' branch switches on it and other targets fall through untouched.
''' </summary>
Public Class frmCfgScreenDesigner
    ''' <summary>
    ''' One machine's display setup: the aspect ratio as separate X and Y factors, the video mode
    ''' and the screen base address.
    ''' </summary>
    Public Structure videoSetting
        Public dAspectX As Double
        Public dAspectY As Double
        Public eCurrentVideo As Constants.video
        Public nScreenAddress As Integer
    End Structure
    Public eTarget As Constants.targetMachine
    ''' <summary>
    ''' The option handlers here only read or write the aspect fields of sV20Setting and
    ''' sC64Setting. The other machines only get a screen address in the constructor.
    ''' </summary>
    Public sV20Setting, sV203kSetting, sV208kSetting, sC64Setting, sC16Setting, sC128Setting, sP4Setting, sPETBV2Setting, sPETBV4Setting As frmCfgScreenDesigner.videoSetting

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        sV20Setting.nScreenAddress = My.Settings.cfgVideoV20ScreenAddress
        ' The 3k and 8k expanded VIC-20 variants reuse the unexpanded VIC-20 address. In the same
        ' way, C128 takes the C64 value and Plus/4 takes the C16 value.
        sV203kSetting.nScreenAddress = My.Settings.cfgVideoV20ScreenAddress
        sV208kSetting.nScreenAddress = My.Settings.cfgVideoV20ScreenAddress
        sC64Setting.nScreenAddress = My.Settings.cfgVideoC64ScreenAddress
        sC16Setting.nScreenAddress = My.Settings.cfgVideoC16Plus4ScreenAddress
        sC128Setting.nScreenAddress = My.Settings.cfgVideoC64ScreenAddress
        sP4Setting.nScreenAddress = My.Settings.cfgVideoC16Plus4ScreenAddress
        sPETBV2Setting.nScreenAddress = My.Settings.cfgVideoPETBV2ScreenAddress
        sPETBV4Setting.nScreenAddress = My.Settings.cfgVideoPETBV4ScreenAddress

        ' Set defaults
        cboDefault.SelectedIndex = My.Settings.cfgScreenDesignerDefaultAction

    End Sub


    Private Sub frmCfgScreenDesigner_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Function ValidSetting(szSetting As String, ByRef dValue As Double) As Boolean
        Try
            ValidSetting = True
        Catch ex As Exception
            MessageBox.Show("Invalid Aspect Ratio setting (0.2 - 2.0)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ValidSetting = False
        End Try
    End Function

    ''' <summary>
    ''' An empty string returns True and leaves nValue as the caller passed it. Convert.ToInt32
    ''' throws on non-numeric or overflowing text, which the Catch turns into a message and False.
    ''' For example, "53248" gives True, while "70000" is assigned to nValue and then rejected.
    ''' Callers should only use nValue when the result is True.
    ''' </summary>
    Private Function ValidAddressSetting(szSetting As String, ByRef nValue As Integer) As Boolean
        Try
            If szSetting = "" Then
                ValidAddressSetting = True
                Exit Function
            End If
            nValue = Convert.ToInt32(szSetting)
            If nValue < 0 Or nValue > 65535 Then
                Throw New Exception("invalid value.")
            End If
            ValidAddressSetting = True
        Catch ex As Exception
            MessageBox.Show("Invalid Screen Address Setting (0 - 65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ValidAddressSetting = False
        End Try
    End Function


    Private Sub optPAL_CheckedChanged(sender As Object, e As EventArgs) Handles optPAL.CheckedChanged
        If optPAL.Checked = True Then
            Select Case eTarget
                Case Constants.targetMachine.VIC20
                    ' ToString follows the current culture, so the box may show "1,67" rather than
                    ' "1.67" on some locales.
                    txtAspectX.Text = 1.67.ToString
                    txtAspectY.Text = 1.ToString
                Case Constants.targetMachine.C64
                    txtAspectX.Text = 1.ToString
                    txtAspectY.Text = 0.936.ToString
            End Select
        End If
    End Sub

    Private Sub optNTSC_CheckedChanged(sender As Object, e As EventArgs) Handles optNTSC.CheckedChanged
        If optNTSC.Checked = True Then
            Select Case eTarget
                Case Constants.targetMachine.VIC20
                    txtAspectX.Text = 1.33.ToString
                    txtAspectY.Text = 1.ToString
                Case Constants.targetMachine.C64
                    txtAspectX.Text = 1.ToString
                    txtAspectY.Text = 0.75.ToString
            End Select
        End If
    End Sub

    Private Sub optCustom_CheckedChanged(sender As Object, e As EventArgs) Handles optCustom.CheckedChanged
        ' The aspect boxes are editable only while custom mode is selected. The presets stay
        ' read-only.
        txtAspectX.ReadOnly = Not optCustom.Checked
        txtAspectY.ReadOnly = Not optCustom.Checked

        ' Validate and store
        Dim dValue As Double = 0
        ' Leaving custom mode saves the box contents into the current target's structure. X and Y
        ' are handled separately, so one can be stored even when the other is not.
        If optCustom.Checked = False Then
            Select Case eTarget
                Case Constants.targetMachine.VIC20
                    If ValidSetting(txtAspectX.Text, dValue) = True Then
                        sV20Setting.dAspectX = dValue
                    End If
                    If ValidSetting(txtAspectY.Text, dValue) = True Then
                        sV20Setting.dAspectY = dValue
                    End If
                Case Constants.targetMachine.C64
                    If ValidSetting(txtAspectX.Text, dValue) = True Then
                        sC64Setting.dAspectX = dValue
                    End If
                    If ValidSetting(txtAspectY.Text, dValue) = True Then
                        sC64Setting.dAspectY = dValue
                    End If
            End Select
        Else
            ' Entering custom mode restores the last stored values for the target into the boxes.
            Select Case eTarget
                Case Constants.targetMachine.VIC20
                    txtAspectX.Text = sV20Setting.dAspectX.ToString
                    txtAspectY.Text = sV20Setting.dAspectY.ToString
                Case Constants.targetMachine.C64
                    txtAspectX.Text = sC64Setting.dAspectX.ToString
                    txtAspectY.Text = sC64Setting.dAspectY.ToString
            End Select
        End If
    End Sub

    ''' <summary>
    ''' This handler and optUseInput_CheckedChanged both drive the focus checkbox. It stays enabled
    ''' only while the virtual keyboard option is the checked one.
    ''' </summary>
    Private Sub optUseVKbrd_CheckedChanged(sender As Object, e As EventArgs) Handles optUseVKbrd.CheckedChanged
        If optUseVKbrd.Checked = True Then
            chkSetFocusToVKbd.Enabled = True
        Else
            chkSetFocusToVKbd.Enabled = False
        End If
    End Sub

    Private Sub optUseInput_CheckedChanged(sender As Object, e As EventArgs) Handles optUseInput.CheckedChanged
        If optUseInput.Checked = True Then
            chkSetFocusToVKbd.Enabled = False
        Else
            chkSetFocusToVKbd.Enabled = True
        End If
    End Sub

End Class
