Imports CBMPrgGen.Constants
Imports System.IO
Imports FastColoredTextBoxNS

Partial Public Class frmProgram
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Auto Complete Form Variables"

    ''' <summary>
    ''' Completion items for the extended BASIC dialect. Forms with and without a type suffix, such
    ''' as "get" and "get#", are separate entries. The '@' extension commands are kept in upper
    ''' case. A new list is built on every call, so a caller may change its copy without affecting
    ''' any other.
    ''' </summary>
    Private Function CreateBASICV7KeywordList() As List(Of AutocompleteItem)
        ' The entries are not in alphabetical order ('data' follows 'goto', and 'go64' follows
        ' 'load'). Plain and '@' forms of the same word are separate items in different case, such
        ' as 'box' and '@BOX'. Long and short forms are separate too, such as 'time' and 'ti' or
        ' 'status' and 'st'. Multi-word entries such as 'def fn' and 'print using' are single
        ' items.
        Return New List(Of AutocompleteItem)() From {
        New DeclarationSnippet("abs"),
        New DeclarationSnippet("and"),
        New DeclarationSnippet("asc"),
        New DeclarationSnippet("atn"),
        New DeclarationSnippet("chr$"),
        New DeclarationSnippet("close"),
        New DeclarationSnippet("clr"),
        New DeclarationSnippet("cmd"),
        New DeclarationSnippet("cont"),
        New DeclarationSnippet("cos"),
        New DeclarationSnippet("def fn"),
        New DeclarationSnippet("dim"),
        New DeclarationSnippet("end"),
        New DeclarationSnippet("exp"),
        New DeclarationSnippet("for"),
        New DeclarationSnippet("fre"),
        New DeclarationSnippet("get"),
        New DeclarationSnippet("get#"),
        New DeclarationSnippet("gosub"),
        New DeclarationSnippet("goto"),
        New DeclarationSnippet("data"),
        New DeclarationSnippet("if"),
        New DeclarationSnippet("input"),
        New DeclarationSnippet("input#"),
        New DeclarationSnippet("int"),
        New DeclarationSnippet("left$"),
        New DeclarationSnippet("len"),
        New DeclarationSnippet("let"),
        New DeclarationSnippet("list"),
        New DeclarationSnippet("load"),
        New DeclarationSnippet("go64"),
        New DeclarationSnippet("pointer"),
        New DeclarationSnippet("log"),
        New DeclarationSnippet("mid$"),
        New DeclarationSnippet("new"),
        New DeclarationSnippet("next"),
        New DeclarationSnippet("not"),
        New DeclarationSnippet("on"),
        New DeclarationSnippet("open"),
        New DeclarationSnippet("or"),
        New DeclarationSnippet("peek"),
        New DeclarationSnippet("poke"),
        New DeclarationSnippet("pos"),
        New DeclarationSnippet("print"),
        New DeclarationSnippet("print#"),
        New DeclarationSnippet("print using"),
        New DeclarationSnippet("read"),
        New DeclarationSnippet("rem"),
        New DeclarationSnippet("restore"),
        New DeclarationSnippet("return"),
        New DeclarationSnippet("right$"),
        New DeclarationSnippet("rnd"),
        New DeclarationSnippet("run"),
        New DeclarationSnippet("save"),
        New DeclarationSnippet("sgn"),
        New DeclarationSnippet("sin"),
        New DeclarationSnippet("spc"),
        New DeclarationSnippet("sqr"),
        New DeclarationSnippet("status"),
        New DeclarationSnippet("st"),
        New DeclarationSnippet("step"),
        New DeclarationSnippet("stop"),
        New DeclarationSnippet("str$"),
        New DeclarationSnippet("sys"),
        New DeclarationSnippet("tab"),
        New DeclarationSnippet("tan"),
        New DeclarationSnippet("then"),
        New DeclarationSnippet("time"),
        New DeclarationSnippet("ti"),
        New DeclarationSnippet("to"),
        New DeclarationSnippet("usr"),
        New DeclarationSnippet("val"),
        New DeclarationSnippet("verify"),
        New DeclarationSnippet("wait"),
        New DeclarationSnippet("rgr"),
        New DeclarationSnippet("rclr"),
        New DeclarationSnippet("joy"),
        New DeclarationSnippet("rdot"),
        New DeclarationSnippet("dec"),
        New DeclarationSnippet("hex$"),
        New DeclarationSnippet("err$"),
        New DeclarationSnippet("instr"),
        New DeclarationSnippet("else"),
        New DeclarationSnippet("resume"),
        New DeclarationSnippet("trap"),
        New DeclarationSnippet("tron"),
        New DeclarationSnippet("troff"),
        New DeclarationSnippet("sound"),
        New DeclarationSnippet("vol"),
        New DeclarationSnippet("auto"),
        New DeclarationSnippet("pudef"),
        New DeclarationSnippet("graphic"),
        New DeclarationSnippet("paint"),
        New DeclarationSnippet("char"),
        New DeclarationSnippet("box"),
        New DeclarationSnippet("circle"),
        New DeclarationSnippet("gshape"),
        New DeclarationSnippet("sshape"),
        New DeclarationSnippet("draw"),
        New DeclarationSnippet("locate"),
        New DeclarationSnippet("color"),
        New DeclarationSnippet("scnclr"),
        New DeclarationSnippet("scale"),
        New DeclarationSnippet("help"),
        New DeclarationSnippet("do"),
        New DeclarationSnippet("loop"),
        New DeclarationSnippet("exit"),
        New DeclarationSnippet("directory"),
        New DeclarationSnippet("dsave"),
        New DeclarationSnippet("dload"),
        New DeclarationSnippet("header"),
        New DeclarationSnippet("scratch"),
        New DeclarationSnippet("collect"),
        New DeclarationSnippet("copy"),
        New DeclarationSnippet("rename"),
        New DeclarationSnippet("backup"),
        New DeclarationSnippet("delete"),
        New DeclarationSnippet("renumber"),
        New DeclarationSnippet("key"),
        New DeclarationSnippet("monitor"),
        New DeclarationSnippet("using"),
        New DeclarationSnippet("until"),
        New DeclarationSnippet("while"),
        New DeclarationSnippet("pot"),
        New DeclarationSnippet("bump"),
        New DeclarationSnippet("pen"),
        New DeclarationSnippet("rsppos"),
        New DeclarationSnippet("rsprite"),
        New DeclarationSnippet("rspcolor"),
        New DeclarationSnippet("xor"),
        New DeclarationSnippet("rwindow"),
        New DeclarationSnippet("bank"),
        New DeclarationSnippet("filter"),
        New DeclarationSnippet("play"),
        New DeclarationSnippet("tempo"),
        New DeclarationSnippet("movspr"),
        New DeclarationSnippet("sprite"),
        New DeclarationSnippet("sprcolor"),
        New DeclarationSnippet("rreg"),
        New DeclarationSnippet("envelope"),
        New DeclarationSnippet("sleep"),
        New DeclarationSnippet("catalog"),
        New DeclarationSnippet("dopen#"),
        New DeclarationSnippet("append"),
        New DeclarationSnippet("dclose"),
        New DeclarationSnippet("bsave"),
        New DeclarationSnippet("bload"),
        New DeclarationSnippet("record"),
        New DeclarationSnippet("concat"),
        New DeclarationSnippet("dverify"),
        New DeclarationSnippet("dclear"),
        New DeclarationSnippet("sprsav"),
        New DeclarationSnippet("collision"),
        New DeclarationSnippet("begin"),
        New DeclarationSnippet("bend"),
        New DeclarationSnippet("window"),
        New DeclarationSnippet("boot"),
        New DeclarationSnippet("width"),
        New DeclarationSnippet("sprdef"),
        New DeclarationSnippet("quit"),
        New DeclarationSnippet("stash"),
        New DeclarationSnippet("fetch"),
        New DeclarationSnippet("swap"),
        New DeclarationSnippet("off"),
        New DeclarationSnippet("fast"),
        New DeclarationSnippet("slow"),
        New DeclarationSnippet("cwind"),
        New DeclarationSnippet("sscrn"),
        New DeclarationSnippet("lscrn"),
        New DeclarationSnippet("hide"),
        New DeclarationSnippet("show"),
        New DeclarationSnippet("sfont"),
        New DeclarationSnippet("lfont"),
        New DeclarationSnippet("view"),
        New DeclarationSnippet("fcopy"),
        New DeclarationSnippet("esave"),
        New DeclarationSnippet("send"),
        New DeclarationSnippet("check"),
        New DeclarationSnippet("esc"),
        New DeclarationSnippet("old"),
        New DeclarationSnippet("find"),
        New DeclarationSnippet("dump"),
        New DeclarationSnippet("merge"),
        New DeclarationSnippet("@GROW"),
        New DeclarationSnippet("@ARC"),
        New DeclarationSnippet("@LINE"),
        New DeclarationSnippet("@DRWMODA"),
        New DeclarationSnippet("@DRWMODB"),
        New DeclarationSnippet("@PATTERN"),
        New DeclarationSnippet("@BUFFER"),
        New DeclarationSnippet("@STRUCT"),
        New DeclarationSnippet("@SDAT"),
        New DeclarationSnippet("@TEXT"),
        New DeclarationSnippet("@SCROLL"),
        New DeclarationSnippet("@WALRUS"),
        New DeclarationSnippet("@FONT"),
        New DeclarationSnippet("@SCRDEF"),
        New DeclarationSnippet("@PIXEL"),
        New DeclarationSnippet("@MOUSE"),
        New DeclarationSnippet("@DOT"),
        New DeclarationSnippet("@SEND"),
        New DeclarationSnippet("@HCOPY"),
        New DeclarationSnippet("@LOGO"),
        New DeclarationSnippet("@CBRUSH"),
        New DeclarationSnippet("@ANGLE"),
        New DeclarationSnippet("@SCALE"),
        New DeclarationSnippet("@ORIGIN"),
        New DeclarationSnippet("@VIEW"),
        New DeclarationSnippet("@STORE"),
        New DeclarationSnippet("@DISPLAY"),
        New DeclarationSnippet("@SCREEN"),
        New DeclarationSnippet("@CLEAR"),
        New DeclarationSnippet("@MODE"),
        New DeclarationSnippet("@BRUSHPATRN"),
        New DeclarationSnippet("@SPHERE"),
        New DeclarationSnippet("@CYLNDR"),
        New DeclarationSnippet("@TOROID"),
        New DeclarationSnippet("@SPOOL"),
        New DeclarationSnippet("@DIR$"),
        New DeclarationSnippet("@SCLIP"),
        New DeclarationSnippet("@STYLE"),
        New DeclarationSnippet("@LSTRUCT"),
        New DeclarationSnippet("@SSTRUCT"),
        New DeclarationSnippet("@PTR"),
        New DeclarationSnippet("@FLASH"),
        New DeclarationSnippet("@ZOOM"),
        New DeclarationSnippet("@MOVSPR"),
        New DeclarationSnippet("@BOX"),
        New DeclarationSnippet("@CHAR"),
        New DeclarationSnippet("@CIRCLE"),
        New DeclarationSnippet("@COLOR"),
        New DeclarationSnippet("@COPY"),
        New DeclarationSnippet("@FETCH"),
        New DeclarationSnippet("@PAINT"),
        New DeclarationSnippet("@STASH"),
        New DeclarationSnippet("@WINDOWCLOSE"),
        New DeclarationSnippet("@WINDOWOPEN")
    }
    End Function

#End Region

#Region " Form Events "

    ''' <summary>
    ''' Decides whether a user close may go ahead. An unsaved file gets a Yes/No/Cancel prompt: Yes
    ''' saves first, No discards, and Cancel vetoes the close. A close that goes ahead marks the
    ''' file closed in the project, hides the main tool strip and may switch the menus. A close
    ''' driven by the parent or the application skips all of that. Only the Cancel branch leaves
    ''' Timer1 running.
    ''' </summary>
    Private Sub frmProgram_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' An asterisk in the caption marks unsaved changes. Removing every '*' gives the name used
        ' in the prompt and when marking the file closed.
        Dim sFullname As String = Me.Text.Replace("*", "")
        ' With the new project structure, the caption is not used as the name; Fullname is used
        ' instead.
        If frmMain.m_project.NewProjectStructure = True Then sFullname = Fullname
        ' When the parent form or the application is closing, nothing is prompted or marked closed
        ' here. Only the quit-cancel flag is reset, and the timer is still stopped below.
        If e.CloseReason = CloseReason.MdiFormClosing Or _
                e.CloseReason = CloseReason.ApplicationExitCall Then
            ' FileSaved is not checked on this path, so an unsaved file gets no prompt from this
            ' handler when the parent or the application closes.
            frmMain.m_AppCancelQuit = False
        Else
            ' m_bCancelConfirmSave is set by a Cancel answer below and is not cleared in this
            ' handler. While it is True, the window closes without asking.
            If (Not Me.FileSaved) And frmMain.m_bCancelConfirmSave = False Then
                ' The fallback only matters when the new project structure is on and Fullname is
                ' empty, since otherwise sFullname already equals the caption without asterisks.
                ' For example, an empty Fullname and a caption of "prog.bas*" give the prompt
                ' "Save this File (prog.bas)?".
                Select Case MessageBox.Show("Save this File (" & If(sFullname = "", Me.Text.Replace("*", ""), sFullname) & ")?", _
                                                        My.Settings.cfgAppName, _
                                                        MessageBoxButtons.YesNoCancel, _
                                                        MessageBoxIcon.Question)

                    ' No saves nothing and falls through, so the file is still marked closed and
                    ' the menus are updated as for a saved file.
                    Case Windows.Forms.DialogResult.No
                        'OK
                    Case Windows.Forms.DialogResult.Yes
                        ' The whole form is passed, so the save works from this window's own state
                        ' and caption.
                        FileEventHandler.SaveFile(Me)
                        ' The name is taken again after saving so that MarkFileAsClosed gets the
                        ' name as it stands after the save, in case saving changed the caption or
                        ' Fullname. It follows the same rule as the first computation at the top
                        ' of the handler.
                        sFullname = If(frmMain.m_project.NewProjectStructure, Fullname, Me.Text.Replace("*", ""))
                    ' Cancel keeps the window open. The early exit skips marking the file closed,
                    ' the menu update and stopping the timer.
                    Case Windows.Forms.DialogResult.Cancel
                        ' Without this flag, a close that is retried while it is still True would
                        ' prompt again.
                        frmMain.m_bCancelConfirmSave = True
                        ' Setting e.Cancel is what actually stops WinForms from closing the form;
                        ' the flag above alone would not.
                        e.Cancel = True
                        ' Leaving here also keeps Timer1 enabled, because the window stays open
                        ' and in use.
                        Exit Sub
                End Select
            End If
            ' This must run before GetEditingFiles so that the count no longer includes this
            ' window.
            frmMain.m_project.MarkFileAsClosed(sFullname)
            ' The tool strip is hidden on every user close that goes ahead, even when other source
            ' windows are still open.
            ToolBarConstruction.ShowMainToolStrip(False)
            ' Once no source window is left editing, the menus switch to the project-loaded,
            ' no-file state.
            If frmMain.m_project.GetEditingFiles() = 0 Then
                ' When other files are still being edited, the menus are left as they are, so they
                ' keep whatever state the remaining windows set.
                frmMain.UpdateMenus(CurrentScreen.ProjectLoadedNoFile)
            End If
        End If
        ' This is reached on every path except Cancel, including application exit.
        Me.Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Shown fires once per form, so loading ends after the first display.
    ''' </summary>
    Private Sub frmProgram_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Shown is raised after Load, once the form has first become visible. Clearing the flag
        ' here rather than in Load keeps it True through the first display.
        Me.m_bLoading = False
    End Sub

#End Region

#Region " Edit Menu Events "

    ''' <summary>
    ''' Three menu items share this handler and the sender is ignored, so each behaves the same and
    ''' a change here affects all of them.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CutToolStripMenuItem.Click, ToolStripMenuItem2.Click, ToolStripMenuItem8.Click
        ' The cut goes through the shared EditEventHandler rather than acting on a control of this
        ' form directly.
        EditEventHandler.EditCut()
    End Sub

    ''' <summary>
    ''' The SEQ copy item is wired here too, so it performs exactly the same plain copy as the other
    ''' two items.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyToolStripMenuItem.Click, ToolStripMenuItem3.Click, SEQCopyToolStripMenuItem.Click
        ' Copy is handled by the shared EditEventHandler, like cut and paste.
        EditEventHandler.EditCopy()
    End Sub

    ''' <summary>
    ''' Two menu items share this handler; the sender is not used.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PasteToolStripMenuItem.Click, ToolStripMenuItem4.Click
        ' Paste is handled by the shared EditEventHandler.
        EditEventHandler.EditPaste()
    End Sub

    ''' <summary>
    ''' Both menu items end in the same comment action, whichever one raised the event.
    ''' </summary>
    Private Sub CommentToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CommentToolStripMenuItem.Click, ToolStripMenuItem5.Click
        ' The commenting itself is done by EditEventHandler; this handler only forwards the click.
        EditEventHandler.EditComment()
    End Sub

    ''' <summary>
    ''' Both menu items end in the same uncomment action, whichever one raised the event.
    ''' </summary>
    Private Sub UncommentToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UncommentToolStripMenuItem.Click, ToolStripMenuItem6.Click
        ' The uncommenting itself is done by EditEventHandler, paired with EditComment above.
        EditEventHandler.EditUnComment()
    End Sub

#End Region

#Region " Project Menu Events "

    ''' <summary>
    ''' Two menu items share this handler. Any asterisk in the current source's caption is not
    ''' removed here, so it becomes part of the name passed to AddFile.
    ''' </summary>
    Private Sub AddToProjectToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddToProjectToolStripMenuItem.Click, ToolStripMenuItem1.Click
        ' This acts on the project's current source window, which need not be this form.
        Dim thisFrmProgram As frmProgram = frmMain.m_project.CurrentSource
        ' The caption is used as the file name and is added under the project's Location.
        Dim sFilename As String = thisFrmProgram.Text
        ' Each source type is passed through unchanged. Any type not listed here is not added, but
        ' the toolbar and project tree are still refreshed below.
        Select Case thisFrmProgram.SourceType
            ' For example, a BASIC V2 source adds its caption under the project Location as a
            ' BASICV2 file; each case below follows the same pattern for its own type.
            Case SOURCE_TYPE.BASICV2
                frmMain.m_project.AddFile(sFilename, frmMain.m_project.Location, SOURCE_TYPE.BASICV2)
            Case SOURCE_TYPE.BASICV7
                frmMain.m_project.AddFile(sFilename, frmMain.m_project.Location, SOURCE_TYPE.BASICV7)
            Case SOURCE_TYPE.Assembler
                frmMain.m_project.AddFile(sFilename, frmMain.m_project.Location, SOURCE_TYPE.Assembler)
            Case SOURCE_TYPE.Cpp65Asm
                frmMain.m_project.AddFile(sFilename, frmMain.m_project.Location, SOURCE_TYPE.Cpp65Asm)
            ' XML text files can be added as well as program sources, with the same caption and
            ' location rules.
            Case SOURCE_TYPE.XMLTextFile
                frmMain.m_project.AddFile(sFilename, frmMain.m_project.Location, SOURCE_TYPE.XMLTextFile)
        End Select
        ' The main tool strip is hidden after adding, as it is after a window closes.
        Call ToolBarConstruction.ShowMainToolStrip(False)
        ' The tree is refreshed even when the source type matched no case, so it is redrawn on
        ' every click.
        frmMain.m_project.ShowInProjectTree()
    End Sub

#End Region

End Class
