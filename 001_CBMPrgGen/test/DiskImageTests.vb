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

    ''' <summary>
    ''' A deleted file's entry is written with type byte 0. Deleting a name whose entry is already
    ''' scratched, while a newer file holds its old blocks, finds no file and leaves the newer
    ''' file's blocks used.
    ''' </summary>
    <Fact>
    Public Sub DeletingAScratchedNameAgainFreesNothing()
        Dim szImage As String = TempFile(".d64")
        Dim szHostPrg As String = TempFile(".prg")
        Dim szLargePrg As String = TempFile(".prg")
        File.WriteAllBytes(szHostPrg, Enumerable.Repeat(CByte(7), 600).ToArray())
        File.WriteAllBytes(szLargePrg, Enumerable.Repeat(CByte(9), 1500).ToArray())
        CBMPrgGen.DiskModule.CreateEmptyDisk(szImage, "TWICE")
        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szImage))
        With CBMPrgGen.DiskModule.DiskImage
            Assert.True(.CopyToDisk("P", szHostPrg))
            Assert.True(.CopyToDisk("A", szHostPrg))
            Assert.True(.DelFile("A"))
            Assert.True(.DelFile("P"))
            ' Entry 1 of the first directory block, 18/1.
            Assert.Equal(CByte(0), File.ReadAllBytes(szImage)(&H16600 + 32 + 2))
            Assert.True(.CopyToDisk("B", szLargePrg))
            Dim nFree As Integer = .FreeBlocks
            Assert.False(.DelFile("A"))
            Assert.Equal(nFree, .FreeBlocks)
        End With
    End Sub

    ''' <summary>
    ''' A new D81 that a file is saved onto at once, as a build to a missing image does, keeps the
    ''' D81 BAM layout: its BAM sector 40/1 carries version "D" and &amp;HBB, and read again it shows
    ''' the free blocks less the file's one.
    ''' </summary>
    <Fact>
    Public Sub ANewD81KeepsItsBAMWhenAFileIsSavedOntoIt()
        Dim szImage As String = TempFile(".d81")
        Dim szHostPrg As String = TempFile(".prg")
        File.WriteAllBytes(szHostPrg, {1, 8, 96})
        CBMPrgGen.DiskModule.CreateEmptyDisk(szImage, "NEW")
        Assert.True(CBMPrgGen.DiskModule.DiskImage.CopyToDisk("ONE.prg", szHostPrg))
        Dim abyImage() As Byte = File.ReadAllBytes(szImage)
        Assert.Equal(Bytes("44 BB"), abyImage.Skip(39 * 40 * 256 + 256 + 2).Take(2).ToArray())
        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szImage))
        Assert.Equal(79 * 40 - 1, CBMPrgGen.DiskModule.DiskImage.FreeBlocks)
    End Sub

    ''' <summary>
    ''' A D81 whose tracks below the directory track 40 are full saves onto track 41.
    ''' </summary>
    <Fact>
    Public Sub SavesOntoTheUpperTracksOfAD81WhoseLowerTracksAreFull()
        Dim szImage As String = TempFile(".d81")
        Dim szHostPrg As String = TempFile(".prg")
        File.WriteAllBytes(szHostPrg, {1, 8, 96})
        CBMPrgGen.DiskModule.CreateEmptyDisk(szImage, "FULL")
        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szImage))
        For nTrack As Integer = 1 To 39
            For nSector As Integer = 0 To 39
                CBMPrgGen.DiskModule.DiskImage.OccupySector(nTrack, nSector)
            Next
        Next
        Dim tSave = Threading.Tasks.Task.Run(Function() CBMPrgGen.DiskModule.DiskImage.CopyToDisk("UP.prg", szHostPrg))
        Assert.True(tSave.Wait(10000))
        Assert.True(tSave.Result)
        Assert.Equal(41, CBMPrgGen.DiskModule.DiskImage.Directory.Single(Function(d) d.FileName = "UP").FirstTrack)
        Assert.Equal(New Byte() {1, 8, 96}, CBMPrgGen.DiskModule.LoadFromDisk("UP"))
    End Sub

    ''' <summary>
    ''' A file of another size is refused and the image opened before stays: a rename then saves
    ''' that image, at its own size, with the new name.
    ''' </summary>
    <Fact>
    Public Sub ARefusedOpenKeepsTheImageOpenedBefore()
        Dim szImage As String = TempFile(".d64")
        Dim szOther As String = TempFile(".d64")
        File.WriteAllBytes(szOther, New Byte(199999) {})
        CBMPrgGen.DiskModule.CreateEmptyDisk(szImage, "KEEP")
        Dim oImage As New CBMPrgGen.cDiskImage
        Assert.True(oImage.OpenDxx(szImage))
        Assert.False(oImage.OpenDxx(szOther))
        oImage.ChangeName(0, "RENAMED")
        Assert.Equal(174848L, New FileInfo(szImage).Length)
        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szImage))
        Assert.Equal("RENAMED", CBMPrgGen.DiskModule.DiskImage.Directory(0).FileName)
    End Sub

    ''' <summary>
    ''' An empty D64 made by an image that held a D81 gets the D64 layout and all its free blocks.
    ''' </summary>
    <Fact>
    Public Sub AnEmptyD64MadeAfterAD81HasTheD64Layout()
        Dim szD81 As String = TempFile(".d81")
        Dim szD64 As String = TempFile(".d64")
        CBMPrgGen.DiskModule.CreateEmptyDisk(szD81, "BIG")
        Dim oImage As New CBMPrgGen.cDiskImage
        Assert.True(oImage.OpenDxx(szD81))
        oImage.EmptyD64(szD64, "SMALL")
        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szD64))
        Assert.Equal(664, CBMPrgGen.DiskModule.DiskImage.FreeBlocks)
    End Sub

    ''' <summary>
    ''' Swapping the first entry of a directory block with the next one keeps the link to the
    ''' following block: of nine files over two blocks, all nine are listed again, the first two
    ''' swapped.
    ''' </summary>
    <Fact>
    Public Sub SwappingTheFirstEntryKeepsTheDirectoryChain()
        Dim szImage As String = TempFile(".d64")
        Dim szHostPrg As String = TempFile(".prg")
        File.WriteAllBytes(szHostPrg, {1, 8, 96})
        CBMPrgGen.DiskModule.CreateEmptyDisk(szImage, "NINE")
        For n As Integer = 1 To 9
            Assert.True(CBMPrgGen.DiskModule.DiskImage.CopyToDisk("F" & n, szHostPrg))
        Next
        CBMPrgGen.DiskModule.DiskImage.SwapDirEntries(0, 1)
        Assert.True(CBMPrgGen.DiskModule.OpenDisk(szImage))
        Assert.Equal({"F2", "F1", "F3", "F4", "F5", "F6", "F7", "F8", "F9"},
                     CBMPrgGen.DiskModule.DiskImage.Directory.Take(9).Select(Function(d) d.FileName))
    End Sub

End Class
