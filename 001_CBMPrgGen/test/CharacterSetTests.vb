Imports System.IO
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Tools > Character Editor: a character drawn dot by dot, transformed, saved and opened again.
''' </summary>
Public Class CharacterSetTests

    ''' <summary>
    ''' Dots (16 pixels each) at (0,0), (1,0), (0,1) give $C0,$80. Flipped left-right: $03,$01;
    ''' shifted down a row: 0,$03,$01; rotated 90 degrees clockwise, column c of row r goes to
    ''' column 7-r of row c: (6,1) to (6,6), (7,1) to (6,7), (7,2) to (5,7), so rows 6 and 7 are $02
    ''' and $06. Saved to the set's file and opened in a new editor, the character comes back.
    ''' </summary>
    <Fact>
    Public Sub DrawsTransformsSavesAndLoadsACharacter()
        NewProject(Constants.targetMachine.C64)
        Main.m_oColourGen = New ColourGen
        Dim szFile As String = Path.Combine(Main.m_project.Location, "chars.cst")
        File.WriteAllText(szFile, String.Join(vbCrLf, "<?xml version=""1.0"" encoding=""utf-8""?>", "<charset>",
            "  <FileVersion>2</FileVersion>", "  <Uppercase>True</Uppercase>", "</charset>"))

        FileEventHandler.OpenDataEditor(Constants.sourceFileType.CharData, szFile)
        Dim dlg As dlgCharEdit = Main.m_frmCharacterEditor
        Try
            dlg.btnClear.PerformClick()
            PressMouse(dlg.pbChar, 8, 8, True)
            PressMouse(dlg.pbChar, 24, 8, True)
            PressMouse(dlg.pbChar, 8, 24, True)
            Assert.Equal("192,128,0,0,0,0,0,0", dlg.txtRaw.Text)
            dlg.btnFlipLR.PerformClick()
            Assert.Equal("3,1,0,0,0,0,0,0", dlg.txtRaw.Text)
            dlg.btnShftDown.PerformClick()
            Assert.Equal("0,3,1,0,0,0,0,0", dlg.txtRaw.Text)
            dlg.btnRotate.PerformClick()
            Assert.Equal("0,0,0,0,0,0,2,6", dlg.txtRaw.Text)
            dlg.SaveToolStripMenuItem2.PerformClick()
        Finally
            dlg.Close()
        End Try

        FileEventHandler.OpenDataEditor(Constants.sourceFileType.CharData, szFile)
        dlg = Main.m_frmCharacterEditor
        Try
            dlg.pbChar.Refresh()
            Assert.Equal("0,0,0,0,0,0,2,6", dlg.txtRaw.Text)
        Finally
            dlg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Animate with a start of "3x" (which the range check reads as 3) runs from 3 and stops again.
    ''' </summary>
    <Fact>
    Public Sub AnimatesARangeWhoseStartHasTrailingText()
        NewProject(Constants.targetMachine.C64)
        Main.m_oColourGen = New ColourGen
        Dim szFile As String = Path.Combine(Main.m_project.Location, "chars.cst")
        File.WriteAllText(szFile, String.Join(vbCrLf, "<?xml version=""1.0"" encoding=""utf-8""?>", "<charset>",
            "  <FileVersion>2</FileVersion>", "  <Uppercase>True</Uppercase>", "</charset>"))

        FileEventHandler.OpenDataEditor(Constants.sourceFileType.CharData, szFile)
        Dim dlg As dlgCharEdit = Main.m_frmCharacterEditor
        Try
            dlg.txtStartChar.Text = "3x"
            dlg.txtEndChar.Text = "10"
            dlg.btnAnimate.PerformClick()
            Assert.True(dlg.Timer1.Enabled)
            dlg.btnAnimate.PerformClick()
            Assert.False(dlg.Timer1.Enabled)
        Finally
            dlg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copying characters 0 to 3 onto 1 to 4 (ranges that overlap) gives 1 to 4 the old 0 to 3.
    ''' </summary>
    <Fact>
    Public Sub CopiesAnOverlappingRangeOfCharacters()
        NewProject(Constants.targetMachine.C64)
        Dim oSet As New CCharSet
        Dim szOld As String = String.Join(",", Enumerable.Range(0, 4).Select(Function(n) oSet.GetCharData(n, 1)))
        oSet.CopyRangeTo(0, 3, 1)
        Assert.Equal(szOld, String.Join(",", Enumerable.Range(1, 4).Select(Function(n) oSet.GetCharData(n, 1))))
    End Sub

End Class
