Imports System.IO
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

''' <summary>
''' Editing a source the project opens (typing, Edit > Comment, Edit > Indent, automatic line
''' numbers) and building a pBASIC file with Build > Program.
''' </summary>
Public Class EditorTests

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_KEYUP As Integer = &H101
    Private Const WM_CHAR As Integer = &H102

    ''' <summary>
    ''' Types into an editor as the message loop hands it keys: the editor must claim each character
    ''' and key press as its input (one it leaves is offered to the main window's menu mnemonics
    ''' first), then gets it. A carriage return is the Enter key, anything else a character.
    ''' </summary>
    Private Sub TypeKeys(ByVal oControl As Control, ByVal szKeys As String)
        For Each c As Char In szKeys
            Dim anMessages() As Integer = If(c = vbCr, {WM_KEYDOWN, WM_KEYUP}, {WM_CHAR})
            For Each nMessage As Integer In anMessages
                Dim msg As Message = Message.Create(oControl.Handle, nMessage, New IntPtr(If(c = vbCr, CInt(Keys.Enter), AscW(c))), IntPtr.Zero)
                If nMessage <> WM_KEYUP Then Assert.Equal(PreProcessControlState.MessageNeeded, oControl.PreProcessControlMessage(msg))
                oControl.WindowTarget.OnMessage(msg)
            Next
        Next
    End Sub

    ''' <summary>
    ''' A BASIC file opened from the project: typed letters (menu mnemonics among them) reach the
    ''' text, Edit > Comment puts "!-" in front of the line, Edit > Indent four spaces (the tab),
    ''' and Save writes the text.
    ''' </summary>
    <Fact>
    Public Sub TypesCommentsAndIndentsAnOpenedFile()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.bas", "10 print")
        Main.OpenFileFromProjectView(oProject.FindSourceFile("prog.bas").FullName)
        Dim frm As frmProgram = oProject.CurrentSource
        Try
            Dim fctb As FastColoredTextBoxNS.FastColoredTextBox = frm.FastColoredTextBox1
            fctb.Selection.Start = New FastColoredTextBoxNS.Place(8, 0)
            TypeKeys(fctb, ":for i=1 to 3:next")
            Assert.Equal("10 print:for i=1 to 3:next", fctb.Lines(0))

            Main.CommentToolStripMenuItem.PerformClick()
            Assert.Equal("!-10 print:for i=1 to 3:next", fctb.Lines(0))
            Main.IndentToolStripMenuItem.PerformClick()
            Assert.Equal("    !-10 print:for i=1 to 3:next", fctb.Lines(0))
            FileEventHandler.SaveFile()
            Assert.Equal(fctb.Text, File.ReadAllText(frm.Fullname))
        Finally
            frm.FileSaved = True
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' With automatic line numbers on, Enter after line 100 starts the next line with 100 plus the
    ''' increment set in Options.
    ''' </summary>
    <Fact>
    Public Sub NumbersANewLineWithTheOptionsIncrement()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.bas", "100 print")
        Main.OpenFileFromProjectView(oProject.FindSourceFile("prog.bas").FullName)
        Dim frm As frmProgram = oProject.CurrentSource
        CBMPrgGen.My.Settings.cfgAutoLineNumber = True
        CBMPrgGen.My.Settings.cfgAutoLineNumberInc = 5
        Try
            frm.FastColoredTextBox1.Selection.Start = New FastColoredTextBoxNS.Place(9, 0)
            TypeKeys(frm.FastColoredTextBox1, vbCr)
            Assert.Equal("105 ", frm.FastColoredTextBox1.Lines(1))
        Finally
            CBMPrgGen.My.Settings.cfgAutoLineNumber = False
            CBMPrgGen.My.Settings.cfgAutoLineNumberInc = 10
            frm.FileSaved = True
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Build > Program on a pBASIC file: the label, the declared variable and the loop become
    ''' numbered BASIC (shown in the preview) and then the tokenised program. A variable that was
    ''' never declared is reported in the Errors tab at its line, and nothing is built.
    ''' </summary>
    <Fact>
    Public Sub BuildsAPBASICFile()
        Dim oProject As Project = NewProject(Constants.targetMachine.C64, "prog.pbas",
            String.Join(vbCrLf, "declare byte count", "@top", "for count = 1 to 3", "print count", "next", "goto @top"))
        Main.OpenFileFromProjectView(oProject.FindSourceFile("prog.pbas").FullName)
        Dim frm As frmProgram = oProject.CurrentSource
        ' The main window's Load makes the build list.
        Main.m_szFileBuildList = New List(Of String)
        Try
            ProgramEventHandler.GeneratePrgToFile()
            Dim frmShown As frmPreview = Application.OpenForms.OfType(Of frmPreview)().Single()
            frmShown.Close()
            Assert.Equal({"10 for a=1 to 3", "20 print a", "30 next a", "40 goto 10"}, frmShown.txtPreview.Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
            Dim szPrg As String = MiscFunctions.GetAutoPrgName()
            Assert.Equal(Bytes("01 08 0F 08 0A 00 81 20 41 B2 31 20 A4 20 33 00 17 08 14 00 99 20 41 00 " &
                               "1F 08 1E 00 82 20 41 00 28 08 28 00 89 20 31 30 00 00 00"), File.ReadAllBytes(szPrg))

            File.Delete(szPrg)
            frm.FastColoredTextBox1.Text &= vbCrLf & "print total"
            ProgramEventHandler.GeneratePrgToFile()
            Dim oError As Logger.LogEntry = Main.m_Logger.Entries.Single()
            Assert.Equal({"Error", "'total' is not declared", frm.Fullname, "7"}, {oError.szKind, oError.szMessage, oError.szFile, oError.nLine.ToString})
            Assert.False(File.Exists(szPrg))
        Finally
            frm.FileSaved = True
            frm.Close()
        End Try
    End Sub

End Class
