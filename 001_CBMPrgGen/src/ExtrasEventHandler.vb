''' <summary>
''' Shows the puzzle dialog modally, opens the project folder or its build output folder in the
''' shell, and copies the project location to the clipboard. The last three read the main form's
''' m_project, and their shell or clipboard errors are caught and ignored.
''' </summary>
Module ExtrasEventHandler
    Public Sub ExtrasPuzzle()
        Dim Puzzle As New frmPzle
        Puzzle.ShowDialog()
    End Sub

    Public Sub OpenExplorer()
        Try
            Process.Start(My.Forms.frmMain.m_project.Location)
        Catch ex As System.ComponentModel.Win32Exception
        End Try
    End Sub

    Public Sub OpenExplorerForOutput()
        Try
            Dim outputPath As String = ""
            If My.Forms.frmMain.m_project.UsingKick Then
                outputPath = MiscFunctions.GetOutputDirFromKickConfig()
                ' This returned marker means no output folder was found, so the project root opens
                ' instead.
                If outputPath = "NoKickOutputDirectory" Then
                    outputPath = My.Forms.frmMain.m_project.Location
                End If
            Else
                ' Joined by plain concatenation, so any path separator must already be in Location
                ' or OutputBinDir.
                outputPath = My.Forms.frmMain.m_project.Location + My.Forms.frmMain.m_project.OutputBinDir
            End If
            Process.Start(outputPath)
        Catch ex As System.ComponentModel.Win32Exception
        End Try
    End Sub

    Public Sub CopyFullPath()
        Try
            My.Computer.Clipboard.SetText(My.Forms.frmMain.m_project.Location)
        Catch ex As Exception

        End Try
    End Sub
End Module
