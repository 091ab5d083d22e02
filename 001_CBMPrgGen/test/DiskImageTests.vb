Imports System.IO
Imports Xunit

Public Class DiskImageTests

    Private Function TempFile(ByVal szExt As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & szExt)
    End Function

    <Fact>
    Public Sub CreateWriteAndReadBackAD64()
        Dim szImage As String = TempFile(".d64")
        Dim szHostPrg As String = TempFile(".prg")
        Dim abyProgram(599) As Byte
        For i As Integer = 0 To abyProgram.Length - 1
            abyProgram(i) = CByte(i Mod 251)
        Next
        File.WriteAllBytes(szHostPrg, abyProgram)

        Assert.True(CBMPrgGen.DiskModule.CreateEmptyDisk(szImage, "TESTDISK"))
        Assert.Equal(174848L, New FileInfo(szImage).Length)

        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szImage))
        Assert.True(CBMPrgGen.DiskModule.DiskImage.CopyToDisk("HELLO.prg", szHostPrg))

        ' Open the image again from its file: the directory and the data come from what was saved.
        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szImage))
        Dim oEntry = CBMPrgGen.DiskModule.DiskImage.Directory.Single(Function(d) d.FileName = "HELLO")
        Assert.Equal(CByte(CBMPrgGen.cDirEntry.FileTypeEnum.PRG), oEntry.FileType)
        Assert.Equal(3, oEntry.NumBlocks)
        Assert.Equal(664 - 3, CBMPrgGen.DiskModule.DiskImage.FreeBlocks)

        Dim szCopied As String = TempFile(".prg")
        Assert.True(CBMPrgGen.DiskModule.DiskImage.CopyToHost("HELLO", szCopied))
        Assert.Equal(abyProgram, File.ReadAllBytes(szCopied))
        Assert.Equal(abyProgram, CBMPrgGen.DiskModule.LoadFromDisk("HELLO"))
    End Sub

End Class
