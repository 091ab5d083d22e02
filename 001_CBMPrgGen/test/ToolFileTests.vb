Imports System.IO
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' The tools' files: sprite DATA with no listing open, SID settings files, and a BASIC program
''' taken from a disk image.
''' </summary>
Public Class ToolFileTests

    ''' <summary>
    ''' File > Export > To Preview with no listing open: the data lines follow the destination
    ''' picked in the dialog (numbered BASIC), after the sprite's REM line.
    ''' </summary>
    <Fact>
    Public Sub ExportsSpritesToPreviewWithNoListingOpen()
        NewProject(Constants.targetMachine.C64)
        Main.m_project.CurrentSource = Nothing
        ' The editor takes its colours from the generator the main window's Load makes.
        Main.m_oColourGen = New ColourGen
        Main.SpriteEditorToolStripMenuItem.PerformClick()
        Dim oEditor As dlgSpriteEdit = Main.m_frmSpriteEditor
        Try
            AnswerModal(Of dlgSpriteDataGen)(Sub(dlg) dlg.AcceptButton.PerformClick())
            oEditor.ToolStripMenuItem9.PerformClick()

            Dim oPreview As frmPreview = Application.OpenForms.OfType(Of frmPreview)().Single()
            Dim aszLines() As String = oPreview.txtPreview.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            oPreview.Close()
            Assert.StartsWith("1000 REM ", aszLines(0))
            Assert.Equal("1010 DATA 0,0,0", aszLines(1))
            Assert.Equal("1210 DATA 0,0,0", aszLines(21))
            Assert.Equal(22, aszLines.Length)
        Finally
            oEditor.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A sprite dragged onto the scratch pad at 2x, scrolled so the pad no longer sits at its
    ''' panel's origin, lands in the cell under the pointer near the pad's far corner (10, 10).
    ''' </summary>
    <Fact>
    Public Sub DropsASpriteOnAScrolledScratchPad()
        NewProject(Constants.targetMachine.C64)
        Main.m_oColourGen = New ColourGen
        Main.SpriteEditorToolStripMenuItem.PerformClick()
        Dim oEditor As dlgSpriteEdit = Main.m_frmSpriteEditor
        Try
            oEditor.TabControl1.SelectedTab = oEditor.tbScratchpad
            oEditor.cboMagnification.SelectedIndex = 1
            oEditor.Panel2.AutoScrollPosition = New Drawing.Point(500, 400)
            Dim pt As Drawing.Point = oEditor.pbPad.PointToScreen(New Drawing.Point(1000, 900))
            Dim e As New DragEventArgs(New DataObject(1), 0, pt.X, pt.Y, DragDropEffects.Copy, DragDropEffects.Copy)
            GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oEditor.pbPad, {e})
            Assert.Equal(1, oEditor.lbPriority.Items.Count)
        Finally
            oEditor.m_oSprites.Edited = False
            oEditor.Close()
        End Try
    End Sub

    ''' <summary>
    ''' File > Load Binary on a file named without an extension: its sprite comes in and the
    ''' title names it with the .spt extension; ticking Multicolour afterwards reaches the sprite.
    ''' </summary>
    <Fact>
    Public Sub LoadsBinarySpritesFromAFileWithNoExtension()
        NewProject(Constants.targetMachine.C64)
        Dim szFile As String = Main.m_project.Location & "ship"
        File.WriteAllBytes(szFile, New Byte(64) {})
        Main.m_oColourGen = New ColourGen
        Main.SpriteEditorToolStripMenuItem.PerformClick()
        Dim oEditor As dlgSpriteEdit = Main.m_frmSpriteEditor
        Try
            AnswerModal(Of dlgImportFromBinary)(Sub(dlg)
                                                    dlg.Controls.OfType(Of TextBox)().Single().Text = szFile
                                                    dlg.AcceptButton.PerformClick()
                                                End Sub)
            oEditor.ToolStripMenuItem6.PerformClick()
            Assert.EndsWith("[ship.spt]", oEditor.Text)
            oEditor.chkMulti.Checked = True
            Assert.True(oEditor.m_oSprites.GetMultiColour(1))
        Finally
            oEditor.m_oSprites.Edited = False
            oEditor.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Settings > Save writes the SID tool's settings; opening the .stf from the project, as the
    ''' explorer does, brings the tool up with the same registers written (voice 1 still filtered).
    ''' </summary>
    <Fact>
    Public Sub SavesAndLoadsSIDSettings()
        NewProject(Constants.targetMachine.C64)
        Dim szFile As String = Main.m_project.Location & "sound.stf"
        Main.SIDToolStripMenuItem.PerformClick()
        Dim oTool As dlgSIDToolBase = Main.m_frmSIDTool
        oTool.cboV1Note.SelectedIndex = 5
        oTool.cboV2Octave.SelectedIndex = 2
        oTool.udV1PulseHi.Value = 8
        oTool.udV2Attack.Value = 9
        oTool.chkV3Saw.Checked = True
        oTool.chkV1Output.Checked = True
        oTool.udResonance.Value = 12
        oTool.chkFilterV1.Checked = True
        oTool.chkFilterV2.Checked = True
        oTool.chkFiltLowPass.Checked = True
        oTool.udVolume.Value = 7
        oTool.tbFilter.Value = 700
        oTool.btnPlay.PerformClick()
        oTool.SaveSIDFile(szFile)
        Dim abySaved() As Byte = SIDRegisters(oTool)
        oTool.Close()

        Assert.True(FileEventHandler.OpenDataEditor(Constants.sourceFileType.SIDSettings, szFile))
        Try
            Assert.Equal(abySaved, SIDRegisters(Main.m_frmSIDTool))
            Assert.Equal(700, Main.m_frmSIDTool.tbFilter.Value)
        Finally
            Main.m_frmSIDTool.Close()
        End Try
    End Sub

    ''' <summary>
    ''' File > Import > BASIC File on a disk image: the program picked in dlgD64Image comes in as
    ''' its listing.
    ''' </summary>
    <Fact>
    Public Sub ImportsABASICProgramFromADiskImage()
        NewProject(Constants.targetMachine.C64)
        Dim szImage As String = Main.m_project.Location & "disk.d64"
        Dim szPrg As String = Main.m_project.Location & "hello.prg"
        ' 10 PRINT "HI" at $0801.
        File.WriteAllBytes(szPrg, Bytes("01 08 0B 08 0A 00 99 20 22 48 49 22 00 00 00"))
        Assert.True(CBMPrgGen.DiskModule.CreateEmptyDisk(szImage, "TESTDISK"))
        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szImage))
        Assert.True(CBMPrgGen.DiskModule.DiskImage.CopyToDisk("HELLO.prg", szPrg))

        AnswerModal(Of dlgD64Image)(Sub(dlg)
                                      dlg.lstD64.SelectedIndex = 0
                                      dlg.OK_Button.PerformClick()
                                  End Sub)
        Main.ImportBASICFile(szImage)

        Dim frm As frmProgram = Main.m_project.CurrentSource
        Try
            Assert.Equal("10 print ""hi""", frm.FastColoredTextBox1.Text.Trim())
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Export > To Memory at $FFF0 writes the sprite's bytes up to the end of memory and drops
    ''' the rest.
    ''' </summary>
    <Fact>
    Public Sub ExportsSpritesToTheTopOfMemory()
        NewProject(Constants.targetMachine.C64)
        Main.m_oColourGen = New ColourGen
        Main.m_oMemory = New CMemory
        Main.SpriteEditorToolStripMenuItem.PerformClick()
        Dim oEditor As dlgSpriteEdit = Main.m_frmSpriteEditor
        Try
            For nAddress As Integer = &HFFF0 To &HFFFF
                Main.m_oMemory.m_byRAM(nAddress) = &HFF
            Next
            AnswerModal(Of dlgExportToMemory)(Sub(dlg)
                                                  dlg.Controls.OfType(Of TextBox)().Single().Text = "$FFF0"
                                                  dlg.AcceptButton.PerformClick()
                                              End Sub)
            oEditor.ToolStripMenuItem8.PerformClick()
            Assert.All(Main.m_oMemory.m_byRAM.Skip(&HFFF0), Sub(by) Assert.Equal(CByte(0), by))
        Finally
            oEditor.m_oSprites.Edited = False
            oEditor.Close()
        End Try
    End Sub

End Class
