Option Compare Text

Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Helpers shared by the editors, the assemblers and the build: source text, colours, reminders,
''' file names, the menus, and starting the emulator on a built program.
''' </summary>
Public Module MiscFunctions

#Region "Source text"

    ''' <summary>
    ''' The lines of an editor window, as the assemblers and label lists read them.
    ''' </summary>
    Public Function GetActiveText(ByVal frm As frmProgram) As String()
        Return GetActiveText(frm.FastColoredTextBox1)
    End Function

    Public Function GetActiveText(ByVal oFCTB As FastColoredTextBoxNS.FastColoredTextBox) As String()
        Dim szLines(oFCTB.LinesCount - 1) As String

        For nLine As Integer = 0 To oFCTB.LinesCount - 1
            szLines(nLine) = oFCTB.Lines(nLine)
        Next

        Return szLines
    End Function

    ''' <summary>
    ''' Runs of spaces and tabs become one space, e.g. "lda  #1" gives "lda #1".
    ''' </summary>
    Public Function ReplaceMultipleWhiteSpaces(ByVal szLine As String) As String
        Return Regex.Replace(szLine, "[ \t]+", " ")
    End Function

    ''' <summary>
    ''' Drops an assembly comment (";" outside quoted text) and the blanks before it. Leading blanks
    ''' stay, so a label column is kept.
    ''' </summary>
    Public Function StripAssemblyREM(ByVal szLine As String) As String
        Return AssemblerFunction.StripComments(szLine).TrimEnd(" "c, CChar(vbTab))
    End Function

    ''' <summary>
    ''' Splits the arguments of an include directive at the commas outside quotes: "sprites.bin",2,64
    ''' gives "sprites.bin" (quotes kept), "2" and "64".
    ''' </summary>
    Public Function GetIncParams(ByVal szParams As String) As List(Of String)
        Dim cParams As New List(Of String)
        Dim sbParam As New System.Text.StringBuilder
        Dim bInQuotes As Boolean = False

        For Each ch As Char In szParams
            If ch = """"c Then bInQuotes = Not bInQuotes

            If ch = ","c And Not bInQuotes Then
                cParams.Add(Trim(sbParam.ToString))
                sbParam.Clear()
            Else
                sbParam.Append(ch)
            End If
        Next

        If Trim(sbParam.ToString) <> "" Or cParams.Count > 0 Then
            cParams.Add(Trim(sbParam.ToString))
        End If

        Return cParams
    End Function

#End Region

#Region "Colours"

    ''' <summary>
    ''' The colour of a palette index for the project's target; nLuminance counts only for the
    ''' targets with luminance (C64 DTV).
    ''' </summary>
    Public Function GetColour(ByVal nColour As Integer, ByVal nLuminance As Integer) As Color
        Return frmMain.m_oColourGen.GetBrush(CByte(nColour), CByte(nLuminance)).Color
    End Function

    Public Function GetBrushColour(ByVal nColour As Integer) As SolidBrush
        Return frmMain.m_oColourGen.GetBrush(CByte(nColour))
    End Function

#End Region

#Region "Reminders"

    ''' <summary>
    ''' Shows a reminder and asks whether to show it again. True means keep showing it.
    ''' </summary>
    Public Function Nag(ByVal szMessage As String) As Boolean
        Return MessageBox.Show(szMessage & vbCrLf & vbCrLf & "Show this message again?", My.Settings.cfgAppName,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes
    End Function

#End Region

#Region "Files and folders"

    ''' <summary>
    ''' The path of a project file relative to the project folder, e.g. "src\main.asm".
    ''' </summary>
    Public Function GetFileMinusLocation(ByVal szFile As String) As String
        Return Replace(szFile, frmMain.m_project.Location, "", 1, -1, CompareMethod.Text)
    End Function

    ''' <summary>
    ''' Where a build writes a program of the project: the project's output folder.
    ''' </summary>
    Public Function GetOutputPrgName(ByVal szPrgName As String) As String
        Return Replace(frmMain.m_project.Location & frmMain.m_project.OutputBinDir & "\" & szPrgName, "\\", "\")
    End Function

    ''' <summary>
    ''' The program a build of the file being edited writes and the emulator starts: the name given
    ''' to MAKE, else the target's auto-launch name from the emulator settings, else the file's own
    ''' program name. A name without a folder lies in the project folder.
    ''' </summary>
    Public Function GetAutoPrgName() As String
        Dim szPrg As String = My.Settings.cfgMakeFilename

        If szPrg = "" Then
            szPrg = DebugEventHandler.GetEmulatorSettings(frmMain.m_project.TargetMachineType)(Constants.EmuSettings.EmuAutoPrgAndPath)
        End If
        If szPrg = "" And frmMain.m_project.CurrentSource IsNot Nothing Then
            szPrg = frmMain.m_project.GetPrgName(frmMain.m_project.CurrentSource.Fullname)
        End If
        If Not IsPath(szPrg) Then szPrg = frmMain.m_project.Location & szPrg

        Return szPrg
    End Function

    ''' <summary>
    ''' The output folder named by the -odir line of the project's Kick Assembler configuration
    ''' file, or "NoKickOutputDirectory" when there is none.
    ''' </summary>
    Public Function GetOutputDirFromKickConfig() As String
        Dim szConfigFile As String = frmMain.m_project.Location & frmMain.m_project.KickConfigFile

        If frmMain.m_project.KickConfigFile <> "" AndAlso File.Exists(szConfigFile) Then
            For Each szLine As String In File.ReadAllLines(szConfigFile)
                szLine = Trim(szLine)
                If szLine.StartsWith("-odir", StringComparison.OrdinalIgnoreCase) Then
                    Dim szDir As String = Trim(szLine.Remove(0, 5)).Replace("""", "")
                    Return GetProjectPath(szDir)
                End If
            Next
        End If

        Return "NoKickOutputDirectory"
    End Function

    ''' <summary>
    ''' True when the name holds a folder ("\", "/" or a drive), False for a bare file name.
    ''' </summary>
    Private Function IsPath(ByVal szName As String) As Boolean
        Return szName.IndexOfAny(New Char() {"\"c, "/"c, ":"c}) >= 0
    End Function

    ''' <summary>
    ''' A name with a root ("\", "/" or a drive) as it is; any other lies in the project folder.
    ''' </summary>
    Friend Function GetProjectPath(ByVal szName As String) As String
        If szName.StartsWith("\") Or szName.StartsWith("/") Or szName.Contains(":") Then Return szName
        Return frmMain.m_project.Location & szName
    End Function

    ''' <summary>
    ''' A path of the project (written with "\") as an outside program or library of this system
    ''' takes it.
    ''' </summary>
    Friend Function HostPath(ByVal szPath As String) As String
        If Path.DirectorySeparatorChar = "\"c Then Return szPath
        Return szPath.Replace("\", Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' Opens a disk image in DiskModule, made empty (named after the project) when it does not
    ''' exist yet.
    ''' </summary>
    Friend Sub OpenOrCreateDisk(ByVal szImage As String)
        If File.Exists(szImage) Then
            DiskModule.OpenDisk(szImage)
        Else
            DiskModule.CreateEmptyDisk(szImage, frmMain.m_project.Name)
        End If
    End Sub

    Public Sub SaveLastDirectory(ByVal szFile As String)
        If szFile = "" Then Exit Sub
        My.Settings.cfgLastDirectory = Path.GetDirectoryName(szFile)
        My.Settings.Save()
    End Sub

    Public Function GetLastDirectory() As String
        Return My.Settings.cfgLastDirectory
    End Function

#End Region

#Region "Menus"

    ''' <summary>
    ''' The menus and tool strips for a project (with the file being edited) or for no project.
    ''' </summary>
    Public Sub UpdateGUI(ByVal bProjectLoaded As Boolean)
        If bProjectLoaded Then
            UpdateGUIBasedOnActiveFile()
        Else
            frmMain.UpdateMenus(Constants.CurrentScreen.NoProjectLoaded)
        End If
    End Sub

    Public Sub UpdateGUIBasedOnActiveFile()
        If frmMain.m_project.CurrentSource IsNot Nothing Then
            frmMain.UpdateMenus(frmMain.m_project.CurrentScreenForType(frmMain.m_project.CurrentSource.SourceType))
        Else
            frmMain.UpdateMenus(Constants.CurrentScreen.ProjectLoadedNoFile)
        End If
    End Sub

#End Region

#Region "Emulator"

    ''' <summary>
    ''' Starts the target's emulator without a program.
    ''' </summary>
    Public Sub LaunchEmulator()
        StartEmulator("")
    End Sub

    ''' <summary>
    ''' Starts the target's emulator on a built program. An empty name with bProjectPrg is the
    ''' project's program; a name without a folder lies in the project's output folder.
    ''' </summary>
    Public Sub GenerateAndLaunch(ByVal szPrg As String, ByVal bProjectPrg As Boolean)
        If szPrg = "" And bProjectPrg Then szPrg = frmMain.m_project.ExeName
        If Not IsPath(szPrg) Then szPrg = GetOutputPrgName(szPrg)

        If Not File.Exists(szPrg) Then
            frmMain.m_Logger.LogOutput("*** Program " & szPrg & " not found ***", True)
            Exit Sub
        End If

        StartEmulator(szPrg)
    End Sub

    ''' <summary>
    ''' Copies the program into the project's disk image and starts the emulator on the image.
    ''' </summary>
    Public Sub GenerateAndLaunchFromDiskImage(ByVal szPrg As String, ByVal bProjectPrg As Boolean)
        If szPrg = "" And bProjectPrg Then szPrg = frmMain.m_project.ExeName
        If Not IsPath(szPrg) Then szPrg = GetOutputPrgName(szPrg)

        Dim szImage As String = frmMain.m_project.Location & frmMain.m_project.D64Name

        If File.Exists(szPrg) Then
            OpenOrCreateDisk(szImage)
            DiskModule.DiskImage.CopyToDisk(Path.GetFileName(szPrg), szPrg)
        End If

        If Not File.Exists(szImage) Then
            frmMain.m_Logger.LogOutput("*** Disk image " & szImage & " not found ***", True)
            Exit Sub
        End If

        StartEmulator(szImage)
    End Sub

    ''' <summary>
    ''' Runs the emulator the settings name for the project's target. The file goes where the
    ''' parameters hold %prg, or after them. A running emulator is closed first, and the start waits
    ''' the seconds set, when the settings ask for it.
    ''' </summary>
    Private Sub StartEmulator(ByVal szFile As String)
        Dim szEmulator As String = ""
        Dim szParams As String = ""
        Dim cEmu As System.Collections.Specialized.StringCollection = GetEmulatorCommand(If(szFile = "", "", """" & szFile & """"), szEmulator, szParams)
        If cEmu Is Nothing Then Exit Sub

        If cEmu(Constants.EmuSettings.EmuCloseIfRunniing) = "true" Then
            For Each oRunning As Process In Process.GetProcessesByName(Path.GetFileNameWithoutExtension(szEmulator))
                oRunning.Kill()
                oRunning.WaitForExit()
            Next
        End If

        Threading.Thread.Sleep(CInt(Val(cEmu(Constants.EmuSettings.EmuWaitBeforeLaunch)) * 1000))

        frmMain.m_Logger.LogOutput("Starting " & Path.GetFileName(szEmulator) & " " & Trim(szParams), False)
        Process.Start(New ProcessStartInfo(szEmulator, Trim(szParams)) With {.UseShellExecute = False, .WorkingDirectory = HostPath(frmMain.m_project.Location)})
    End Sub

    ''' <summary>
    ''' The emulator settings of the project's target, with the emulator in szEmulator and in
    ''' szParams its parameters with szArg (the quoted file, or "" for none) in place of %prg, else
    ''' after them. Nothing, after asking for the emulator to be set, when it is not there.
    ''' </summary>
    Friend Function GetEmulatorCommand(ByVal szArg As String, ByRef szEmulator As String, ByRef szParams As String) As System.Collections.Specialized.StringCollection
        Dim cEmu As System.Collections.Specialized.StringCollection = DebugEventHandler.GetEmulatorSettings(frmMain.m_project.TargetMachineType)
        szEmulator = cEmu(Constants.EmuSettings.EmuNameAndPath)

        If Not File.Exists(szEmulator) Then
            MessageBox.Show("Please set the emulator of this target in the options.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If

        szParams = cEmu(Constants.EmuSettings.EmuParams)
        If szParams.Contains("%prg") Then
            szParams = szParams.Replace("%prg", szArg)
        Else
            szParams = szParams & " " & szArg
        End If

        Return cEmu
    End Function

#End Region

#Region "Memory"

    ''' <summary>
    ''' One line of a memory view: the address ($ and four hex digits, six above $FFFF), nBytes bytes
    ''' in hex, then the bytes as text (a dot for a byte that is not a printable character).
    ''' </summary>
    Friend Function FormatMemoryLine(ByVal abyMemory() As Byte, ByVal nAddress As Integer, ByVal nBytes As Integer) As String
        Dim sbHex As New System.Text.StringBuilder
        Dim sbText As New System.Text.StringBuilder
        For nIdx As Integer = 0 To nBytes - 1
            Dim byValue As Byte = abyMemory(nAddress + nIdx)
            sbHex.Append(byValue.ToString("X2") & " ")
            sbText.Append(If(byValue >= 32 And byValue < 127, ChrW(byValue), "."c))
        Next
        Return "$" & nAddress.ToString(If(nAddress > &HFFFF, "X6", "X4")) & "  " & sbHex.ToString & " " & sbText.ToString
    End Function

    ''' <summary>
    ''' A typed address: "$" marks hex, else decimal. Throws when the text is neither.
    ''' </summary>
    Friend Function ParseAddress(ByVal szAddress As String) As Integer
        szAddress = Trim(szAddress)
        If szAddress.StartsWith("$") Then Return Convert.ToInt32(szAddress.Substring(1), 16)
        Return Convert.ToInt32(szAddress, 10)
    End Function

#End Region

End Module
