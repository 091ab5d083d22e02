''' <summary>
''' Reads and edits a whole D64, D71 or D81 disk image held in memory as RawData. An Init method
''' sets the geometry first: sectors per track in TrackTable, plus the directory, BAM and info block
''' positions and the interleaves. CalcSector turns that geometry into byte offsets, so no offset is
''' valid until an Init has run. OpenDxx chooses the Init from the file size, and the Empty methods
''' build a blank image instead. A cBAM object tracks allocation and is written back into RawData on
''' every change, while Directory mirrors the directory chain as eight 32-byte entries per block.
''' GetNextFreeSector passes its result to SaveFile, AddDirEntry and WriteBlock through the shared
''' NextFreeTrack/NextFreeSector fields, and each changing method ends by having SaveDxx write the
''' whole array to RealFilename.
''' </summary>
Public Class cDiskImage

    ''' <summary>
    ''' OpenDxx and the Empty methods set DiskType from this enum, and DiskType is passed on to the
    ''' cBAM calls.
    ''' </summary>
    Public Enum DiskTypeEnum As Integer
        D41 = 0
        D64 = 1
        D71 = 2
        D81 = 3
    End Enum

    ''' <summary>
    ''' This is the host path that SaveDxx overwrites. OpenDxx sets it only after the size check
    ''' passes, and each Empty method sets it before saving.
    ''' </summary>
    Public RealFilename As String
    Public DiskType As DiskTypeEnum

    ''' <summary>
    ''' Indexed by track number from 1, and each element holds the sector count of that track. Index
    ''' 0 stays unused. CalcSector adds these counts up, so they must match the image layout
    ''' exactly.
    ''' </summary>
    Public TrackTable() As Byte
    ''' <summary>
    ''' Both are 0 on D64 and D71. CalcSector(0, 0) sums no tracks and returns 0, so offset 0 is
    ''' what reaches the BAM calls there.
    ''' </summary>
    Public InfoTrack As Byte
    Public InfoSector As Byte

    ''' <summary>
    ''' These hold the first directory block and the one or two BAM blocks. A BAM track of 0, as
    ''' BAMTrack2 has on D64, likewise yields offset 0.
    ''' </summary>
    Public DirTrack As Byte
    Public DirSector As Byte
    Public BAMSector1 As Byte
    Public BAMTrack1 As Byte
    Public BAMSector2 As Byte
    Public BAMTrack2 As Byte

    ''' <summary>
    ''' Tracks is the total over both sides. It is the upper limit for IsValidBlock, for
    ''' GetFreeBlocks and for the upward track search.
    ''' </summary>
    Public Tracks As Byte
    Public TracksPerSide As Byte

    Public SectorSize As Integer

    ''' <summary>
    ''' GetNextFreeSector uses DirInterleave on the directory track and DataInterleave on every
    ''' other track.
    ''' </summary>
    Public DirInterleave As Byte
    Public DataInterleave As Byte

    Public RawData() As Byte

    Public BAM As cBAM

    ''' <summary>
    ''' Always holds a multiple of 8 entries, one group per directory block. DirEntries is that
    ''' count, and it grows by 8 whenever a directory block is added.
    ''' </summary>
    Public Directory() As cDirEntry
    Public DirEntries As Integer
    ''' <summary>
    ''' A cached count from BAM.GetFreeBlocks. SaveFile checks requests against it, so each method
    ''' that changes the BAM refreshes it afterwards.
    ''' </summary>
    Public FreeBlocks As Integer

    ''' <summary>
    ''' When RealSave is False, SaveDxx does nothing. Each Init sets it True, and so does OpenDxx
    ''' even on failure. ShowMessages decides whether any MsgBox is shown.
    ''' </summary>
    Public RealSave As Boolean
    Public ShowMessages As Boolean

    Public Sub New()

        ' Bounds 0 to 80 give room for 80 tracks. This covers D71 with 35 tracks per side (up to
        ' index 70) and D81 with 40 per side (up to index 80).
        ReDim TrackTable(80)

    End Sub

    ''' <summary>
    ''' Rows 1 to 40 are filled whatever NumTracks is, and Tracks limits which of them are used. For
    ''' 35 tracks the sum is 17*21 + 7*19 + 6*18 + 5*17 = 683 sectors, times 256 is 174848 bytes,
    ''' which is the D64 size OpenDxx accepts.
    ''' </summary>
    Public Sub InitD64(Optional ByVal NumTracks As Byte = 35)
        Dim I As Integer

        For I = 1 To 17
            TrackTable(I) = 21 'Max_secnum_side1
        Next

        For I = 18 To 24
            TrackTable(I) = 19
        Next

        For I = 25 To 30
            TrackTable(I) = 18
        Next

        For I = 31 To 40
            TrackTable(I) = 17
        Next

        TracksPerSide = NumTracks
        Tracks = NumTracks

        InfoTrack = 0
        InfoSector = 0

        DirTrack = 18
        DirSector = 1
        BAMTrack1 = 18
        BAMSector1 = 0
        ' D64 has a single BAM block, so the second BAM location is left at 0/0.
        BAMTrack2 = 0
        BAMSector2 = 0

        SectorSize = 256
        DirInterleave = 3
        DataInterleave = 10

        RealSave = True
    End Sub

    ''' <summary>
    ''' Side two repeats side one shifted by NumTracks, so track 36 has 21 sectors like track 1.
    ''' With 35 tracks per side the image holds 1366 sectors, or 349696 bytes.
    ''' </summary>
    Public Sub InitD71(Optional ByVal NumTracks As Byte = 35)
        Dim I As Integer

        For I = 1 To 17
            TrackTable(I) = 21 'Max_secnum_side1
            TrackTable(I + NumTracks) = 21 'Max_secnum_side2
        Next

        For I = 18 To 24
            TrackTable(I) = 19
            TrackTable(I + NumTracks) = 19
        Next

        For I = 25 To 30
            TrackTable(I) = 18
            TrackTable(I + NumTracks) = 18
        Next

        ' Running only up to NumTracks keeps side two from overlapping itself. With fewer than 31
        ' tracks this loop is skipped.
        For I = 31 To NumTracks
            TrackTable(I) = 17
            TrackTable(I + NumTracks) = 17
        Next

        TracksPerSide = NumTracks
        Tracks = CByte(NumTracks * 2)

        InfoTrack = 0
        InfoSector = 0
        DirTrack = 18
        DirSector = 1
        BAMTrack1 = 18
        BAMSector1 = 0
        ' Track 53 is 18 + 35, the side-two counterpart of the directory track when there are 35
        ' tracks per side. This value is fixed and does not follow NumTracks.
        BAMTrack2 = 53
        BAMSector2 = 0

        SectorSize = 256
        DirInterleave = 3
        DataInterleave = 6

        RealSave = True
    End Sub

    ''' <summary>
    ''' Every track has 40 sectors. Two sides of 40 tracks give 3200 sectors, or 819200 bytes, the
    ''' size OpenDxx maps to D81.
    ''' </summary>
    Public Sub InitD81(Optional ByVal NumTracks As Byte = 40)
        Dim I As Integer

        For I = 1 To 40
            TrackTable(I) = 40
            TrackTable(I + NumTracks) = 40
        Next

        TracksPerSide = NumTracks
        Tracks = CByte(NumTracks * 2)

        ' On D81 the info block, both BAM blocks and the first directory block all lie on track
        ' 40, at sectors 0, 1, 2 and 3.
        InfoTrack = 40
        InfoSector = 0

        DirTrack = 40
        DirSector = 3
        BAMTrack1 = 40
        BAMSector1 = 1
        BAMTrack2 = 40
        BAMSector2 = 2

        SectorSize = 256
        ' An interleave of 1 makes both searches on D81 try the very next sector first.
        DirInterleave = 1
        DataInterleave = 1

        RealSave = True
    End Sub

    ''' <summary>
    ''' Returns False when the file is missing or its size matches no known layout. RawData and the
    ''' current geometry then stay as they were.
    ''' </summary>
    Public Function OpenDxx(ByVal FName As String) As Boolean
        Dim result As Boolean

        result = False
        If System.IO.File.Exists(FName) Then

            result = True
            ' RawData is replaced only once the size is accepted.
            Dim FileData() As Byte = System.IO.File.ReadAllBytes(FName)

            ' GetUpperBound is the length minus 1, so each case matches an exact file length. Any
            ' other size falls to Case Else.
            Select Case FileData.GetUpperBound(0)
                Case 174847
                    DiskType = cDiskImage.DiskTypeEnum.D64
                    Call InitD64(35)
                Case 349695
                    DiskType = cDiskImage.DiskTypeEnum.D71
                    Call InitD71(35)
                Case 819199
                    DiskType = cDiskImage.DiskTypeEnum.D81
                    Call InitD81(40)
                Case Else
                    If ShowMessages Then
                        MsgBox("Unsupported filesize...")
                    End If
                    result = False
            End Select

            If result Then
                RawData = FileData
                RealFilename = FName

                ' A new cBAM is built from the new RawData, using offsets taken from the geometry
                ' the matching Init just set.
                BAM = New cBAM
                BAM.InitBAM(RawData,
           CalcSector(BAMTrack1, BAMSector1) * SectorSize,
           CalcSector(BAMTrack2, BAMSector2) * SectorSize,
           TrackTable,
           DiskType,
           CalcSector(InfoTrack, InfoSector) * SectorSize)

                ' Both the free count and the directory are read only after RawData, the geometry
                ' and the BAM are all in place.
                FreeBlocks = BAM.GetFreeBlocks(Tracks)
                Call ReadDirectory()

            End If
        End If
        RealSave = True
        Return result
    End Function

    ''' <summary>
    ''' Tries to open the file for exclusive read and write. Any exception, for example a lock held
    ''' by another process, counts as in use. A file that does not exist counts as not in use, so
    ''' SaveDxx goes on to create it.
    ''' </summary>
    Private Function FileInUse(ByVal sFile As String) As Boolean

        Dim Result As Boolean = False
        If System.IO.File.Exists(sFile) Then

            Try
                Dim FilNum As Integer
                FilNum = FreeFile()
                FileOpen(FilNum, sFile, OpenMode.Binary, OpenAccess.ReadWrite,
                      OpenShare.LockReadWrite)
                FileClose(FilNum)
            Catch
                Result = True
            End Try
        End If
        Return Result
    End Function


    ''' <summary>
    ''' Writes the whole image in one call. No partial writes are made.
    ''' </summary>
    Public Sub SaveDxx()

        If RealSave Then
            If FileInUse(RealFilename) Then
                If ShowMessages Then
                    MsgBox("Can not open " + RealFilename + " for write access!" + vbNewLine + "Changes not saved to diskimage!", MsgBoxStyle.Critical)
                End If
            Else
                ' Exceptions from WriteAllBytes are not caught here, so they reach the caller.
                System.IO.File.WriteAllBytes(RealFilename, RawData)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a zero-filled 174848-byte D64 and lets cBAM lay out an empty BAM. It then marks 18/0
    ''' and 18/1 used, reads back the single directory block and writes the new file.
    ''' </summary>
    Public Sub EmptyD64(ByVal FName As String, ByVal szDiskName As String)

        Call InitD64(35)
        DiskType = cDiskImage.DiskTypeEnum.D64
        RealFilename = FName
        ReDim RawData(174847) 'D64 Image
        BAM = New cBAM
        BAM.EmptyBAM(DirTrack, DirSector, TrackTable, False, cDiskImage.DiskTypeEnum.D64, szDiskName)
        ' Each OccupySector call also rewrites the BAM into RawData, which is why this method
        ' needs no separate SaveBAM.
        OccupySector(BAMTrack1, BAMSector1)
        OccupySector(DirTrack, DirSector)

        Call ReadDirectory()
        FreeBlocks = BAM.GetFreeBlocks(Tracks)

        Call SaveDxx()

    End Sub

    ''' <summary>
    ''' Same sequence as EmptyD64, but it also reserves all sectors of the second BAM track and
    ''' writes both BAM blocks explicitly.
    ''' </summary>
    Public Sub EmptyD71(ByVal FName As String, ByVal szDiskName As String)

        Dim I As Integer

        Call InitD71(35)
        DiskType = cDiskImage.DiskTypeEnum.D71
        RealFilename = FName
        ReDim RawData(349695) 'D71 Image
        BAM = New cBAM
        BAM.EmptyBAM(DirTrack, DirSector, TrackTable, True, cDiskImage.DiskTypeEnum.D71, szDiskName)
        OccupySector(BAMTrack1, BAMSector1)
        ' TrackTable(53) is 19, so sectors 0 to 18 of track 53 are all marked used. No file can
        ' then land on that track.
        For I = 0 To TrackTable(BAMTrack2) - 1
            OccupySector(BAMTrack2, I)
        Next
        OccupySector(DirTrack, DirSector)

        BAM.SaveBAM(RawData,
           CalcSector(BAMTrack1, BAMSector1) * SectorSize,
           CalcSector(BAMTrack2, BAMSector2) * SectorSize,
           TrackTable,
           cDiskImage.DiskTypeEnum.D71)

        Call ReadDirectory()
        FreeBlocks = BAM.GetFreeBlocks(Tracks)

        Call SaveDxx()

    End Sub

    ''' <summary>
    ''' Same sequence for D81, reserving 40/3, 40/1, 40/2 and 40/0.
    ''' </summary>
    Public Sub EmptyD81(ByVal FName As String, ByVal szDiskName As String)

        Call InitD81(40)
        DiskType = cDiskImage.DiskTypeEnum.D81
        RealFilename = FName
        ReDim RawData(819199) 'D81 Image
        BAM = New cBAM
        BAM.EmptyBAM(DirTrack, DirSector, TrackTable, True, cDiskImage.DiskTypeEnum.D81, szDiskName)
        OccupySector(DirTrack, DirSector)
        OccupySector(BAMTrack1, BAMSector1)
        OccupySector(BAMTrack2, BAMSector2)
        OccupySector(InfoTrack, InfoSector)

        ' Only this call passes the info block offset, which is CalcSector(40, 0) = 39 * 40 = 1560
        ' blocks, times 256 = 399360. OccupySector's own SaveBAM calls leave that argument out.
        BAM.SaveBAM(RawData,
           CalcSector(BAMTrack1, BAMSector1) * SectorSize,
           CalcSector(BAMTrack2, BAMSector2) * SectorSize,
           TrackTable,
           cDiskImage.DiskTypeEnum.D81,
           CalcSector(InfoTrack, InfoSector) * SectorSize)

        Call ReadDirectory()
        FreeBlocks = BAM.GetFreeBlocks(Tracks)

        Call SaveDxx()

    End Sub

    ''' <summary>
    ''' Chain walks use this check to stop on a corrupt link. The track must lie within 1 to Tracks
    ''' and inside TrackTable, the sector must be below that track's count, and the whole block must
    ''' fit in RawData. For example, 18/19 fails on D64 because track 18 has 19 sectors, numbered 0
    ''' to 18.
    ''' </summary>
    Private Function IsValidBlock(ByVal Track As Integer, ByVal Sector As Integer) As Boolean
        If Track < 1 OrElse Track > Tracks OrElse Track > TrackTable.GetUpperBound(0) Then
            Return False
        End If
        If Sector < 0 OrElse Sector >= TrackTable(Track) Then
            Return False
        End If
        Return (CalcSector(Track, Sector) + 1) * SectorSize <= RawData.Length
    End Function

    ''' <summary>
    ''' Returns the linear block number: the sector counts of all earlier tracks plus Sector.
    ''' Multiplying by SectorSize gives the byte offset. On D64, 18/0 gives 17 * 21 = 357, so the
    ''' block starts at byte 91392. No range check is done here.
    ''' </summary>
    Public Function CalcSector(ByVal Track As Integer, ByVal Sector As Integer) As Integer
        Dim Result As Integer
        Dim I As Integer
        Result = 0
        For I = 1 To Track - 1
            Result = Result + TrackTable(I)
        Next
        Result = Result + Sector
        Return Result
    End Function

    ''' <summary>
    ''' Rebuilds Directory from nothing by following the directory chain. Each block yields eight
    ''' entries at 32-byte steps, and the link to the next block is taken from the block's first
    ''' entry. Sizes and track lists are filled in through SetSizes as each entry is read.
    ''' </summary>
    Public Sub ReadDirectory()

        Dim Sector As Integer
        Dim Track As Integer
        Dim J As Integer

        ReDim Directory(7)
        For J = 0 To 7
            Directory(J) = New cDirEntry
            Directory(J).Clear()
        Next

        Sector = 0
        Track = DirTrack
        ' In this method, Sector counts entries and J holds the sector number within the track.
        J = DirSector
        Do
            Directory(Sector).InitEntry(RawData, CalcSector(Track, J) * SectorSize)
            SetSizes(Sector)
            For I As Integer = 1 To 7
                Directory(Sector + I).InitEntry(RawData, CalcSector(Track, J) * SectorSize + (I * 32))
                SetSizes(Sector + I)
            Next
            Track = Directory(Sector).LinkTrack
            J = Directory(Sector).LinkSector

            Sector = Sector + 8
            ' Sector \ 8 is the number of blocks read so far. Capping it at the image's block
            ' count ends a chain that loops back on itself. An invalid link is set to 0 in memory,
            ' so SaveDirectory stops at the same block later.
            If Track <> 0 AndAlso (Sector \ 8 >= RawData.Length \ SectorSize OrElse Not IsValidBlock(Track, J)) Then
                Directory(Sector - 8).LinkTrack = 0
                Track = 0
            End If
            If Track <> 0 Then
                ReDim Preserve Directory(Sector + 7)
                For I As Integer = 0 To 7
                    Directory(Sector + I) = New cDirEntry
                    Directory(Sector + I).Clear()
                Next
            End If
        Loop While Track <> 0
        ' For a chain of two blocks, Sector ends at 16, so DirEntries is 16 and Directory runs
        ' from 0 to 15.
        DirEntries = Sector
    End Sub

    ''' <summary>
    ''' Walks the same chain as ReadDirectory, but takes its links from the in-memory entries. A
    ''' block that AddDirEntry or SaveFile linked in is therefore written too. It stops after
    ''' DirEntries entries, and it only writes to RawData.
    ''' </summary>
    Public Sub SaveDirectory()

        Dim Sector As Integer
        Dim Track As Integer
        Dim J As Integer

        Sector = 0
        Track = DirTrack
        J = DirSector
        Do
            Directory(Sector).Save(RawData, CalcSector(Track, J) * SectorSize)

            For I As Integer = 1 To 7
                Directory(Sector + I).Save(RawData, CalcSector(Track, J) * SectorSize + (I * 32))
            Next

            Track = Directory(Sector).LinkTrack
            J = Directory(Sector).LinkSector
            Sector = Sector + 8
        Loop While Sector < DirEntries

    End Sub

    Public Sub ChangeName(ByVal Nr As Integer, ByVal NewName As String)
        If (Nr >= 0) And (Nr < DirEntries) Then
            ' The name is cut to 16 characters before it is stored.
            If (NewName.Length > 16) Then
                NewName = NewName.Substring(0, 16)
            End If
            Directory(Nr).FileName = NewName
            Call SaveDirectory()
            Call SaveDxx()
        End If
    End Sub

    ''' <summary>
    ''' Fields are copied one by one, so a field added to cDirEntry has to be added to all three
    ''' groups or it stays with its slot. The link to the next directory block stays with its slot.
    ''' </summary>
    Public Sub SwapDirEntries(ByVal Nr1 As Integer, ByVal Nr2 As Integer)
        Dim tmpEntry As New cDirEntry

        ' The check is against DirEntries rather than a single block, so two entries in different
        ' directory blocks can be swapped.
        If ((Nr1 >= 0) And (Nr2 >= 0) And (Nr1 < DirEntries) And (Nr2 < DirEntries)) Then
            tmpEntry.FileType = Directory(Nr1).FileType
            tmpEntry.FileLocked = Directory(Nr1).FileLocked
            tmpEntry.FileScratched = Directory(Nr1).FileScratched
            tmpEntry.FirstTrack = Directory(Nr1).FirstTrack
            tmpEntry.FirstSector = Directory(Nr1).FirstSector
            tmpEntry.FileName = Directory(Nr1).FileName
            tmpEntry.FirstTrackSS = Directory(Nr1).FirstTrackSS
            tmpEntry.FirstSectorSS = Directory(Nr1).FirstSectorSS
            tmpEntry.RelRecords = Directory(Nr1).RelRecords
            tmpEntry.FileSize = Directory(Nr1).FileSize
            tmpEntry.NumBlocks = Directory(Nr1).NumBlocks
            tmpEntry.NumBytes = Directory(Nr1).NumBytes
            tmpEntry.TrackList = Directory(Nr1).TrackList

            Directory(Nr1).FileType = Directory(Nr2).FileType
            Directory(Nr1).FileLocked = Directory(Nr2).FileLocked
            Directory(Nr1).FileScratched = Directory(Nr2).FileScratched
            Directory(Nr1).FirstTrack = Directory(Nr2).FirstTrack
            Directory(Nr1).FirstSector = Directory(Nr2).FirstSector
            Directory(Nr1).FileName = Directory(Nr2).FileName
            Directory(Nr1).FirstTrackSS = Directory(Nr2).FirstTrackSS
            Directory(Nr1).FirstSectorSS = Directory(Nr2).FirstSectorSS
            Directory(Nr1).RelRecords = Directory(Nr2).RelRecords
            Directory(Nr1).FileSize = Directory(Nr2).FileSize
            Directory(Nr1).NumBlocks = Directory(Nr2).NumBlocks
            Directory(Nr1).NumBytes = Directory(Nr2).NumBytes
            Directory(Nr1).TrackList = Directory(Nr2).TrackList

            Directory(Nr2).FileType = tmpEntry.FileType
            Directory(Nr2).FileLocked = tmpEntry.FileLocked
            Directory(Nr2).FileScratched = tmpEntry.FileScratched
            Directory(Nr2).FirstTrack = tmpEntry.FirstTrack
            Directory(Nr2).FirstSector = tmpEntry.FirstSector
            Directory(Nr2).FileName = tmpEntry.FileName
            Directory(Nr2).FirstTrackSS = tmpEntry.FirstTrackSS
            Directory(Nr2).FirstSectorSS = tmpEntry.FirstSectorSS
            Directory(Nr2).RelRecords = tmpEntry.RelRecords
            Directory(Nr2).FileSize = tmpEntry.FileSize
            Directory(Nr2).NumBlocks = tmpEntry.NumBlocks
            Directory(Nr2).NumBytes = tmpEntry.NumBytes
            Directory(Nr2).TrackList = tmpEntry.TrackList

            ' Each slot is written back to its own block, so the two files trade places in the
            ' listing, and the image is then saved.
            Call SaveDirectory()
            Call SaveDxx()
        End If

    End Sub

    ''' <summary>
    ''' Returns the first exact match among the entries that are not scratched, or -1 when
    ''' none.
    ''' </summary>
    Public Function FindFile(ByVal FName As String) As Integer
        Dim Result As Integer
        Dim I As Integer
        Result = -1

        ' The scan stops at the first match, so when two live entries share a name the lower slot
        ' wins.
        For I = 0 To Directory.Length - 1
            If Directory(I).FileName = FName AndAlso Not Directory(I).FileScratched Then
                Result = I
                Exit For
            End If
        Next
        Return Result
    End Function
    Public Function GetFile(ByVal FName As String) As Byte()

        Dim Result() As Byte
        Dim DirEntry As Integer
        ' A name that is not found returns this one-element array.
        ReDim Result(0)
        Dim TestTrack As Byte
        Dim TestSector As Byte
        Dim TestSectorPos As Integer

        DirEntry = FindFile(FName)
        If DirEntry >= 0 Then
            TestTrack = Directory(DirEntry).FirstTrack
            TestSector = Directory(DirEntry).FirstSector
            Dim BufferPos As Integer = 0
            Dim DataLen As Integer = 0
            Dim BlocksRead As Integer = 0
            ' A chain cannot have more blocks than the image holds. This cap ends a looping chain,
            ' and an invalid link ends the walk with the data read so far.
            Dim MaxBlocks As Integer = RawData.Length \ SectorSize

            Dim Finished As Boolean = False
            Dim I As Integer
            Do While Not Finished
                If BlocksRead >= MaxBlocks OrElse Not IsValidBlock(TestTrack, TestSector) Then
                    Exit Do
                End If
                BlocksRead = BlocksRead + 1
                TestSectorPos = CalcSector(TestTrack, TestSector) * SectorSize
                ' The first two bytes of each block are read as the next track and sector. A track
                ' of 0 marks the last block, and its second byte gives the index of the last used
                ' byte.
                TestTrack = RawData(TestSectorPos)
                TestSector = RawData(TestSectorPos + 1)
                If TestTrack > 0 Then
                    DataLen = DataLen + 254
                    ' A full block adds 254 data bytes. ReDim gives one spare element at the end,
                    ' which the next block overwrites.
                    ReDim Preserve Result(DataLen)

                    For I = 0 To 253
                        Result(BufferPos + I) = RawData(TestSectorPos + 2 + I)
                    Next
                    BufferPos = BufferPos + 254
                Else
                    ' For a single last block whose byte 1 is 101, LastLen is 101 and DataLen is
                    ' 99, so Result has 100 elements and bytes 2 to 101 are copied. Math.Max keeps
                    ' the copy count from going negative when byte 1 is 0 or 1.
                    Dim LastLen As Integer = Math.Max(CInt(RawData(TestSectorPos + 1)), 1)
                    DataLen = DataLen + LastLen - 2
                    ReDim Preserve Result(DataLen)
                    For I = 0 To LastLen - 2
                        Result(BufferPos + I) = RawData(TestSectorPos + 2 + I)
                    Next
                    Finished = True
                End If
            Loop


        End If

        Return Result

    End Function

    ''' <summary>
    ''' Returns False when GetFile yields nothing or the host write throws.
    ''' </summary>
    Public Function CopyToHost(ByVal OrgName As String, ByVal HostName As String) As Boolean

        Dim Result As Boolean
        Dim Data() As Byte

        Result = True

        Data = GetFile(OrgName)
        If Data.Length = 0 Then
            Result = False
        Else
            Try
                System.IO.File.WriteAllBytes(HostName, Data)
            Catch ex As Exception
                Result = False
            End Try
        End If

        Return Result

    End Function

    Public Function CopyToDisk(ByVal OrgName As String, ByVal HostName As String) As Boolean
        Dim Result As Boolean
        Dim Data() As Byte

        ' A .PRG extension is removed in any letter case before the name goes onto the disk.
        If System.IO.Path.GetExtension(OrgName).ToUpper = ".PRG" Then
            OrgName = OrgName.Substring(0, OrgName.Length - 4)
        End If

        Result = True
        ' ReadAllBytes is outside any Try, so a missing or locked host file throws to the caller.
        Data = System.IO.File.ReadAllBytes(HostName)

        If Data.Length = 0 Then
            Result = False
        Else

            ' The data is stored with file type 2. An existing live file of the same name is
            ' overwritten in place.
            Result = SaveFile(OrgName, Data, 2)

        End If

        Return Result

    End Function

    ''' <summary>
    ''' Claims the first scratched slot for FName as an empty entry, with type 0 and no data blocks.
    ''' If every block is full, it links in a new directory block. It returns False only when the
    ''' directory track has no free sector, and it writes to RawData without calling SaveDxx.
    ''' </summary>
    Public Function AddDirEntry(ByVal FName As String) As Boolean
        Dim Result As Boolean
        Dim DirEntry As Integer

        Dim Track As Byte
        Dim Sector As Byte
        Dim NewTrack As Byte
        Dim NewSector As Byte
        Dim Entry As Integer
        Dim Occupied As Boolean
        Dim Cancel As Boolean

        Result = True
        DirEntry = 0
        ' Track and Sector follow the chain, so a new block is sought DirInterleave sectors after
        ' the last one. On D64, after 18/1 the first candidate is 18/4.
        Track = DirTrack
        Sector = DirSector
        Occupied = False
        Cancel = False

        Do
            NewTrack = Directory(DirEntry).LinkTrack
            NewSector = Directory(DirEntry).LinkSector

            If Directory(DirEntry).FileScratched Then
                Entry = DirEntry
                Occupied = True
            ElseIf Directory(DirEntry + 1).FileScratched Then
                Entry = DirEntry + 1
                Occupied = True
            ElseIf Directory(DirEntry + 2).FileScratched Then
                Entry = DirEntry + 2
                Occupied = True
            ElseIf Directory(DirEntry + 3).FileScratched Then
                Entry = DirEntry + 3
                Occupied = True
            ElseIf Directory(DirEntry + 4).FileScratched Then
                Entry = DirEntry + 4
                Occupied = True
            ElseIf Directory(DirEntry + 5).FileScratched Then
                Entry = DirEntry + 5
                Occupied = True
            ElseIf Directory(DirEntry + 6).FileScratched Then
                Entry = DirEntry + 6
                Occupied = True
            ElseIf Directory(DirEntry + 7).FileScratched Then
                Entry = DirEntry + 7
                Occupied = True
            End If
            If Not Occupied Then 'If Occupied Then ist zu umständlich
                If NewTrack = 0 Then
                    If GetNextFreeSector(Track, Sector) Then

                        ' The full block's link points at the new block. Both the new sector and
                        ' the grown array are recorded before the slot is reused.
                        Directory(DirEntry).LinkTrack = NextFreeTrack
                        Directory(DirEntry).LinkSector = NextFreeSector
                        OccupySector(NextFreeTrack, NextFreeSector)
                        DirEntry = DirEntry + 8
                        DirEntries = DirEntries + 8
                        ReDim Preserve Directory(DirEntry + 7)
                        For I As Integer = 0 To 7
                            Directory(DirEntry + I) = New cDirEntry
                            Directory(DirEntry + I).Clear()
                        Next
                        Entry = DirEntry
                        Occupied = True

                    Else
                        Cancel = True
                        Result = False
                        Entry = -1
                    End If
                Else
                    DirEntry = DirEntry + 8
                    Track = NewTrack
                    Sector = NewSector
                End If
            End If
        Loop While Not (Occupied Or Cancel)

        If Occupied And Not Cancel Then
            Directory(Entry).FileType = 0
            Directory(Entry).FileScratched = False
            Directory(Entry).FileLocked = False
            Directory(Entry).FileSize = 0
            Directory(Entry).FileName = FName
            Directory(Entry).FileSize = 0
            Directory(Entry).FirstTrack = 0
            Directory(Entry).FirstSector = 0
            Call SaveDirectory()
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Frees each block of the file's chain in the BAM and flags the entry scratched, with file
    ''' type 0 as DOS leaves it. The data bytes stay in the image.
    ''' </summary>
    Public Function DelFile(ByVal FName As String) As Boolean
        Dim Result As Boolean
        Dim DirEntry As Integer

        Dim DelTrack As Integer
        Dim DelSector As Integer

        Dim NextTrack As Integer
        Dim NextSector As Integer

        Dim SectorPos As Integer

        Result = True

        DirEntry = FindFile(FName)
        If DirEntry = -1 Then
            Result = False
        Else
            DelTrack = Directory(DirEntry).FirstTrack
            DelSector = Directory(DirEntry).FirstSector

            Dim DelSteps As Integer = 0
            ' The walk stops at a zero link, at an invalid block, or after as many steps as the
            ' image has blocks. Each FreeSector call also rewrites the BAM into RawData.
            Do While DelTrack <> 0 AndAlso IsValidBlock(DelTrack, DelSector) AndAlso DelSteps < RawData.Length \ SectorSize
                DelSteps = DelSteps + 1
                SectorPos = CalcSector(DelTrack, DelSector) * SectorSize
                FreeSector(DelTrack, DelSector)
                NextTrack = RawData(SectorPos)
                NextSector = RawData(SectorPos + 1)
                DelTrack = NextTrack
                DelSector = NextSector
            Loop
            Directory(DirEntry).FileScratched = True
            Directory(DirEntry).FileType = 0

            Call SaveDirectory()

            ' FreeBlocks is refreshed before saving, so the next SaveFile sees the blocks just
            ' freed.
            FreeBlocks = BAM.GetFreeBlocks(Tracks)

            Call SaveDxx()
        End If
        Return Result


    End Function

    ''' <summary>
    ''' Walks the entry's chain as GetFile does, but only counts. Blocks is the number of blocks.
    ''' NumBytes adds 254 per full block, then byte 1 minus 2 for the last one. TrackList starts
    ''' with the first block and appends every link read: 17/0 to 17/10 to end gives
    ''' 17/0|17/10|0/101, 2 blocks and 254 + 99 = 353.
    ''' </summary>
    Public Sub SetSizes(ByVal Entry As Integer)
        Dim TestTrack As Byte
        Dim TestSector As Byte
        Dim TestSectorPos As Integer
        Dim DataLen As Integer
        Dim Blocks As Integer
        Dim TL As String

        ' A scratched entry reports 0 blocks, 0 bytes and an empty track list.
        If Directory(Entry).FileScratched Then
            Blocks = 0
            DataLen = 0
            TL = ""

        Else
            TL = ""

            TestTrack = Directory(Entry).FirstTrack
            TestSector = Directory(Entry).FirstSector

            TL = TestTrack.ToString + "/" + TestSector.ToString

            DataLen = 0
            Blocks = 0
            Dim MaxBlocks As Integer = RawData.Length \ SectorSize
            Dim Finished As Boolean = False
            Do While Not Finished
                ' The same cap and validity check as GetFile keep a looping or broken chain from
                ' running on.
                If Blocks >= MaxBlocks OrElse Not IsValidBlock(TestTrack, TestSector) Then
                    Exit Do
                End If
                TestSectorPos = CalcSector(TestTrack, TestSector) * SectorSize
                TestTrack = RawData(TestSectorPos)
                TestSector = RawData(TestSectorPos + 1)
                TL = TL + "|" + TestTrack.ToString + "/" + TestSector.ToString
                Blocks = Blocks + 1

                If TestTrack > 0 Then
                    DataLen = DataLen + 254
                Else
                    DataLen = DataLen + RawData(TestSectorPos + 1) - 2
                    Finished = True
                End If
            Loop
        End If

        Directory(Entry).NumBlocks = Blocks
        Directory(Entry).NumBytes = DataLen
        Directory(Entry).TrackList = TL

    End Sub

    ''' <summary>
    ''' Count below 254 marks the last block: link track 0 and byte 1 set to Count + 1, the index of
    ''' its last data byte. Otherwise
    ''' bytes 0-1 take NextFreeTrack/NextFreeSector, which the caller has to set first. Data
    ''' goes to bytes 2 to Count + 1 of the block.
    ''' </summary>
    Public Sub WriteBlock(ByVal Data() As Byte, ByVal Offset As Integer, ByVal Count As Integer, ByVal Track As Integer, ByVal Sector As Integer)
        Dim SectorPos As Integer
        SectorPos = CalcSector(Track, Sector) * SectorSize
        ' SaveFile passes exactly 254 for each block that is followed by more data, and that case
        ' takes the else branch.
        If Count < 254 Then
            RawData(SectorPos) = 0
            RawData(SectorPos + 1) = CByte(Count + 1)
        Else
            RawData(SectorPos) = NextFreeTrack
            RawData(SectorPos + 1) = NextFreeSector
        End If

        For I As Integer = 0 To Count - 1
            RawData(SectorPos + 2 + I) = Data(Offset + I)
        Next

    End Sub

    ''' <summary>
    ''' Writes Data under FName. If a live entry has that name, its old chain is reused block by
    ''' block and any surplus is freed; otherwise a slot is found or a directory block added, and a
    ''' fresh chain is allocated. The directory, BAM, free count and host file are all updated at
    ''' the end.
    ''' </summary>
    Public Function SaveFile(ByVal FName As String, ByVal Data() As Byte, ByVal FileType As Byte) As Boolean

        Dim Result As Boolean
        Dim Entry As Integer
        Dim Created As Boolean

        Dim Track As Byte
        Dim Sector As Byte
        Dim NewTrack As Byte
        Dim NewSector As Byte
        Dim Entry1 As Integer
        Dim Occupied As Boolean
        Dim Cancel As Boolean
        Dim Finished As Boolean
        Dim SaveTrack As Byte
        Dim SaveSector As Byte

        Dim BlocksNeeded As Integer
        Dim BufferPos As Integer
        Dim SectorPos As Integer

        BufferPos = Data.GetUpperBound(0)
        ' The slash here is floating-point division, and Int rounds down. A 300-byte file has
        ' upper bound 299, and (299 + 253) / 254 = 2.17, giving 2 blocks.
        BlocksNeeded = Int((BufferPos + 253) / 254)
        ' The check uses the cached FreeBlocks and does not count blocks an existing file would
        ' release.
        If BlocksNeeded > FreeBlocks Then
            If ShowMessages Then
                MsgBox("Not enough free blocks!" + vbNewLine + BlocksNeeded.ToString + " needed, " + FreeBlocks.ToString + " available!", MsgBoxStyle.Critical)
            End If
            Result = False
        Else

            Result = True
            Occupied = False
            Created = False
            Entry = -1
            ' Only live entries match here, as in FindFile.
            For I As Integer = 0 To DirEntries - 1
                If Not Directory(I).FileScratched Then
                    If Directory(I).FileName = FName Then
                        Entry = I
                        Occupied = True
                        Exit For
                    End If
                End If
            Next

            ' This search for a slot matches AddDirEntry, except that a new directory block also
            ' gets link 0/255 written into its first two bytes.
            If Not Occupied Then
                Created = True
                Entry1 = 0
                Track = DirTrack
                Sector = DirSector
                Occupied = False
                Cancel = False

                Do
                    NewTrack = Directory(Entry1).LinkTrack
                    NewSector = Directory(Entry1).LinkSector

                    If Directory(Entry1).FileScratched Then
                        Entry = Entry1
                        Occupied = True
                    Else

                        For I As Integer = 1 To 7
                            If Directory(Entry1 + I).FileScratched Then
                                Entry = Entry1 + I
                                Occupied = True
                                Exit For
                            End If
                        Next

                    End If
                    If Not Occupied Then 'If Occupied Then ist zu umständlich
                        If NewTrack = 0 Then
                            If GetNextFreeSector(Track, Sector) Then

                                Directory(Entry1).LinkTrack = NextFreeTrack
                                Directory(Entry1).LinkSector = NextFreeSector
                                OccupySector(NextFreeTrack, NextFreeSector)
                                SectorPos = CalcSector(NextFreeTrack, NextFreeSector) * SectorSize
                                RawData(SectorPos) = 0
                                RawData(SectorPos + 1) = 255

                                Entry1 = Entry1 + 8
                                DirEntries = DirEntries + 8
                                ReDim Preserve Directory(Entry1 + 7)

                                For I As Integer = 0 To 7
                                    Directory(Entry1 + I) = New cDirEntry
                                    Directory(Entry1 + I).Clear()
                                Next

                                Entry = Entry1
                                Occupied = True

                            Else
                                Cancel = True
                                Result = False
                                Entry = -1
                            End If
                        Else
                            Entry1 = Entry1 + 8
                            Track = NewTrack
                            Sector = NewSector
                        End If
                    End If
                Loop While Not (Occupied Or Cancel)
            End If

            If Occupied And Not Cancel Then
                If Created Then
                    Directory(Entry).FileType = FileType
                    Directory(Entry).FileScratched = False
                    Directory(Entry).FileLocked = False
                    Directory(Entry).FileSize = 0
                    Directory(Entry).FileName = FName
                    ' GetFreeSector starts on the track below the directory track. On D64 the
                    ' first candidate is 17/10, and the first block is only marked used inside the
                    ' write loop.
                    If GetFreeSector() Then
                        Directory(Entry).FirstTrack = NextFreeTrack
                        Directory(Entry).FirstSector = NextFreeSector
                    Else
                        If ShowMessages Then
                            MsgBox("Disk full!", MsgBoxStyle.Information)
                        End If
                        Result = False
                    End If
                    ' Finished set True means each further block is freshly allocated. An
                    ' overwrite starts as False so that it follows the old chain.
                    Finished = True
                Else
                    Finished = False
                End If
                Directory(Entry).FileSize = BlocksNeeded
                Call SaveDirectory()
                SaveTrack = Directory(Entry).FirstTrack
                SaveSector = Directory(Entry).FirstSector
                BufferPos = 0
                Do While BufferPos < Data.Length
                    SectorPos = CalcSector(SaveTrack, SaveSector) * SectorSize
                    ' The old link is read before WriteBlock overwrites it. That is the only way
                    ' to reach the rest of the old chain.
                    NewTrack = RawData(SectorPos)
                    NewSector = RawData(SectorPos + 1)
                    ' Marking the current block first keeps GetNextFreeSector from returning it as
                    ' the next block.
                    Call OccupySector(SaveTrack, SaveSector)
                    If (Data.Length - BufferPos) > 254 Then
                        ' Once the old chain runs out or breaks, the rest of the file switches to
                        ' fresh allocation, starting DataInterleave sectors after the current
                        ' block.
                        If (NewTrack = 0 Or Finished Or Not IsValidBlock(NewTrack, NewSector)) Then
                            Finished = True
                            Call GetNextFreeSector(SaveTrack, SaveSector)
                        Else
                            NextFreeTrack = NewTrack
                            NextFreeSector = NewSector
                        End If
                        WriteBlock(Data, BufferPos, 254, SaveTrack, SaveSector)
                        SaveTrack = NextFreeTrack
                        SaveSector = NextFreeSector
                        BufferPos = BufferPos + 254
                    Else
                        WriteBlock(Data, BufferPos, Data.Length - BufferPos, SaveTrack, SaveSector)
                        BufferPos = Data.Length
                    End If
                Loop
                Dim FreeSteps As Integer = 0
                ' This only runs for an overwrite that never ran out of old blocks.
                ' NewTrack/NewSector then hold the link of the last block written, and the rest of
                ' the old chain is freed, capped at the image's block count.
                Do While Not Finished And (NewTrack <> 0) AndAlso IsValidBlock(NewTrack, NewSector) AndAlso FreeSteps < RawData.Length \ SectorSize
                    FreeSteps = FreeSteps + 1
                    Call FreeSector(NewTrack, NewSector)
                    SectorPos = CalcSector(NewTrack, NewSector) * SectorSize
                    NewTrack = RawData(SectorPos)
                    NewSector = RawData(SectorPos + 1)
                Loop

                ' SetSizes rebuilds the sizes and track list from the chain just written. The free
                ' count is then refreshed before the save.
                SetSizes(Entry)
                FreeBlocks = BAM.GetFreeBlocks(Tracks)
                Call SaveDxx()
                Result = True
            Else
                If ShowMessages Then
                    MsgBox("Directory full!", MsgBoxStyle.Information)
                End If
                Result = False
            End If

        End If

        Return Result

    End Function

    ''' <summary>
    ''' Marks the sector used, then writes both BAM blocks back into RawData. This keeps the image
    ''' in step with every single change.
    ''' </summary>
    Public Sub OccupySector(ByVal Track As Integer, ByVal Sector As Integer)
        BAM.BAMTracks(Track).SecData(Sector) = True
        BAM.BAMTracks(Track).Encode()
        BAM.SaveBAM(RawData,
           CalcSector(BAMTrack1, BAMSector1) * SectorSize,
           CalcSector(BAMTrack2, BAMSector2) * SectorSize,
           TrackTable,
           DiskType)

    End Sub

    ''' <summary>
    ''' The opposite of OccupySector, with the same immediate rewrite of the BAM.
    ''' </summary>
    Public Sub FreeSector(ByVal Track As Integer, ByVal Sector As Integer)

        BAM.BAMTracks(Track).SecData(Sector) = False
        BAM.BAMTracks(Track).Encode()
        BAM.SaveBAM(RawData,
           CalcSector(BAMTrack1, BAMSector1) * SectorSize,
           CalcSector(BAMTrack2, BAMSector2) * SectorSize,
           TrackTable,
           DiskType)

    End Sub

    Public Function CheckTrack(ByVal Track As Integer) As Boolean
        Return BAM.BAMTracks(Track).FreeSectors > 0
    End Function

    Public Function CheckSector(ByVal Track As Integer, ByVal Sector As Integer) As Boolean
        ' Returns True when the sector is free.
        Return Not BAM.BAMTracks(Track).SecData(Sector)
    End Function

    ''' <summary>
    ''' Hold the result of the last successful search. They stay unchanged when a search fails.
    ''' WriteBlock reads them for its link bytes, so callers must set them before writing a block
    ''' that is not the last.
    ''' </summary>
    Private NextFreeTrack As Byte
    Private NextFreeSector As Byte

    Public Function GetFreeSector() As Boolean
        NextFreeTrack = 0
        NextFreeSector = 0
        ' SecSkip only affects the directory-track branch. On data tracks the search always starts
        ' at FirstSector + DataInterleave, so a D81 tries 39/1 first.
        Return GetNextFreeSector(CByte(DirTrack - 1), 0, False)
    End Function

    ''' <summary>
    ''' Returns False when nothing fits. On the directory track, the search steps by DirInterleave
    ''' and wraps. Elsewhere it finds a track with free sectors, then scans forward from the
    ''' interleave position. A result is stored in NextFreeTrack/NextFreeSector.
    ''' </summary>
    Public Function GetNextFreeSector(ByVal FirstTrack As Byte, ByVal FirstSector As Byte, Optional ByVal SecSkip As Boolean = True) As Boolean

        Dim Result As Boolean
        Dim Track As Byte
        Dim Sector As Byte
        Dim Found As Boolean
        Dim Interleave As Byte

        Dim Cancel As Boolean = False

        Track = FirstTrack
        Sector = FirstSector
        If Track = DirTrack Then
            Found = False
            Cancel = Not CheckTrack(Track)
            If Not Cancel Then
                Interleave = DirInterleave
                Do While Not Found And Not Cancel
                    If Not SecSkip Then
                        SecSkip = True
                    Else
                        ' On D64, starting from 18/1, the candidates are 4, 7, 10, 13 and 16. Then
                        ' 19 wraps to 0, and the search gives up only when a wrap lands exactly
                        ' back on FirstSector.
                        Sector = Sector + Interleave
                    End If
                    If Sector >= TrackTable(Track) Then
                        Sector = Sector - TrackTable(Track)
                        If Sector = FirstSector Then
                            Cancel = True
                        End If
                    End If
                    Found = CheckSector(Track, Sector)
                Loop
                If Found Then
                    NextFreeTrack = Track
                    NextFreeSector = Sector
                End If
            End If


        Else
            Interleave = DataInterleave
            Found = False
            Cancel = False

            Do While Not Found And Not Cancel
                Found = CheckTrack(Track)
                If Not Found Then
                    ' Tracks below DirTrack are searched downwards to track 1. The search then
                    ' jumps to the track after DirTrack (19 on D64 and D71, 41 on D81) and
                    ' goes upwards until it passes Tracks.
                    If Track < DirTrack Then
                        Track = CByte(Track - 1)
                        If Track = 0 Then Track = CByte(DirTrack + 1)
                    Else
                        Track = CByte(Track + 1)
                        If Track > Tracks Then
                            Cancel = True
                        End If
                    End If
                End If
            Loop

            If Not Cancel Then
                Found = False
                ' Sector still holds FirstSector even if the loop above moved to another track. An
                ' offset past the track's end restarts at 0.
                Sector = Sector + Interleave
                If Sector >= TrackTable(Track) Then
                    Sector = 0
                End If
                ' This scan has no cancel of its own. It relies on CheckTrack having reported a
                ' free sector on this track and moves forward one sector at a time, wrapping to 0.
                Do While Not Found And Not Cancel
                    Found = CheckSector(Track, Sector)
                    If Not Found Then
                        Sector = CByte(Sector + 1)
                        If Sector >= TrackTable(Track) Then Sector = 0
                    End If
                Loop

                If Found Then
                    NextFreeTrack = Track
                    NextFreeSector = Sector
                End If
            End If
        End If
        Result = Not Cancel
        Return Result

    End Function

End Class
