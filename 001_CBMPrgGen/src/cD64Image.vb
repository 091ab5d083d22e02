''' <summary>
''' The programs of a disk image (D64, D71 or D81) for dlgD64Image: read the image, list its
''' programs, copy one out to a file that the import then reads.
''' </summary>
Public Class cD64Image

    ''' <summary>
    ''' The file the chosen program was copied to; empty until GetProgram succeeds.
    ''' </summary>
    Public m_szD64ImportFileName As String = ""

    Private m_szImageName As String = ""
    ''' <summary>
    ''' The directory names of the listed programs, in list order.
    ''' </summary>
    Private m_lPrograms As New List(Of String)

    ''' <summary>
    ''' Opens the image through DiskModule, so DiskModule.DiskImage holds it afterwards.
    ''' </summary>
    Public Function GetPRGImage(ByVal szImageName As String) As Boolean
        m_szImageName = szImageName
        m_lPrograms.Clear()
        Return DiskModule.OpenDisk(szImageName)
    End Function

    ''' <summary>
    ''' Lists the programs that are not scratched, with their size in blocks.
    ''' </summary>
    Public Sub DisplayDirectory(ByVal lstDirectory As ListBox)
        lstDirectory.Items.Clear()
        m_lPrograms.Clear()
        If Not DiskModule.DiskOpen OrElse DiskModule.DiskImage Is Nothing Then Exit Sub
        With DiskModule.DiskImage
            For nEntry As Integer = 0 To .DirEntries - 1
                Dim oEntry As cDirEntry = .Directory(nEntry)
                If Not oEntry.FileScratched AndAlso oEntry.FileType = cDirEntry.FileTypeEnum.PRG AndAlso oEntry.FileName <> "" Then
                    m_lPrograms.Add(oEntry.FileName)
                    lstDirectory.Items.Add(oEntry.FileSize.ToString.PadRight(5) & """" & oEntry.FileName & """")
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' The disk's own name from its header (without the shifted spaces that pad it), or the image
    ''' file's name when the header has none.
    ''' </summary>
    Public Function GetDiskImageName() As String
        If DiskModule.DiskOpen AndAlso DiskModule.DiskImage IsNot Nothing AndAlso DiskModule.DiskImage.BAM IsNot Nothing Then
            Dim szName As String = DiskModule.DiskImage.BAM.DiskName.Trim()
            If szName <> "" Then Return szName
        End If
        Return IO.Path.GetFileName(m_szImageName)
    End Function

    ''' <summary>
    ''' Copies program nProgram (1 is the first listed) to the temporary file cfgD64TempFile and
    ''' sets m_szD64ImportFileName to it.
    ''' </summary>
    Public Function GetProgram(ByVal nProgram As Integer) As Boolean
        m_szD64ImportFileName = ""
        If nProgram < 1 Or nProgram > m_lPrograms.Count Then Return False
        Dim szFile As String = IO.Path.Combine(IO.Path.GetTempPath(), My.Settings.cfgD64TempFile)
        If DiskModule.DiskImage.CopyToHost(m_lPrograms(nProgram - 1), szFile) Then
            m_szD64ImportFileName = szFile
            Return True
        End If
        Return False
    End Function

End Class
