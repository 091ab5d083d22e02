Imports System.IO

''' <summary>
''' A file of the project as it goes onto the target's disk. m_szName is its name on the disk; when
''' empty the file's own name is taken.
''' </summary>
Public Class CTargetPrg

    Private m_szName As String

    Public Sub New(ByVal szName As String)
        m_szName = szName
    End Sub

    ''' <summary>
    ''' Writes a sequential file of the project into the disk image (in the project folder, made
    ''' when it does not exist) as a SEQ file: its text in PETSCII, {name} codes as their PETSCII
    ''' codes, each line ended by RETURN (13). Returns False when a code is unknown (logged).
    ''' </summary>
    Public Function SaveSEQuential(ByVal szFile As String, ByVal szDiskImage As String) As Boolean
        Dim oBasic As New CBasic(frmMain.m_project.TargetMachineType)
        Dim oCharTrans As New cCharTrans(frmMain.m_project.TargetMachineType)
        Dim lData As New List(Of Byte)
        Dim nLine As Integer = 0
        Dim szImage As String = MiscFunctions.GetProjectPath(szDiskImage)
        Dim szName As String = If(m_szName <> "", m_szName, Path.GetFileNameWithoutExtension(szFile))

        For Each szLine As String In File.ReadAllLines(szFile)
            nLine += 1
            Dim nPos As Integer = 0
            Do While nPos < szLine.Length
                If szLine(nPos) = "{"c And szLine.IndexOf("}"c, nPos) > nPos Then
                    Dim nEnd As Integer = szLine.IndexOf("}"c, nPos)
                    Dim szError As String = cPrgGenerator.AddControlCode(oBasic, szLine.Substring(nPos + 1, nEnd - nPos - 1), lData)
                    If szError <> "" Then
                        frmMain.m_Logger.LogError(szError, szFile, nLine)
                        Return False
                    End If
                    nPos = nEnd + 1
                Else
                    lData.Add(oCharTrans.ASCII(szLine(nPos)))
                    nPos += 1
                End If
            Loop
            lData.Add(13)
        Next

        MiscFunctions.OpenOrCreateDisk(szImage)

        Return DiskModule.DiskImage.SaveFile(szName, lData.ToArray, 1)
    End Function

End Class
