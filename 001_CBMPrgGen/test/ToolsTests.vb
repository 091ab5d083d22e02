Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' The Tools menu's tools that compute: data generator, screen calculator, string formatter and
''' combine files. Their questions are answered as they show, from a timer of the dialog's own
''' message loop.
''' </summary>
Public Class ToolsTests

    ''' <summary>
    ''' f(x) = x*x for x from 2 to 12 in steps of 2, in an assembly source: 4, 16, 36, 64, 100, 144
    ''' as BYTE lines of three (cfgDATAValsPerLine) in hex, after a comment naming the function.
    ''' </summary>
    <Fact>
    Public Sub DataGeneratorWritesTheValuesAsByteLines()
        Dim szLines() As String = ToolLines("data.asm", "", Main.DataGeneratorToolStripMenuItem,
            Sub() AnswerModal(Of dlgFunction)(Sub(dlg)
                                             dlg.txtFunction.Text = "x*x"
                                             dlg.txtXFrom.Text = "2"
                                             dlg.txtXTo.Text = "12"
                                             dlg.txtXStep.Text = "2"
                                             dlg.OK_Button.PerformClick()
                                         End Sub))
        ' The editor turns the tabs into spaces.
        Assert.Equal({"; f(x) = x*x", "BYTE $04, $10, $24", "BYTE $40, $64, $90"}, szLines.Select(Function(s) Regex.Replace(s, "\s+", " ").Trim()))
    End Sub

    ''' <summary>
    ''' A VIC-20 with 8K or more: screen at 4096, colour at 37888, 22 cells a row; row 3 column 7
    ''' is 66 + 7 = 73 cells in.
    ''' </summary>
    <Fact>
    Public Sub ScreenCalculatorGivesTheCellsAddresses()
        Dim dlg As New dlgVIC20ScreenCalc
        dlg.Show(Main)
        Try
            dlg.opt8kExp.Checked = True
            dlg.txtSMRow.Text = "3"
            dlg.txtSMCol.Text = "7"
            dlg.txtCMRow.Text = "3"
            dlg.txtCMCol.Text = "7"
            Assert.Equal("4169", dlg.txtSMAddress.Text)
            Assert.Equal("37961", dlg.txtCMAddress.Text)
        Finally
            dlg.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The selected text of a BASIC source cut into lines of 8 characters: PRINT lines numbered
    ''' from cfgLineNumber (1000) by cfgLineInc (10), the quotes turned into apostrophes.
    ''' </summary>
    <Fact>
    Public Sub StringFormatterCutsTheSelectionIntoPrintLines()
        Dim szLines() As String = ToolLines("prog.bas", "say ""hi"" to the world", Main.StringFormatterToolStripMenuItem,
            Sub() AnswerModal(Of Form)(Sub(dlg)
                                           dlg.Controls.OfType(Of TextBox)().Single().Text = "8"
                                           dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                       End Sub, Function(f) f.Modal))
        Assert.Equal({"1000 PRINT ""say 'hi'""", "1010 PRINT "" to the """, "1020 PRINT ""world"""}, szLines)
    End Sub

    ''' <summary>
    ''' Two files picked in the open dialog are joined, in order, into the file named in the save
    ''' dialog.
    ''' </summary>
    <Fact>
    Public Sub CombineFilesJoinsThePickedFiles()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64)
        File.WriteAllBytes(oProject.Location & "a.bin", {1, 2})
        File.WriteAllBytes(oProject.Location & "b.bin", {3, 4, 5})
        AnswerModal(Of Form)(Sub(dlgOpen)
                                 FileName(dlgOpen).Text = """a.bin"" ""b.bin"""
                                 AnswerModal(Of Form)(Sub(dlgSave)
                                                          FileName(dlgSave).Text = "ab.bin"
                                                          dlgSave.AcceptButton.PerformClick()
                                                      End Sub, Function(f) f.Modal AndAlso f.Text = "Combined file")
                                 dlgOpen.AcceptButton.PerformClick()
                             End Sub, Function(f) f.Modal AndAlso f.Text = "Files to combine")
        Main.CombineFilesToolStripMenuItem.PerformClick()
        Assert.Equal({1, 2, 3, 4, 5}, File.ReadAllBytes(oProject.Location & "ab.bin").Select(Function(by) CInt(by)).ToArray())
    End Sub

    ''' <summary>
    ''' Renumber from 100 by 10 (as Tools > Renumber calls it): the ON list is read up to the colon
    ''' and the GOTO after it is renumbered too.
    ''' </summary>
    <Fact>
    Public Sub RenumberReadsAnOnListUpToTheColon()
        NewProject(Constants.targetMachine.C64)
        Dim aszSource() As String = {"10 print 1", "20 on x gosub 10,30:goto 30", "30 end"}
        Dim szResult As String = New BasicV2Tools().Renumber(100, 10, aszSource, "prog.bas")
        Assert.Equal(String.Join(vbCrLf, {"100 print 1", "110 on x gosub 100,120:goto 120", "120 end"}), szResult)
    End Sub

    ''' <summary>
    ''' The lines of a new source (name and text) after a Tools item ran on all of its text, with
    ''' its dialogs answered as answer says.
    ''' </summary>
    Private Function ToolLines(ByVal szName As String, ByVal szText As String, ByVal mnuTool As ToolStripMenuItem, ByVal answer As Action) As String()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, szName, szText)
        Try
            Main.OpenFileFromProjectView(oProject.Location & szName)
            oProject.CurrentSource.FastColoredTextBox1.SelectAll()
            answer()
            mnuTool.PerformClick()
            Return oProject.CurrentSource.FastColoredTextBox1.Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Finally
            For Each frm As frmProgram In Application.OpenForms.OfType(Of frmProgram)().ToList()
                frm.FileSaved = True
                frm.Close()
            Next
        End Try
    End Function

    ''' <summary>
    ''' The file name box of Mono's file dialog (its editable combo box).
    ''' </summary>
    Private Function FileName(ByVal dlg As Form) As ComboBox
        Return dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
    End Function

End Class
