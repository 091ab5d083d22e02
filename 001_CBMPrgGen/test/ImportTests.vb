Imports System.IO
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' File > Import: a tokenised BASIC program and a binary file become text in a new editor.
''' </summary>
Public Class ImportTests

    ''' <summary>
    ''' Imports szFile through a File > Import item as the user picks it, and returns the text of
    ''' the editor it opens, which is then closed unsaved (answering No where it asks to save).
    ''' </summary>
    Private Function Import(ByVal mnuItem As ToolStripMenuItem, ByVal szFile As String, ByVal abyFile() As Byte) As String
        File.WriteAllBytes(szFile, abyFile)
        AnswerFileDialog(szFile)
        mnuItem.PerformClick()
        Dim frm As frmProgram = Main.m_project.CurrentSource
        Dim szText As String = frm.FastColoredTextBox1.Text
        Dim tmr As Timer = AnswerModal(Of Form)(Sub(dlg) dlg.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "No").PerformClick(),
                                                Function(f) f.Modal AndAlso f.GetType().Name = "MessageBoxForm")
        frm.Close()
        tmr.Stop()
        Return szText
    End Function

    ''' <summary>
    ''' C64: 10 print"{clr}hi":poke53280,0 -- PRINT $99 and POKE $97 are keywords, $93 inside the
    ''' quotes is the clear screen code. C128: 20 bank0:graphic1 -- BANK is $02 after the prefix $FE,
    ''' GRAPHIC is $DE. A binary of four bytes becomes, with the default import settings (assembly,
    ''' hex, 20 a line, at $1000), one BYTE line.
    ''' </summary>
    <Fact>
    Public Sub ImportsBASICOfTwoDialectsAndABinary()
        Dim szFolder As String = NewProject(Constants.targetMachine.C64).Location
        CBMPrgGen.My.Settings.cfgImportAsUppercase = False
        Assert.Equal("10 print""{clr}hi"":poke53280,0" & vbCrLf, Import(Main.BASICFileToolStripMenuItem, Path.Combine(szFolder, "c64.prg"),
            Bytes("01 08 14 08 0A 00 99 22 93 48 49 22 3A 97 35 33 32 38 30 2C 30 00 00 00")))

        szFolder = NewProject(Constants.targetMachine.C128).Location
        Assert.Equal("20 bank0:graphic1" & vbCrLf, Import(Main.BASICFileToolStripMenuItem, Path.Combine(szFolder, "c128.prg"),
            Bytes("01 1C 0C 1C 14 00 FE 02 30 3A DE 31 00 00 00")))

        ' The import settings' defaults, whatever another test left.
        With CBMPrgGen.My.Settings
            .cfgImportSkip = "0"
            .cfgImportHasStart = False
            .cfgImportAssyStartAddress = "$1000"
            .cfgImportData = "20"
            .cfgImportDestination = 1
            .cfgImportBase = ImportBase.BaseHexadecimal
        End With
        Assert.Equal("*=$1000" & vbCrLf & " BYTE $01,$A9,$FF,$10" & vbCrLf, Import(Main.BinaryFileToolStripMenuItem, Path.Combine(szFolder, "data.bin"),
            Bytes("01 A9 FF 10")))
    End Sub

    ''' <summary>
    ''' C64: 30 PRINT"A    B":PRINT"C D" -- with Options > .prg Import "Convert multiple spaces"
    ''' on, the four spaces come in as one {space*4} code and the single space stays; off, the
    ''' spaces stay as they are.
    ''' </summary>
    <Fact>
    Public Sub ImportsRunsOfSpacesAsSpaceCodesWhenAsked()
        Dim szFile As String = Path.Combine(NewProject(Constants.targetMachine.C64).Location, "spaces.prg")
        Dim abyPrg() As Byte = Bytes("01 08 16 08 1E 00 99 22 41 20 20 20 20 42 22 3A 99 22 43 20 44 22 00 00 00")
        Dim bUppercase As Boolean = CBMPrgGen.My.Settings.cfgImportAsUppercase
        Dim bConvert As Boolean = CBMPrgGen.My.Settings.cfgImportConvertSpaces
        Try
            CBMPrgGen.My.Settings.cfgImportAsUppercase = False
            CBMPrgGen.My.Settings.cfgImportConvertSpaces = True
            Assert.Equal("30 print""a{space*4}b"":print""c d""" & vbCrLf, Import(Main.BASICFileToolStripMenuItem, szFile, abyPrg))
            CBMPrgGen.My.Settings.cfgImportConvertSpaces = False
            Assert.Equal("30 print""a    b"":print""c d""" & vbCrLf, Import(Main.BASICFileToolStripMenuItem, szFile, abyPrg))
        Finally
            CBMPrgGen.My.Settings.cfgImportAsUppercase = bUppercase
            CBMPrgGen.My.Settings.cfgImportConvertSpaces = bConvert
        End Try
    End Sub

End Class
