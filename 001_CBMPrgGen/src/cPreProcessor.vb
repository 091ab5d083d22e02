Imports System.IO

''' <summary>
''' Prepares the assembly sources of a build for the assembler: the files are joined, in build
''' order, into the temporary assembly file (cfgTempAssyFile in the project folder), each one led by
''' a marker line "##{lines:0:0:program}file" that tells the assembler which file, and which program
''' of a batch build, the following lines belong to. A 65816 source (a SuperAssembler file, or a
''' SuperCPU directive) makes m_bSuperCPU True, which selects the 65816 assembler.
''' </summary>
Public Class cPreProcessor

    Public m_bSuperCPU As Boolean = False

    ''' <summary>
    ''' Returns 0 when the temporary file is ready, 4 when the build was cancelled, 5 when there is
    ''' nothing to build and 1 when a file cannot be read (logged as an error).
    ''' </summary>
    Public Function PreProcessFiles(ByVal cFiles As List(Of String)) As Integer
        Dim szTempFile As String = frmMain.m_project.Location & My.Settings.cfgTempAssyFile
        Dim sbSource As New Text.StringBuilder
        Dim nLines As Integer = 0

        m_bSuperCPU = False

        ' An old temporary file must not be assembled when this one fails.
        If File.Exists(szTempFile) Then File.Delete(szTempFile)

        If cFiles.Count = 0 Then Return 5

        For Each szFile As String In cFiles
            Application.DoEvents()
            If frmMain.m_bCancelBuild Then Return 4

            If Not File.Exists(szFile) Then
                frmMain.m_Logger.LogError("File not found", szFile, 0)
                Return 1
            End If

            Dim szLines() As String = File.ReadAllLines(szFile)
            Dim oSource As SourceFile = frmMain.m_project.FindSourceFile(szFile)

            If oSource IsNot Nothing AndAlso oSource.FileType = Constants.eFileType.SuperAssembler Then m_bSuperCPU = True
            For Each szLine As String In szLines
                If Trim(szLine).StartsWith("SuperCPU", StringComparison.OrdinalIgnoreCase) Then m_bSuperCPU = True
            Next

            sbSource.AppendLine("##{" & szLines.Length.ToString & ":0:0:" & frmMain.m_project.GetPrgName(szFile) & "}" & szFile)
            For Each szLine As String In szLines
                sbSource.AppendLine(szLine)
            Next
            nLines += szLines.Length
        Next

        If nLines = 0 Then Return 5

        File.WriteAllText(szTempFile, sbSource.ToString)
        Return 0
    End Function

    ''' <summary>
    ''' The same for a project whose files share one name space (Project.GlobalProjectFiles): the
    ''' assembler takes the shared labels from that setting, so the files are joined alike.
    ''' </summary>
    Public Function PreProcessFilesAllGlobal(ByVal cFiles As List(Of String)) As Integer
        Return PreProcessFiles(cFiles)
    End Function

End Class
