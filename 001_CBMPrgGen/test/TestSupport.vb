Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CBMPrgGen
Imports Xunit

' The jobs share the main window's state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window's state as its Load sets it up, and a project in a new folder built the way the
''' Project menu builds it.
''' </summary>
Friend Module TestSupport

    Friend ReadOnly Property Main As frmMain
        Get
            Return CBMPrgGen.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>
    ''' A new project for the target, with each source (name, then its lines joined by vbCrLf)
    ''' written to the project folder and added to the project.
    ''' </summary>
    Friend Function NewProject(ByVal eTarget As Constants.targetMachine, ParamArray aszSources() As String) As Project
        Static bDefaults As Boolean
        ' The settings' defaults apply, whatever an earlier run saved, but builds show no listing
        ' dialog (as the console's builds keep it away): a test that wants it sets the level.
        If Not bDefaults Then
            CBMPrgGen.My.Settings.Reset()
            CBMPrgGen.My.Settings.cfgAssyDumpLevel = 0
        End If
        bDefaults = True

        Dim szFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(szFolder)
        With Main
            .m_project = New Project
            .m_Logger = New Logger
            .m_cExportList = New Collection
            .m_lWatchList = New List(Of cWatch)
            .m_cBreakpoints = New Collection
            .m_project.NewProject(Path.Combine(szFolder, "test" & Constants.gszProjectExtension), eTarget)
        End With
        For n As Integer = 0 To aszSources.Length - 1 Step 2
            File.WriteAllText(Path.Combine(szFolder, aszSources(n)), aszSources(n + 1))
            Main.m_project.AddFile(aszSources(n), Main.m_project.Location, Main.m_project.GetFileTypeFromName(aszSources(n)))
        Next
        Return Main.m_project
    End Function

    ''' <summary>
    ''' Builds the project to its program file, as Project > Build does, and returns the file's bytes
    ''' (Nothing when the build wrote none).
    ''' </summary>
    Friend Function Build(ByVal oProject As Project) As Byte()
        Dim szPrg As String = MiscFunctions.GetOutputPrgName(oProject.ExeName)
        oProject.BuildToFile()
        If Not File.Exists(szPrg) Then Return Nothing
        Return File.ReadAllBytes(szPrg)
    End Function

    ''' <summary>
    ''' The registers the SID tool wrote to its chip.
    ''' </summary>
    Friend Function SIDRegisters(ByVal oTool As dlgSIDToolBase) As Byte()
        Return CType(oTool.m_Sid.GetType().GetField("m_byRegisters", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oTool.m_Sid), Byte()).Clone()
    End Function

    Friend Function Bytes(ByVal szHex As String) As Byte()
        Return szHex.Split(" "c).Select(Function(s) Convert.ToByte(s, 16)).ToArray()
    End Function

End Module

''' <summary>
''' What a user does in the windows that tests cannot click: answering a modal dialog (filled in
''' from a timer that ticks inside the dialog's own message loop, so the call that shows it goes on)
''' and pressing the mouse on a control.
''' </summary>
Friend Module UserInput

    ''' <summary>
    ''' Runs fill on the first visible form of type T (that bMatch accepts) that the next call shows;
    ''' the timer returned can be stopped where the form may not come.
    ''' </summary>
    Friend Function AnswerModal(Of T As Form)(ByVal fill As Action(Of T), Optional ByVal bMatch As Func(Of T, Boolean) = Nothing) As Timer
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (bMatch Is Nothing OrElse bMatch(f)))
                                 If dlg Is Nothing Then Return
                                 tmr.Stop()
                                 fill(dlg)
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ''' <summary>
    ''' Chooses szFile in the open or save file dialog that the next call shows (Mono's own dialog
    ''' form: its editable box is the file name).
    ''' </summary>
    Friend Sub AnswerFileDialog(ByVal szFile As String)
        AnswerModal(Of Form)(Sub(dlg)
                                 dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = szFile
                                 dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" Or b.Text = "Save").PerformClick()
                             End Sub, Function(f) f.Modal AndAlso f.GetType().FullName.StartsWith("System.Windows.Forms."))
    End Sub

    ''' <summary>
    ''' A left button press (and its release, with bUp) at a point of a control.
    ''' </summary>
    Friend Sub PressMouse(ByVal ctl As Control, ByVal nX As Integer, ByVal nY As Integer, Optional ByVal bUp As Boolean = False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, nX, nY, 0)
        For Each szEvent As String In If(bUp, {"OnMouseDown", "OnMouseUp"}, {"OnMouseDown"})
            GetType(Control).GetMethod(szEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
        Next
    End Sub

End Module
