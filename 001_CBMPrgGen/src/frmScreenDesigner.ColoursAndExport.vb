' Handles the screen designer's colour, export, grid, fill and clear commands. Each colour command
' opens a palette dialog chosen by the project's target machine and stores the result in one of
' four colour and luminance field pairs. It then repaints the four swatch boxes from those pairs
' and refreshes the character grid through RefreshDGChars. Export commands build a cGenerator from
' SDscreens and pick one output routine by target machine and, for C128 and PET, by the current
' column mode. Fill and clear act on the screen at m_nCurrentScreen with the colour fields last
' picked, then repaint lblScreen.
Partial Public Class frmScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Edits the colour-3 pair, the same fields SetColour3ColourToolStripMenuItem_Click edits, but
    ''' unlike that handler it leaves SDscreens.Edited unchanged.
    ''' </summary>
    Private Sub SetCharacterColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetCharacterColourToolStripMenuItem.Click
        ' The dialog and the properties read back differ per machine: VIC-20 and the default case
        ' return only a colour, while C16 and Plus/4 also return a luminance.
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20
                Dim aForm As New dlgVIC20Palette(m_n11MCol3)
                If aForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    m_n11MCol3 = aForm.Colour
                    ' The VIC-20 dialog returns no luminance, so it is pinned to 7; for example,
                    ' picking colour 2 paints the swatch from GetColour(2, 7).
                    m_n11MCol3Luminance = 7
                End If
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Dim aForm As New dlgExtPalette(m_n11MCol3, m_n11MCol3Luminance)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n11MCol3 = aForm.Colour
                    m_n11MCol3Luminance = aForm.Luminance
                End If
            Case Else
                ' The default dialog returns SpriteColour and no luminance, so m_n11MCol3Luminance
                ' keeps whatever value it held before.
                Dim aForm As New dlgPalette(m_n11MCol3, True)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n11MCol3 = aForm.SpriteColour
                End If
        End Select
        ' Repaints all four swatches, not only the edited one, whether or not the dialog was
        ' confirmed; both branches make the same calls.
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
            Case Else
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
        End Select
        ' Redraws the character grid so its previews pick up the current colour fields.
        RefreshDGChars(False)
    End Sub

    ''' <summary>
    ''' Also wired to pbColour00, so clicking the background swatch opens the same dialog.
    ''' </summary>
    Private Sub SetBackgroundColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetBackgroundColourToolStripMenuItem.Click, pbColour00.Click
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20
                Dim aForm As New dlgVIC20Palette(m_n00BackgroundColour)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n00BackgroundColour = aForm.Colour
                    m_n00BackgroundLuminance = 7
                    SDscreens.Edited = True
                End If
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Dim aForm As New dlgExtPalette(m_n00BackgroundColour, m_n00BackgroundLuminance)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n00BackgroundColour = aForm.Colour
                    m_n00BackgroundLuminance = aForm.Luminance
                    SDscreens.Edited = True
                End If
            Case Else
                Dim aForm As New dlgPalette(m_n00BackgroundColour, True)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n00BackgroundColour = aForm.SpriteColour
                    ' In this branch the screen label is set at once; the assignment after the
                    ' swatch repaint sets it again for every machine.
                    lblScreen.BackColor = GetColour()
                    SDscreens.Edited = True
                End If

        End Select
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
            Case Else
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
        End Select
        ' Copies the background pair into the current screen's record even when the dialog was
        ' cancelled, in which case it writes back the values already held; the luminance goes into
        ' BorderLuminance.
        SDscreens.screens(m_nCurrentScreen).BackgroundColour = m_n00BackgroundColour
        SDscreens.screens(m_nCurrentScreen).BorderLuminance = m_n00BackgroundLuminance
        ' Keeps the screen label's backdrop equal to the background swatch just painted.
        lblScreen.BackColor = pbColour00.BackColor
        RefreshDGChars(False)
    End Sub

    ''' <summary>
    ''' Edits the m_n10BK2 pair, also reachable by clicking pbColour10; on VIC-20 this pair is the
    ''' colour that fill and recolour use.
    ''' </summary>
    Private Sub SetColour2ColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetColour2ColourToolStripMenuItem.Click, pbColour10.Click
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20
                Dim aForm As New dlgVIC20Palette(m_n10BK2)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n10BK2 = aForm.Colour
                    m_n10BK2Luminance = 7
                    SDscreens.Edited = True
                End If
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Dim aForm As New dlgExtPalette(m_n10BK2, m_n10BK2Luminance)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n10BK2 = aForm.Colour
                    m_n10BK2Luminance = aForm.Luminance
                    SDscreens.Edited = True
                End If
            Case Else
                Dim aForm As New dlgPalette(m_n10BK2, True)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n10BK2 = aForm.SpriteColour
                    SDscreens.Edited = True
                End If

        End Select
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
            Case Else
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
        End Select
        RefreshDGChars(False)
    End Sub

    ''' <summary>
    ''' Edits the same pair as the character-colour menu item, but also marks the screen set as
    ''' edited when a colour is confirmed.
    ''' </summary>
    Private Sub SetColour3ColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetColour3ColourToolStripMenuItem.Click, pbColour11.Click
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20
                Dim aForm As New dlgVIC20Palette(m_n11MCol3)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n11MCol3 = aForm.Colour
                    m_n11MCol3Luminance = 7
                    SDscreens.Edited = True
                End If
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                Dim aForm As New dlgExtPalette(m_n11MCol3, m_n11MCol3Luminance)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n11MCol3 = aForm.Colour
                    m_n11MCol3Luminance = aForm.Luminance
                    SDscreens.Edited = True
                End If
            Case Else
                Dim aForm As New dlgPalette(m_n11MCol3, True)
                If aForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    m_n11MCol3 = aForm.SpriteColour
                    SDscreens.Edited = True
                End If
        End Select
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
            Case Else
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
        End Select
        RefreshDGChars(False)
    End Sub

    ''' <summary>
    ''' Passes False as bBASIC, which reaches CreateBASICOutput only on C128 in column mode 0 and on
    ''' machines with no case of their own.
    ''' </summary>
    Private Sub ExportBASICToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportBASICToolStripMenuItem.Click
        ExportBASIC(False)
    End Sub

    ''' <summary>
    ''' Creates a generator from SDscreens and calls exactly one output routine chosen by target
    ''' machine; nothing is returned to the caller.
    ''' </summary>
    Private Sub ExportBASIC(ByVal bBASIC As Boolean)
        Dim gen As New cGenerator(SDscreens)

        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                gen.CreateExtBASICOutput()
            Case Constants.targetMachine.C128
                ' On C128, column mode 0 takes the same BASIC path as the default machines; any
                ' other column mode goes to the VDC routine.
                If nColumnMode = 0 Then
                    gen.CreateBASICOutput(bBASIC) ' 0 = BASIC 2.0 output
                Else
                    gen.CreateBASICVDCOutput()
                End If
            Case Constants.targetMachine.PETBV2, Constants.targetMachine.PETBV4
                ' The PET routine receives True only when the designer is in 40-column mode, and
                ' False for any other column mode.
                gen.CreatePETBASICOutput(nColumnMode = Constants.ScreenDesignerColumnMode.Mode40Columns)
            Case Else
                gen.CreateBASICOutput(bBASIC) '0  = BASIC 2.0 output
        End Select
    End Sub

    ''' <summary>
    ''' Follows the same machine and column-mode selection as ExportBASIC but calls the assembler
    ''' routines.
    ''' </summary>
    Private Sub ExportAssemblerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportAssemblerToolStripMenuItem.Click
        Dim gen As New cGenerator(SDscreens)
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                gen.CreateExtAssyOutput()
            Case Constants.targetMachine.C128
                If nColumnMode = 0 Then
                    ' The second argument is True only in extended colour screen mode, derived
                    ' from the same m_nScreenMode passed first; nColumnMode is 0 on this path.
                    gen.CreateAssyOutputEx(m_nScreenMode, (m_nScreenMode = Constants.ScreenMode.ExtendedColour), nColumnMode)
                Else
                    gen.CreateAssyVDCOutput()
                End If
            Case Constants.targetMachine.PETBV2, Constants.targetMachine.PETBV4
                gen.CreatePETAssyOutput(nColumnMode = Constants.ScreenDesignerColumnMode.Mode40Columns)
            Case Else
                ' Machines without their own case pass ModeDontCare instead of the current column
                ' mode.
                gen.CreateAssyOutputEx(m_nScreenMode, (m_nScreenMode = Constants.ScreenMode.ExtendedColour), Constants.ScreenDesignerColumnMode.ModeDontCare)
        End Select
    End Sub

    ''' <summary>
    ''' Has an empty body and no Handles clause in this file, so a call changes nothing.
    ''' </summary>
    Private Sub chkMultiColour_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub ShowGridToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowGridToolStripMenuItem.Click
        ' Toggles the form's flag first, then copies it to SDscreens and the menu check mark so
        ' all three agree; Refresh repaints the label with or without the grid.
        m_bShowGrid = Not m_bShowGrid
        SDscreens.ShowGrid = m_bShowGrid
        ShowGridToolStripMenuItem.Checked = m_bShowGrid
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Handles two menu items. VIC-20 fills with the m_n10BK2 pair, while every other machine uses
    ''' the m_n11MCol3 pair.
    ''' </summary>
    Private Sub FillToolStripMenuItem1_Click_1(sender As Object, e As EventArgs) Handles FillToolStripMenuItem1.Click, FillToolStripMenuItem2.Click
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20
                Select Case bMode
                    ' Draw and select modes pass the current character code, the multicolour check
                    ' state and the colour to Fill; recolour mode passes only the colour to
                    ' Colour.
                    Case Constants.DesignerMode.DrawModeChars, Constants.DesignerMode.SelectMode
                        SDscreens.Fill(m_nCurrentScreen, chkMulticolour.Checked, m_n10BK2, m_n10BK2Luminance, m_nCurrentCharCode)
                    Case Constants.DesignerMode.RecolourMode
                        SDscreens.Colour(m_nCurrentScreen, m_n10BK2, m_n10BK2Luminance)
                    ' Other modes change nothing here, yet the screen set is still marked edited
                    ' and repainted below.
                    Case Else
                End Select
            Case Else
                Select Case bMode
                    Case Constants.DesignerMode.DrawModeChars, Constants.DesignerMode.SelectMode
                        SDscreens.Fill(m_nCurrentScreen, chkMulticolour.Checked, m_n11MCol3, m_n11MCol3Luminance, m_nCurrentCharCode)
                    Case Constants.DesignerMode.RecolourMode
                        SDscreens.Colour(m_nCurrentScreen, m_n11MCol3, m_n11MCol3Luminance)
                    Case Else
                End Select
        End Select
        SDscreens.Edited = True
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Clears with the colour-3 pair and the background pair, repaints, then records the change
    ''' through CommitChange; SDscreens.Edited is not set here directly.
    ''' </summary>
    Private Sub ClearToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem1.Click, ClearToolStripMenuItem3.Click
        SDscreens.Clear(m_nCurrentScreen, m_n11MCol3, m_n11MCol3Luminance, m_n00BackgroundColour, m_n00BackgroundLuminance)
        lblScreen.Refresh()
        CommitChange()
    End Sub

    ''' <summary>
    ''' Has an empty body and no Handles clause in this file.
    ''' </summary>
    Private Sub MulticolourToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Has an empty body, so a call leaves all colour fields and swatches as they are.
    ''' </summary>
    Private Sub UpdateColours()
    End Sub
End Class
