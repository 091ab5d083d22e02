Imports System.IO
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Tools > Screen Editor: cells drawn in a colour, exported as BASIC DATA and as raw screen and
''' colour data, the screens saved and opened again.
''' </summary>
Public Class ScreenDesignerTests

    ''' <summary>
    ''' File > Export > Raw with the two files named in its dialog; returns their bytes.
    ''' </summary>
    Private Function ExportRaw(ByVal frm As frmScreenDesigner, ByVal szName As String) As Byte()()
        Dim aszFiles() As String = {Path.Combine(Main.m_project.Location, szName & ".scr"), Path.Combine(Main.m_project.Location, szName & ".col")}
        AnswerModal(Of dlgGenRaw)(Sub(dlg)
                                      Dim aTexts() As TextBox = dlg.Controls.OfType(Of TextBox)().ToArray()
                                      aTexts(2).Text = aszFiles(0)
                                      aTexts(3).Text = aszFiles(1)
                                      dlg.AcceptButton.PerformClick()
                                  End Sub)
        frm.ExportRawToolStripMenuItem.PerformClick()
        Return aszFiles.Select(Function(s) File.ReadAllBytes(s)).ToArray()
    End Function

    ''' <summary>
    ''' A new C64 screen is 1000 spaces (32) in light blue (14). Red (2) is picked in the floating
    ''' palette, and in text mode "A" and "B" (screen codes 1 and 2) are typed on the screen
    ''' keyboard from cell (1,0). The BASIC export pokes 1000 values to 1024 and 1000 to 55296,
    ''' three DATA values a line from line 1000 in steps of 10; the raw files start with their load
    ''' address. Saved and opened again, the screen exports the same raw data.
    ''' </summary>
    <Fact>
    Public Sub DrawsExportsSavesAndLoadsAScreen()
        NewProject(Constants.targetMachine.C64)
        Main.m_oColourGen = New ColourGen
        ' The defaults the expected output rests on, whatever another test left.
        With CBMPrgGen.My.Settings
            .cfgDlgSDUseVKbd = True
            .cfgVideoC64ScreenAddress = 1024
            .cfgUpperCaseOutput = True
            .cfgGenerateREMs = True
            .cfgGenBASICWholeRow = False
            .cfgDATAValsPerLine = 3
            .cfgGenBasicLineStart = "1000"
            .cfgGenBasicLineInc = "10"
        End With

        Main.ScreenEditorToolStripMenuItem.PerformClick()
        Dim frm As frmScreenDesigner = Main.m_frmScreenDesigner
        Dim abyRaw()() As Byte
        Try
            PressMouse(Application.OpenForms.OfType(Of frmFltPalette)().Single().Controls.OfType(Of PictureBox)().Single(), 2 * 24 + 12, 12)
            frm.optText.Checked = True
            PressMouse(frm.lblScreen, 16 + 8, 8, True)
            Dim pbKeys As PictureBox = Application.OpenForms.OfType(Of frmTools)().Single().Controls.OfType(Of PictureBox)().Single()
            PressMouse(pbKeys, 18 + 9, 9)
            PressMouse(pbKeys, 2 * 18 + 9, 9)

            frm.ExportBASICToolStripMenuItem.PerformClick()
            Dim aszLines() As String = File.ReadAllLines(Path.Combine(Main.m_project.Location, "screendata.bas"))
            Assert.Equal(3 + 2 * (1 + 334), aszLines.Length)
            Assert.Equal({"1000 FOR I=0 TO 999:READ A:POKE 1024+I,A:NEXT", "1010 FOR I=0 TO 999:READ A:POKE 55296+I,A:NEXT", "1020 END"}, aszLines.Take(3))
            Assert.StartsWith("1030 REM screen 1", aszLines(3))
            Assert.Equal({"1040 DATA 32,1,2", "1050 DATA 32,32,32"}, aszLines.Skip(4).Take(2))
            Assert.Equal({"4370 DATA 32", "4380 REM colours 1", "4390 DATA 14,2,2", "4400 DATA 14,14,14"}, aszLines.Skip(337).Take(4))

            abyRaw = ExportRaw(frm, "first")
            Assert.Equal(Bytes("00 04 20 01 02 20"), abyRaw(0).Take(6))
            Assert.Equal(1002, abyRaw(0).Length)
            Assert.Equal(Bytes("00 D8 0E 02 02 0E"), abyRaw(1).Take(6))
            Assert.Equal(1002, abyRaw(1).Length)

            AnswerFileDialog(Path.Combine(Main.m_project.Location, "screen.sdd"))
            frm.SaveToolStripMenuItem.PerformClick()
        Finally
            frm.Close()
        End Try

        FileEventHandler.OpenDataEditor(Constants.sourceFileType.ScreenDesignerData, Path.Combine(Main.m_project.Location, "screen.sdd"))
        frm = Main.m_frmScreenDesigner
        Try
            Assert.Equal(abyRaw, ExportRaw(frm, "second"))
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' On a C16, colour 3 set to red (2) at luminance 3 in the palette and the screen cleared with
    ''' it: the raw colour data holds $32 (luminance in bits 4-6) after the load address.
    ''' </summary>
    <Fact>
    Public Sub ClearsAC16ScreenInTheLuminancePicked()
        NewProject(Constants.targetMachine.C16)
        Main.m_oColourGen = New ColourGen
        Main.ScreenEditorToolStripMenuItem.PerformClick()
        Dim frm As frmScreenDesigner = Main.m_frmScreenDesigner
        Try
            AnswerModal(Of dlgExtPalette)(Sub(dlg)
                                              dlg.Colour = 2
                                              dlg.Luminance = 3
                                              dlg.AcceptButton.PerformClick()
                                          End Sub)
            frm.SetColour3ColourToolStripMenuItem.PerformClick()
            frm.ClearToolStripMenuItem1.PerformClick()
            Assert.Equal(CByte(&H32), ExportRaw(frm, "lum")(1)(2))
        Finally
            frm.Close()
        End Try
    End Sub

End Class
