' Sprite-editor routines that turn the edited sprites into listing text, show animated and grid
' previews, and handle closing, undo/redo, rotation and help. Export builds BASIC or assembler
' text in the hidden txtBuffer control, using settings read once at its start. It then either
' pastes that text into the open source through the clipboard or shows it in a preview form. The
' preview label's Paint handler draws whatever sprite numbers m_lDrawList holds. Timer1_Tick
' advances m_nCurrentSprite between m_nStartSprite and m_nEndSprite, and btnAnimate_Click sets
' those bounds up and toggles the timer. Undo and redo copy snapshots that CommitChange pushes
' onto m_oUndoStack back into the current sprite.
Option Compare Text
Option Explicit On

Imports System.Drawing.Imaging
Imports CBMPrgGen.Constants


Partial Public Class dlgSpriteEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Generates a header line and data lines for each chosen sprite, appending them to txtBuffer,
    ''' and sends the result to the listing or a preview according to exportTo. Nothing is generated
    ''' or sent unless the sprite-data dialog returns OK.
    ''' </summary>
    Private Sub Export(ByVal exportTo As exportOptions)
        Dim szDescription As String
        Dim nCurSpriteNumber As Integer

        'Initialise
        Dim dlg As New dlgSpriteDataGen
        ' The dialog receives the sprite count so it can offer the sprite numbers that can be
        ' picked.
        dlg.m_nSprites = m_oSprites.Count

        If dlg.ShowDialog() = DialogResult.OK Then

            'Read settings from cfg
            Dim nCurrentLine As Integer = My.MySettings.Default.cfgLineNumber
            Dim nInc As Integer = My.MySettings.Default.cfgLineInc
            Dim nBytesInc As Integer = My.MySettings.Default.cfgDATAValsPerLine
            Dim szDataONChar As String = My.MySettings.Default.cfgDATAONChar
            Dim szDataOFFChar As String = My.MySettings.Default.cfgDATAOFFChar
            Dim bIncludeAll As Boolean = My.MySettings.Default.cfgGenIncludeAll
            Dim bPadSprite As Boolean = My.MySettings.Default.cfgPadSprites
            Dim bUseDescAsLabel As Boolean = My.MySettings.Default.cfgUseDescAsLabel
            Dim bDecimal As Boolean = My.MySettings.Default.cfgSptDataGenDecimal
            Dim bIncludeSpriteNum As Boolean = My.MySettings.Default.cfgGenIncludeSpriteNumber

            ' The buffer is emptied first because every sprite is appended to it, and text from an
            ' earlier export would otherwise lead the output.
            txtBuffer.Text = ""

            ' Headers are chosen from the dialog's destination when no source is open, and in part
            ' from the source's own type when one is.
            Dim oCurrentSource As frmProgram
            oCurrentSource = frmMain.m_project.CurrentSource
            Dim szEOL As String = ""

            ' Assembler header lines are written as comments, using the Kick Assembler marker or
            ' the semicolon form.
            If frmMain.m_project.UsingKick = True Then
                szEOL = "// "
            Else
                szEOL = "; "
            End If

            ' The DATA lines take the open source's kind; without one, the destination picked in
            ' the dialog, as the headers do.
            Dim nDataType As sourceFileType
            If oCurrentSource IsNot Nothing Then
                nDataType = oCurrentSource.SourceType
            ElseIf dlg.GenDestination = SpriteGenDestination.ToBASICListing Then
                nDataType = sourceFileType.BASIC
            ElseIf dlg.GenDestination = SpriteGenDestination.TopBASICListing Then
                nDataType = sourceFileType.PBASIC
            Else
                nDataType = If(frmMain.m_project.UsingKick, sourceFileType.KickAssembler, sourceFileType.Assembly)
            End If


            ' nCurrentLine is carried across every sprite so BASIC line numbers keep rising
            ' through the whole output.
            With m_oSprites

                ' Sprite numbers are 1-based and run up to GetNumSprites inclusive.
                For nCurSpriteNumber = 1 To .GetNumSprites()
                    ' An explicit list from the dialog takes priority. Only sprites in it are
                    ' exported, and the included flags and include-all setting are ignored.
                    If (Not (dlg.m_lSpriteList Is Nothing)) Then
                        If dlg.m_lSpriteList.Contains(nCurSpriteNumber) = True Then
                            ' With no open source, the header form follows the destination picked
                            ' in the dialog.
                            If oCurrentSource Is Nothing Then
                                ' BASIC headers are REM lines; the numbered form gets the current
                                ' line number, and the other form has none. The upper-case setting
                                ' switches both the keyword and the sprite suffix.
                                Select Case dlg.GenDestination
                                    Case SpriteGenDestination.ToBASICListing
                                        If (My.MySettings.Default.cfgSptDATAGenUpper = True) Then
                                            szDescription = nCurrentLine & " REM " & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - SPRITE " & nCurSpriteNumber.ToString
                                            End If
                                        Else
                                            szDescription = nCurrentLine & " rem " & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - sprite " & nCurSpriteNumber.ToString
                                            End If
                                        End If

                                        szDescription += vbCrLf

                                    Case SpriteGenDestination.TopBASICListing
                                        If (My.MySettings.Default.cfgSptDATAGenUpper = True) Then
                                            szDescription = "REM " & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - SPRITE " & nCurSpriteNumber.ToString
                                            End If
                                        Else
                                            szDescription = "rem " & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - sprite " & nCurSpriteNumber.ToString
                                            End If
                                        End If

                                        szDescription += vbCrLf

                                    ' Labels are built by replacing spaces in the description with
                                    ' underscores. Either way the line starts with the comment
                                    ' marker, so it stays a comment in the assembler output.
                                    Case SpriteGenDestination.toAssemblyListing
                                        If bUseDescAsLabel = True Then
                                            Dim desc As String = .GetSpriteDescription(nCurSpriteNumber)
                                            desc = desc.Replace(" ", "_")
                                            szDescription = szEOL & desc
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - Sprite " & nCurSpriteNumber.ToString
                                            End If
                                        Else
                                            szDescription = szEOL & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - Sprite " & nCurSpriteNumber.ToString
                                            End If
                                        End If
                                        szDescription += vbCrLf
                                End Select
                            Else

                                ' This branch matches the no-source branch line for line, because
                                ' here too the header follows the dialog's destination. Only the
                                ' data type, chosen earlier, comes from the open source.
                                Select Case dlg.GenDestination
                                    Case SpriteGenDestination.ToBASICListing
                                        If (My.MySettings.Default.cfgSptDATAGenUpper = True) Then
                                            szDescription = nCurrentLine & " REM " & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - SPRITE " & nCurSpriteNumber.ToString
                                            End If
                                        Else
                                            szDescription = nCurrentLine & " rem " & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - sprite " & nCurSpriteNumber.ToString
                                            End If
                                        End If
                                        szDescription += vbCrLf
                                    Case SpriteGenDestination.TopBASICListing
                                        If (My.MySettings.Default.cfgSptDATAGenUpper = True) Then
                                            szDescription = "REM " & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - SPRITE " & nCurSpriteNumber.ToString
                                            End If
                                        Else
                                            szDescription = "rem " & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - sprite " & nCurSpriteNumber.ToString
                                            End If
                                        End If
                                        szDescription += vbCrLf

                                    Case SpriteGenDestination.toAssemblyListing
                                        If bUseDescAsLabel = True Then
                                            Dim desc As String = .GetSpriteDescription(nCurSpriteNumber)
                                            desc = desc.Replace(" ", "_")
                                            szDescription = szEOL & desc
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - Sprite " & nCurSpriteNumber.ToString
                                            End If
                                        Else
                                            szDescription = szEOL & .GetSpriteDescription(nCurSpriteNumber)
                                            If bIncludeSpriteNum = True Then
                                                szDescription = szDescription & " - Sprite " & nCurSpriteNumber.ToString
                                            End If
                                        End If
                                        szDescription += vbCrLf
                                End Select
                            End If

                            ' The header is appended before the line counter moves on, so a
                            ' numbered REM line takes the number the data lines continue from.
                            txtBuffer.Text = txtBuffer.Text & szDescription

                            'Comment
                            nCurrentLine = nCurrentLine + nInc

                            'Add data
                            If My.MySettings.Default.cfgGenData Then
                                ' The numeric overload writes the sprite's bytes as DATA values,
                                ' nBytesInc per line, in decimal or not according to bDecimal.
                                szDescription = m_oSprites.GetSpriteDataString(nDataType, bDecimal, nCurSpriteNumber, nCurrentLine, nInc, nBytesInc, bPadSprite)
                                ' The counter skips past one line number per generated DATA line.
                                ' With 8 values per line, Int(63 / 8) + 1 = 8 lines, so the
                                ' counter advances by 8 * nInc.
                                nCurrentLine = nCurrentLine + (Int(63 / nBytesInc) + 1) * nInc
                            Else
                                ' The character overload draws each sprite row with the on and off
                                ' characters instead of numbers.
                                szDescription = m_oSprites.GetSpriteDataString(nCurSpriteNumber, nCurrentLine, nInc, szDataONChar, szDataOFFChar)
                                ' That form gives one line for each of the 21 sprite rows, so the
                                ' counter advances by 21 * nInc.
                                nCurrentLine = nCurrentLine + (21 * nInc)
                            End If

                            ' Set each time a sprite is written out, recording that this editor
                            ' has generated data.
                            m_bGenData = True

                            ' A blank line follows each sprite's data, separating it from the next
                            ' header.
                            txtBuffer.Text &= szDescription & vbCrLf
                        End If

                    ' Without a dialog list, a sprite is exported when it is marked as included or
                    ' when the include-all setting is on.
                    ElseIf .GetIncluded(nCurSpriteNumber) Or bIncludeAll Then
                        If oCurrentSource Is Nothing Then
                            Select Case dlg.GenDestination
                                Case SpriteGenDestination.ToBASICListing
                                    If (My.MySettings.Default.cfgSptDATAGenUpper = True) Then
                                        szDescription = nCurrentLine & " REM " & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - SPRITE " & nCurSpriteNumber.ToString
                                        End If
                                    Else
                                        szDescription = nCurrentLine & " rem " & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - sprite " & nCurSpriteNumber.ToString
                                        End If
                                    End If

                                    szDescription += vbCrLf

                                Case SpriteGenDestination.TopBASICListing
                                    If (My.MySettings.Default.cfgSptDATAGenUpper = True) Then
                                        szDescription = "REM " & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - SPRITE " & nCurSpriteNumber.ToString
                                        End If
                                    Else
                                        szDescription = "rem " & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - sprite " & nCurSpriteNumber.ToString
                                        End If
                                    End If

                                    szDescription += vbCrLf

                                Case SpriteGenDestination.toAssemblyListing
                                    If bUseDescAsLabel = True Then
                                        Dim desc As String = .GetSpriteDescription(nCurSpriteNumber)
                                        desc = desc.Replace(" ", "_")
                                        szDescription = szEOL & desc
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - Sprite " & nCurSpriteNumber.ToString
                                        End If
                                    Else
                                        szDescription = szEOL & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - Sprite " & nCurSpriteNumber.ToString
                                        End If
                                    End If
                                    szDescription += vbCrLf
                            End Select
                        Else

                            ' With a source open, this path picks the header from the source's
                            ' type rather than the dialog's destination, and every case reaches
                            ' the shared line break below.
                            Select Case oCurrentSource.SourceType
                                Case sourceFileType.BASIC
                                    If (My.MySettings.Default.cfgSptDATAGenUpper = True) Then
                                        szDescription = nCurrentLine & " REM " & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - SPRITE " & nCurSpriteNumber.ToString
                                        End If
                                    Else
                                        szDescription = nCurrentLine & " rem " & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - sprite " & nCurSpriteNumber.ToString
                                        End If
                                    End If
                                Case sourceFileType.TopBASIC
                                    If (My.MySettings.Default.cfgSptDATAGenUpper = True) Then
                                        szDescription = "REM " & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - SPRITE " & nCurSpriteNumber.ToString
                                        End If
                                    Else
                                        szDescription = "rem " & .GetSpriteDescription(nCurSpriteNumber)
                                        If bIncludeSpriteNum = True Then
                                            szDescription = szDescription & " - sprite " & nCurSpriteNumber.ToString
                                        End If
                                    End If

                                Case Else
                                    If bUseDescAsLabel = True Then
                                        ' In label mode the description itself becomes the label,
                                        ' with spaces turned into underscores. Kick Assembler gets
                                        ' a trailing colon.
                                        szDescription = .GetSpriteDescription(nCurSpriteNumber).Replace(" ", "_")
                                        If frmMain.m_project.UsingKick = True Then
                                            szDescription += ":"
                                        End If
                                    Else
                                        ' Without label mode the line holds only the comment
                                        ' marker, plus the sprite number if that setting is on.
                                        szDescription = szEOL
                                        If bIncludeSpriteNum = True AndAlso szDescription.StartsWith(szEOL) Then
                                            szDescription = szDescription & " Sprite " & nCurSpriteNumber.ToString
                                        End If
                                    End If
                            End Select
                            szDescription += vbCrLf
                        End If

                        txtBuffer.Text = txtBuffer.Text & szDescription

                        'Comment
                        nCurrentLine = nCurrentLine + nInc

                        'Add data
                        If My.MySettings.Default.cfgGenData Then
                            szDescription = m_oSprites.GetSpriteDataString(nDataType, bDecimal, nCurSpriteNumber, nCurrentLine, nInc, nBytesInc, bPadSprite)
                            nCurrentLine = nCurrentLine + (Int(63 / nBytesInc) + 1) * nInc
                        Else
                            szDescription = m_oSprites.GetSpriteDataString(nCurSpriteNumber, nCurrentLine, nInc, szDataONChar, szDataOFFChar)
                            nCurrentLine = nCurrentLine + (21 * nInc)
                        End If

                        m_bGenData = True

                        txtBuffer.Text &= szDescription & vbCrLf
                    End If

                Next
            End With

            ' Both targets take the finished buffer as a whole. Any other exportTo value leaves
            ' the text only in txtBuffer.
            Select Case exportTo
                Case exportOptions.exportToListing
                    ' Selecting the whole buffer lets Copy put all the generated text on the
                    ' clipboard in one step.
                    txtBuffer.SelectionStart = 0
                    txtBuffer.SelectionLength = Len(txtBuffer.Text)
                    ' The clipboard is cleared and overwritten, so whatever it held before is
                    ' replaced. The paste goes in at the source editor's current caret position.
                    Clipboard.Clear()
                    txtBuffer.Copy()
                    oCurrentSource.FastColoredTextBox1.Paste()

                    'Rest selection
                    oCurrentSource.FastColoredTextBox1.SelectionStart = 0
                    oCurrentSource.FastColoredTextBox1.SelectionLength = 0

                    ' Marks the program to be rebuilt, since its text has just changed.
                    oCurrentSource.PrgNeedsRebuild = True

                Case exportOptions.exportToPreview
                    ' The preview opens modelessly with a copy of the buffer text, so the editor
                    ' stays usable while it is open.
                    Dim oPreview As New frmPreview
                    oPreview.txtPreview.Text = txtBuffer.Text
                    oPreview.Show()

            End Select



        End If

        ' Runs whether or not the dialog was accepted, redrawing the sprite canvas after the modal
        ' dialog closes.
        pbSprite.Refresh()

    End Sub

    Private Sub ToPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub SaveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Returns True when the editor may close, and False when the user cancels the save prompt or
    ''' the save-file dialog. It first copies a changed description into the sprite set, so that
    ''' change also counts as an edit needing a save.
    ''' </summary>
    Private Function CloseEditor() As Boolean
        'Initialise
        Dim dlg As dlgSaveSprites
        Dim szFilename As String


        'Check description
        If m_oSprites.GetSpriteDescription(m_nCurrentSprite).ToLower() <> txtDescription.Text.ToLower() Then
            ' The earlier comparison lowers both sides, so a change in letter case alone is not
            ' stored and does not mark the sprites as edited.
            m_oSprites.SetSpriteDescription(m_nCurrentSprite, txtDescription.Text)
            m_oSprites.Edited = True
        End If

        'Have we edited sprites?
        If m_oSprites.Edited = True Then
            ' Only Yes, No and Cancel can come back from this box, and each of them returns below.
            Select Case MessageBox.Show("Sprites have been edited. Save them?", My.MySettings.Default.cfgAppName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                Case DialogResult.Yes
                    ' A sprite set that already has a file name is saved there without asking.
                    ' Otherwise the user is asked for a name first.
                    If m_szFileName <> "" Then
                        m_oSprites.SaveSprites(m_szFileName, m_oCells)
                    Else
                        dlg = New dlgSaveSprites
                        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            szFilename = dlg.m_szFileName
                            ' The .spt extension is added when the name does not already end with
                            ' it, so "ships" is saved as "ships.spt".
                            If (szFilename.EndsWith(".spt") = False) Then
                                szFilename = szFilename & ".spt"
                            End If

                            ' The new file goes into the project's location folder, built by plain
                            ' string joining of the location and the name.
                            m_oSprites.SaveSprites(frmMain.m_project.Location & szFilename, m_oCells)

                            'Add to project if requested
                            If dlg.m_bAddToProject = True Then
                                ' Adding the file saves the project and refreshes its tree, so the
                                ' new sprite file shows up at once.
                                frmMain.m_project.AddFile(szFilename, frmMain.m_project.Location, ProjectFileItemType.pfSprites)
                                frmMain.m_project.SaveProject(True)
                                frmMain.m_project.ShowInProjectTree()
                            End If

                        Else
                            ' Cancelling the name dialog keeps the editor open, and nothing is
                            ' saved.
                            Return False
                        End If

                    End If

                    ' Reached after either kind of save, letting the editor close.
                    Return True

                Case DialogResult.No
                    Return True

                Case DialogResult.Cancel
                    Return False

            End Select
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Toggles the horizontal expansion factor, stores the flag on the current sprite, and repaints
    ''' the preview. The Paint handler itself chooses the scale from each sprite's stored flag.
    ''' </summary>
    Private Sub chkExpandX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExpandX.CheckedChanged
        'Update sprite
        If chkExpandX.Checked Then
            m_nXExpansion *= 2
        Else
            m_nXExpansion /= 2
        End If

        ' The flag is stored so that preview and export see the expansion. The repaint shows it
        ' straight away.
        m_oSprites.SetXExpansion(m_nCurrentSprite, chkExpandX.Checked)
        lblPreview.Refresh()

    End Sub

    Private Sub chkExpandY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExpandY.CheckedChanged
        'Update sprite
        If chkExpandY.Checked Then
            m_nYExpansion *= 2
        Else
            m_nYExpansion /= 2
        End If

        m_oSprites.SetYExpansion(m_nCurrentSprite, chkExpandY.Checked)
        lblPreview.Refresh()

    End Sub

    ''' <summary>
    ''' Each tick refreshes the draw list, then steps to the next frame between m_nStartSprite and
    ''' m_nEndSprite and repaints.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        UpdateDrawList()

        ' Loop mode wraps back to the start sprite after passing the end, so with bounds 1 to 3
        ' the frames run 1, 2, 3, 1, 2, 3.
        If optLoop.Checked Then
            m_nCurrentSprite += m_nAnimInc
            If (m_nCurrentSprite > m_nEndSprite) Then
                m_nCurrentSprite = m_nStartSprite
            End If
        Else
            ' Ping-pong mode reverses direction at each end without showing the end sprite twice.
            ' With bounds 1 to 3: after 3 the step gives 4, which is undone and stepped back to 2.
            ' Later 0 is undone and stepped forward to 2, so the frames run 1, 2, 3, 2, 1, 2, 3.
            m_nCurrentSprite += m_nAnimInc
            If (m_nCurrentSprite > m_nEndSprite) Then
                m_nAnimInc = -1
                m_nCurrentSprite -= 1
                m_nCurrentSprite += m_nAnimInc
            End If

            If (m_nCurrentSprite < m_nStartSprite) Then
                m_nAnimInc = 1
                m_nCurrentSprite += 1
                m_nCurrentSprite += m_nAnimInc
            End If
        End If

        lblPreview.Refresh()

    End Sub

    ''' <summary>
    ''' Lets the user pick the sprite background colour from the palette dialog. It stores the
    ''' choice in the editor, in the sprite collection and on the current sprite, and marks the set
    ''' as edited.
    ''' </summary>
    Private Sub btnSetBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBackground.Click
        Dim dlg As New dlgPalette(m_nSpriteBkgnd, True)
        If dlg.ShowDialog() = DialogResult.OK Then
            'Set the background
            m_nSpriteBkgnd = dlg.SpriteColour()

            'Update preview
            lblPreview.BackColor = frmMain.m_oColourGen.GetBrush(dlg.SpriteColour(), 7).Color
            ' The collection's copy of the background is updated too, so it matches the editor's
            ' own field.
            m_oSprites.m_nSpriteBkgnd = m_nSpriteBkgnd
            m_oSprites.m_cSprites(m_nCurrentSprite).BackgroundColour = dlg.SpriteColour
            m_oSprites.Edited = True
            pbSprite.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Draws every sprite in m_lDrawList onto the preview label, scaling each one by its own
    ''' expansion flags.
    ''' </summary>
    Private Sub lblPreview_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblPreview.Paint
        Dim g As Graphics
        Dim bgBrush As Brush

        Dim multicolour1Brush As Brush
        Dim multicolour2Brush As Brush
        Dim colourBrush As Brush

        Dim sprBrush As Brush
        Dim sprBkBrush As Brush

        Dim ey As Integer = m_nYExpansion
        Dim sx As Integer = m_nXExpansion

        Dim m1 As Boolean

        ' With no sprites there is nothing to draw, and the sprite lookups below are skipped.
        If m_oSprites.Count = 0 Then
            Return
        End If

        g = e.Graphics
        bgBrush = MiscFunctions.GetBrushColour(m_nSpriteBkgnd)

        ' The values here are replaced for each sprite. An unexpanded sprite is drawn at 2 pixels
        ' per dot, offset by 24 and 21, and an expanded one at 4 pixels from 0. Either way the
        ' image is centred in a 96 by 84 area: 24 + 24 * 2 = 72, which leaves equal margins of 24.
        Dim x As Integer = 24    'x start
        Dim y As Integer = 21     'Y start

        ' With several sprites in the list, they are drawn on top of each other, and the label's
        ' background is left as it is instead of being reset for each sprite.
        m1 = m_lDrawList.Count > 1

        ' An empty draw list gets the current sprite added, so something is always drawn. The
        ' added entry stays in the list afterwards.
        If m_lDrawList.Count = 0 Then
            m_lDrawList.Add(m_nCurrentSprite)
        End If

        For Each nSprite As Integer In m_lDrawList
            'if sprite expanded
            If m_oSprites.GetXExpansion(nSprite) Then
                x = 0
                sx = 4
            Else
                x = 24
                sx = 2
            End If

            If m_oSprites.GetYExpansion(nSprite) Then
                y = 0
                ey = 4
            Else
                y = 21
                ey = 2
            End If
            Dim bgBkBrush As Brush = Brushes.White

            'Set background brush and pad space
            If m1 = False Then
                ' The label's back colour serves as the sprite's background, because pixels whose
                ' bits are clear are never painted.
                lblPreview.BackColor = MiscFunctions.GetColour(m_oSprites.m_cSprites(nSprite).BackgroundColour, 7)
            End If

            Dim nSpriteCount As Integer = m_lDrawList.Count()

            'Draw sprite
            If m_oSprites.GetMultiColour(nSprite) = False Then
                sprBrush = MiscFunctions.GetBrushColour(m_oSprites.m_cSprites(nSprite).colour)
                sprBkBrush = MiscFunctions.GetBrushColour(m_oSprites.m_cSprites(nSprite).BackgroundColour)

                ' Hi-res sprites have 21 rows of 24 bits each. Bit column j is drawn at position
                ' 23 - j, so column 0 lands on the far right.
                For i As Integer = 0 To 20
                    For j As Integer = 0 To 23
                        If m_oSprites.IsBitSet(nSprite, j, i) = True Then
                            g.FillRectangle(sprBrush, x + ((23 - j) * sx), y + (i * ey), sx, ey)
                        End If
                    Next
                Next
            Else
                colourBrush = MiscFunctions.GetBrushColour(m_oSprites.m_cSprites(nSprite).Colour)
                multicolour1Brush = MiscFunctions.GetBrushColour(m_oSprites.m_cSprites(nSprite).M1Colour)
                multicolour2Brush = MiscFunctions.GetBrushColour(m_oSprites.m_cSprites(nSprite).M2Colour)

                ' Multicolour sprites read the bits in pairs, giving 12 double-width pixels per
                ' row, drawn mirrored at position 11 - j in the same way as hi-res columns.
                For i As Integer = 0 To 20
                    For j As Integer = 0 To 11
                        Dim bit1, bit2 As Boolean
                        bit1 = m_oSprites.IsBitSet(nSprite, j * 2, i)
                        bit2 = m_oSprites.IsBitSet(nSprite, (j * 2) + 1, i)

                        If bit1 = False And bit2 = False Then
                            'We'll let the background do the work for us
                        End If
                        ' Pair decoding: first bit only uses multicolour 1, second bit only uses
                        ' the sprite colour, and both bits use multicolour 2. Neither bit leaves
                        ' the background showing.
                        If bit1 = True And bit2 = False Then
                            g.FillRectangle(multicolour1Brush, x + ((11 - j) * sx * 2), y + (i * ey), sx * 2, ey)
                        End If
                        If bit1 = False And bit2 = True Then
                            g.FillRectangle(colourBrush, x + ((11 - j) * sx * 2), y + (i * ey), sx * 2, ey)
                        End If
                        If bit1 = True And bit2 = True Then
                            g.FillRectangle(multicolour2Brush, x + ((11 - j) * sx * 2), y + (i * ey), sx * 2, ey)
                        End If
                    Next
                Next
            End If

        Next


    End Sub

    ''' <summary>
    ''' Starts or stops the animation. On start it reads the bounds and remembers the sprite being
    ''' edited; on stop it restores that sprite. It also locks the controls that would change the
    ''' sprite while it plays.
    ''' </summary>
    Private Sub btnAnimate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnimate.Click
        Dim nTempSprite As Integer

        m_bAnimating = Not m_bAnimating

        If m_bAnimating = True Then
            ' Both combo boxes must hold whole numbers here, because Convert.ToInt32 throws on
            ' anything else.
            m_nStartSprite = Convert.ToInt32(cboStartSprite.Text)
            m_nEndSprite = Convert.ToInt32(cboEndSprite.Text)

            'Swap start / end sprite if they're the wrong way round
            If m_nStartSprite > m_nEndSprite Then
                ' The bounds are swapped when given in reverse, so entering 5 and 2 animates from
                ' 2 to 5.
                nTempSprite = m_nEndSprite
                m_nEndSprite = m_nStartSprite
                m_nStartSprite = nTempSprite
            End If

            ' The sprite being edited is saved so the editor returns to it when the animation
            ' stops.
            m_nCurrentAnimatingSprite = m_nCurrentSprite
            m_nCurrentSprite = m_nStartSprite

            'Animate forward
            m_nAnimInc = 1
            btnAnimate.Text = "Stop"
        Else
            m_nCurrentSprite = m_nCurrentAnimatingSprite
            btnAnimate.Text = "Start"
        End If

        ' The controls are disabled while animating and enabled again when it stops.
        cboStartSprite.Enabled = Not m_bAnimating
        cboEndSprite.Enabled = Not m_bAnimating
        optLoop.Enabled = Not m_bAnimating
        optPingPong.Enabled = Not m_bAnimating
        GroupBox1.Enabled = Not m_bAnimating
        chkExpandX.Enabled = Not m_bAnimating
        chkExpandY.Enabled = Not m_bAnimating
        btnSetBackground.Enabled = Not m_bAnimating

        ' The timer is toggled by its own state rather than by m_bAnimating.
        If Timer1.Enabled = True Then
            Timer1.Stop()
        Else
            Timer1.Start()
        End If

        pbSprite.Refresh()

    End Sub

    Private Sub tkbSpeed_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbSpeed.ValueChanged
        ' Each slider step adds a tenth of a second, so value 0 gives 100 ms and value 4 gives 500
        ' ms between frames.
        Timer1.Interval = (tkbSpeed.Value + 1) / 10 * 1000

    End Sub

    ''' <summary>
    ''' Renders every sprite into one grid bitmap and shows it in a modal preview dialog. Each cell
    ''' is 48 by 42 pixels, matching a 24 by 21 sprite drawn at double size.
    ''' </summary>
    Private Sub PreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewToolStripMenuItem.Click
        Dim nColumns As Integer
        Dim nRows As Integer
        Dim nCurX As Integer = 0
        Dim nCurY As Integer = 0
        Dim bmpSprites As Bitmap

        ' Fewer than five sprites fit on one row.
        If m_oSprites.Count < 5 Then
            nColumns = m_oSprites.Count
            nRows = 1

        Else
            'Get grid dimensions
            nColumns = Int(Math.Sqrt(m_oSprites.Count)) + 1
            ' Larger sets use a near-square grid. For 10 sprites: Int(Sqrt(10)) + 1 = 4 columns,
            ' and Int(10 / 4) + 1 = 3 rows, giving a 192 by 126 bitmap.
            nRows = Int(m_oSprites.Count / nColumns) + 1
        End If

        'Create bitmap
        bmpSprites = New Bitmap((nColumns * 24 * 2), (nRows * 21 * 2), PixelFormat.Format24bppRgb)
        ' Sprites are drawn in number order, starting at 1, from left to right and then row by
        ' row.
        Dim g As Graphics = Graphics.FromImage(bmpSprites)
        Dim i As Integer = 1
        Dim bmpSprite As Bitmap
        bmpSprite = New Bitmap((24 * 2), (21 * 2), PixelFormat.Format24bppRgb)

        While i <= m_oSprites.Count
            'Get sprite
            bmpSprite = CType(m_oSprites.m_cSprites(i).Render(False), Bitmap)

            'Draw
            g.DrawImage(bmpSprite, (nCurX * 24 * 2), nCurY * 21 * 2)
            ' Each rendered sprite bitmap is disposed as soon as it is drawn, since Render returns
            ' a new image for every sprite.
            bmpSprite.Dispose()
            nCurX += 1

            'New row
            If nCurX = nColumns Then
                ' When a row is full, drawing moves down one row and back to the first column.
                nCurY += 1
                nCurX = 0
            End If
            i += 1

        End While
        g.Dispose()

        Dim dlg As New dlgPreview(bmpSprites)
        dlg.ShowDialog()
        ' The grid bitmap is disposed only after the modal dialog has closed, because the dialog
        ' is still showing it until then.
        bmpSprites.Dispose()

    End Sub

    Private Sub FromBitmapToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ScratchpadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The scratch pad is given the same sprite collection and opens modally.
        Dim dlg As New frmScratchPad(m_oSprites)
        dlg.ShowDialog()
    End Sub

    Private Sub InsertBeforeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub InsertToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Takes the previous snapshot from the undo stack and copies its data into the current sprite
    ''' in place, so the sprite object itself is kept.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        Dim oTempSprite As CSprite
        Dim i As Integer

        If m_oUndoStack.CanUndo Then
            oTempSprite = New CSprite(m_oUndoStack.Undo())
            ' Data entries 0 to 21 are copied, which is 22 entries, the same range the redo
            ' handler uses.
            For i = 0 To 21
                m_oSprites.m_cSprites(m_nCurrentSprite).SetData(i, oTempSprite.GetData(i))
            Next

            pbSprite.Refresh()
        End If
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        Dim oTempSprite As CSprite
        Dim i As Integer

        ' Redo is the same as undo, but with the snapshot the stack gives back from Redo.
        If m_oUndoStack.CanRedo Then
            oTempSprite = New CSprite(m_oUndoStack.Redo())

            For i = 0 To 21
                m_oSprites.m_cSprites(m_nCurrentSprite).SetData(i, oTempSprite.GetData(i))
            Next

            pbSprite.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Rotates the current sprite by the whole-number angle typed in. It then records the result
    ''' for undo and marks the set as edited; text that is not numeric gets an information message
    ''' instead.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRotate.Click
        If IsNumeric(txtAngle.Text) Then
            m_oSprites.m_cSprites(m_nCurrentSprite).Rotate(Convert.ToInt32(txtAngle.Text))
            ' The snapshot is taken after the rotation, so the undo stack holds the rotated state.
            CommitChange()
            m_oSprites.Edited = True
            pbSprite.Refresh()
        Else
            MessageBox.Show("Please enter a valid angle value.", My.MySettings.Default.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Pushes a copy of the current sprite onto the undo stack. Because it is a copy, later edits
    ''' to the sprite do not change the saved snapshot.
    ''' </summary>
    Private Sub CommitChange()
        ' With no sprites there is no current sprite to copy, so nothing is pushed.
        If m_oSprites.m_cSprites.Count() = 0 Then Return

        Dim tempSprite As New CSprite(m_oSprites.m_cSprites(m_nCurrentSprite))

        m_oUndoStack.Commit(tempSprite)


    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click, btnHelp.Click

        Dim hn As HelpNavigator = HelpNavigator.TableOfContents
        hn = HelpNavigator.TopicId
        ' The help topic depends on the active tab. Tabs other than the first two open no help.
        Select Case TabControl1.SelectedIndex
            Case 0
                Help.ShowHelp(Me, My.MySettings.Default.cfgHelpFile, hn, (55).ToString)
            Case 1
                Help.ShowHelp(Me, My.MySettings.Default.cfgHelpFile, hn, (61).ToString)
        End Select

    End Sub

End Class
