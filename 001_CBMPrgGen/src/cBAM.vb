''' <summary>
''' Holds a disk's block-availability map in memory. InitBAM copies raw sector bytes into BAMData,
''' and for D81 also into InfoData, then pulls the header fields out as strings and builds one
''' cBAMTrack per track. EmptyBAM builds the same state for a blank disk, and SaveBAM writes the
''' header fields and re-encoded tracks back into a caller-supplied sector buffer. D81 uses a
''' separate info sector plus two 256-byte map halves with six bytes per track; other types use one
''' map sector, or two when double-sided, with four bytes per track. GetFreeBlocks, Map and SaveBAM
''' read the track objects, so InitBAM or EmptyBAM must run first; SecTab is indexed by track number
''' and gives each track's sector count.
''' </summary>
Public Class cBAM

    ''' <summary>
    ''' Up to two 256-byte map sectors stored back to back; the upper half is only used for D81 and
    ''' double-sided images.
    ''' </summary>
    Public BAMData(512) As Byte
    ''' <summary>
    ''' Mirrors the D81 header sector; other disk types keep their header fields inside BAMData
    ''' instead.
    ''' </summary>
    Public InfoData(256) As Byte
    Public DirTrack As Byte
    Public DirSector As Byte
    Public DoubleSided As Boolean
    Public DOSVersion As String
    Public Filler As String
    Public DiskName As String
    Public DiskID As String
    Public DOSVersionType As String

    ''' <summary>
    ''' Indexed by track number from 1, so index 0 is never filled. Tracks 41 to 80 on D81, and 36
    ''' to 70 on double-sided images, hold the second side.
    ''' </summary>
    Public BAMTracks(80) As cBAMTrack

    ''' <summary>
    ''' Remembered so Map knows how many tracks make up one side.
    ''' </summary>
    Private DType As cDiskImage.DiskTypeEnum

    ''' <summary>
    ''' SecOff1 and SecOff2 are the offsets of the first and second map halves inside Sector, and
    ''' InfoSecOff is only read for D81. SecTab needs an entry for every track that gets created.
    ''' </summary>
    Public Sub InitBAM(ByVal Sector() As Byte, ByVal SecOff1 As Integer, ByVal SecOff2 As Integer, ByVal SecTab() As Byte, ByVal DiskType As cDiskImage.DiskTypeEnum, Optional ByVal InfoSecOff As Integer = 0)

        DType = DiskType

        If DiskType = cDiskImage.DiskTypeEnum.D81 Then

            For c = 0 To 255
                InfoData(c) = Sector(InfoSecOff + c)
            Next


            For c = 0 To 255
                BAMData(c) = Sector(c + SecOff1)
            Next

            For c = 0 To 255
                BAMData(c + 256) = Sector(c + SecOff2)
            Next

            DoubleSided = True

            ' D81 header fields come from the info sector: directory link at 0 and 1, name at 4 to
            ' 19, ID at 22 and 23, and DOS version at 25 and 26.
            DirTrack = InfoData(0)
            DirSector = InfoData(1)
            DOSVersionType = Chr(InfoData(2))

            DiskName = ""
            For c = 4 To 19
                DiskName &= Chr(InfoData(c))
            Next

            DiskID = Chr(InfoData(22)) & Chr(InfoData(23))
            Filler = Chr(InfoData(24))
            DOSVersion = Chr(InfoData(25)) & Chr(InfoData(26))

            ' Each D81 track entry is six bytes starting at offset 16: track 1 is at 16, track 2
            ' at 22 and track 40 at 250. The same offset plus 256 gives track c+40, which reuses
            ' SecTab(c) for its sector count.
            For c = 1 To 40

                BAMTracks(c) = New cBAMTrack()
                BAMTracks(c).InitTrack(BAMData, 16 + (c - 1) * 6, 0, SecTab(c))

                BAMTracks(c + 40) = New cBAMTrack()
                BAMTracks(c + 40).InitTrack(BAMData, 16 + (c - 1) * 6 + 256, 0, SecTab(c))

            Next
            Exit Sub

        End If

        For c = 0 To 255
            BAMData(c) = Sector(c + SecOff1)
        Next

        ' A value of &H80 in byte 3 marks a double-sided image. Only then is the second sector
        ' copied, so otherwise the upper half of BAMData keeps its earlier contents.
        DoubleSided = (BAMData(3) = &H80)
        If DoubleSided Then
            For c = 0 To 255
                BAMData(c + 256) = Sector(c + SecOff2)
            Next
        End If

        DirTrack = BAMData(0)
        DirSector = BAMData(1)
        DOSVersionType = Chr(BAMData(2))
        DiskID = Chr(BAMData(162)) & Chr(BAMData(163))
        Filler = Chr(BAMData(164))
        DOSVersion = Chr(BAMData(165)) & Chr(BAMData(166))

        DiskName = ""
        For c = 144 To 159
            DiskName &= Chr(BAMData(c))
        Next

        ' Single-sided entries are four contiguous bytes at c*4, so track 1 is at 4 and track 35
        ' at 140, ending just below the name at 144.
        For c = 1 To 35

            BAMTracks(c) = New cBAMTrack()
            BAMTracks(c).InitTrack(BAMData, c * 4, 0, SecTab(c))

        Next

        If DoubleSided Then
            ' Second-side entries are split: the free count sits at &HDD+(c-36) and the three
            ' bitmap bytes at &H100+(c-36)*3. For example, track 37 reads its count from &HDE and
            ' its bitmap from &H103 to &H105.
            For c = 36 To 70

                BAMTracks(c) = New cBAMTrack()
                BAMTracks(c).InitTrack(BAMData, &HDD + (c - 36), &H100 + (c - 36) * 3, SecTab(c))

            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds a fresh map with every sector free up to each track's count. The name is upper-cased
    ''' and padded with &amp;HA0 to 16 characters, and nothing reaches a buffer until SaveBAM runs.
    ''' </summary>
    Public Sub EmptyBAM(ByVal DTrack As Byte, ByVal DSector As Byte, ByVal SecTab() As Byte, ByVal DoubleS As Boolean, ByVal DiskType As cDiskImage.DiskTypeEnum, ByVal szDiskName As String)

        szDiskName = szDiskName.ToUpper
        DType = DiskType

        If DiskType = cDiskImage.DiskTypeEnum.D81 Then

            For c = 0 To 255
                InfoData(c) = 0
            Next

            For c = 0 To 511
                BAMData(c) = 0
            Next

            DoubleSided = True
            DirTrack = DTrack
            DirSector = DSector

            DOSVersionType = "A"
            DiskID = "01"
            Filler = " "
            DOSVersion = "3D"

            DiskName = szDiskName.PadRight(16, Chr(&HA0))

            ' SaveBAM leaves these fixed bytes in each D81 half in place, because it only rewrites
            ' from offset 16 onward.
            BAMData(0) = 40
            BAMData(1) = 2
            BAMData(2) = &H44
            BAMData(3) = &HBB
            BAMData(4) = &H30 ' ID 1
            BAMData(5) = &H31 ' ID 2

            BAMData(6) = 0
            BAMData(7) = 0

            BAMData(0 + 256) = 0
            BAMData(1 + 256) = 0
            BAMData(2 + 256) = &H44
            BAMData(3 + 256) = &HBB
            BAMData(4 + 256) = &H30 ' ID 1
            BAMData(5 + 256) = &H31 ' ID 2

            BAMData(6 + 256) = 0
            BAMData(7 + 256) = 0


            ' All 80 D81 tracks are built whatever DoubleS says.
            For c = 1 To 80
                BAMTracks(c) = New cBAMTrack()
                BAMTracks(c).EmptyTrack(SecTab(c))
            Next

            Exit Sub

        End If

        For c = 0 To 511
            BAMData(c) = 0
        Next

        DoubleSided = DoubleS
        DirTrack = DTrack
        DirSector = DSector

        DOSVersionType = "A"
        DiskID = "01"
        Filler = " "
        DOSVersion = "2A"

        DiskName = szDiskName.PadRight(16, Chr(&HA0))

        For c = 1 To 35
            BAMTracks(c) = New cBAMTrack()
            BAMTracks(c).EmptyTrack(SecTab(c))
        Next

        If DoubleSided Then
            For c = 36 To 70
                BAMTracks(c) = New cBAMTrack()
                BAMTracks(c).EmptyTrack(SecTab(c))
            Next
        End If


    End Sub

    ''' <summary>
    ''' Reverses InitBAM, and every BAMTracks entry for the type must already exist. DiskID and
    ''' DOSVersion need at least two characters, and Filler and DOSVersionType need at least one, or
    ''' Substring or Asc fails.
    ''' </summary>
    Public Sub SaveBAM(ByVal Sector() As Byte, ByVal SecOff1 As Integer, ByVal SecOff2 As Integer, ByVal SecTab() As Byte, ByVal DiskType As cDiskImage.DiskTypeEnum, Optional ByVal InfoSecOff As Integer = 0)

        DType = DiskType

        If DiskType = cDiskImage.DiskTypeEnum.D81 Then

            InfoData(0) = DirTrack
            InfoData(1) = DirSector

            InfoData(2) = Asc(DOSVersionType)
            InfoData(3) = IIf(DoubleSided, &H80, 0)


            InfoData(22) = Asc(DiskID.Substring(0, 1))
            InfoData(23) = Asc(DiskID.Substring(1, 1))

            InfoData(24) = Asc(Filler)

            InfoData(25) = Asc(DOSVersion.Substring(0, 1))
            InfoData(26) = Asc(DOSVersion.Substring(1, 1))

            ' Padding is stored back into DiskName, so short names fill with &HA0. The loop copies
            ' only the first 16 characters of a longer name.
            DiskName = DiskName.PadRight(16, Chr(&HA0))

            For c = 4 To 19
                InfoData(c) = Asc(DiskName.Substring(c - 4, 1))
            Next


            ' Encode recounts each track's free sectors from SecData before its bytes are copied,
            ' so direct edits to SecData take effect here. Second-side entries start at 272, which
            ' is 256 plus the first-side offset.
            For c = 1 To 40

                BAMTracks(c).Encode()
                For e = 0 To 5
                    BAMData(16 + (c - 1) * 6 + e) = BAMTracks(c).TrackData(e)
                Next

                BAMTracks(c + 40).Encode()
                For e = 0 To 5
                    BAMData(272 + (c - 1) * 6 + e) = BAMTracks(c + 40).TrackData(e)
                Next

            Next


            For c = 0 To 255
                Sector(InfoSecOff + c) = InfoData(c)
            Next

            For c = 0 To 255
                Sector(SecOff1 + c) = BAMData(c)
            Next

            For c = 0 To 255
                Sector(SecOff2 + c) = BAMData(c + 256)
            Next


            Exit Sub

        End If

        BAMData(0) = DirTrack
        BAMData(1) = DirSector

        BAMData(2) = Asc(DOSVersionType)
        BAMData(3) = IIf(DoubleSided, &H80, 0)
        BAMData(162) = Asc(DiskID.Substring(0, 1))
        BAMData(163) = Asc(DiskID.Substring(1, 1))

        BAMData(164) = Asc(Filler)

        BAMData(165) = Asc(DOSVersion.Substring(0, 1))
        BAMData(166) = Asc(DOSVersion.Substring(1, 1))

        DiskName = DiskName.PadRight(16, Chr(&HA0))

        For c = 144 To 159
            BAMData(c) = Asc(DiskName.Substring(c - 144, 1))
        Next

        For c = 1 To 35

            BAMTracks(c).Encode()
            BAMData(c * 4) = BAMTracks(c).TrackData(0)
            BAMData(c * 4 + 1) = BAMTracks(c).TrackData(1)
            BAMData(c * 4 + 2) = BAMTracks(c).TrackData(2)
            BAMData(c * 4 + 3) = BAMTracks(c).TrackData(3)

        Next

        ' Writes the same split layout that InitBAM reads.
        If DoubleSided Then
            For c = 36 To 70

                BAMTracks(c).Encode()
                BAMData(&HDD + c - 36) = BAMTracks(c).TrackData(0)
                BAMData(&H100 + (c - 36) * 3) = BAMTracks(c).TrackData(1)
                BAMData(&H100 + (c - 36) * 3 + 1) = BAMTracks(c).TrackData(2)
                BAMData(&H100 + (c - 36) * 3 + 2) = BAMTracks(c).TrackData(3)

            Next
        End If

        ' Without the double-sided flag, only the sector at SecOff1 receives data and the one at
        ' SecOff2 is left untouched.
        For c = 0 To 255
            Sector(c + SecOff1) = BAMData(c)
            If DoubleSided Then Sector(c + SecOff2) = BAMData(c + 256)
        Next

    End Sub

    ''' <summary>
    ''' Sums FreeSectors for tracks 1 to MaxTrack, skipping the directory track so its sectors never
    ''' count as free. MaxTrack must not exceed the highest track that was built.
    ''' </summary>
    Public Function GetFreeBlocks(ByVal MaxTrack As Integer) As Integer
        Dim res As Integer
        res = 0
        For c = 1 To MaxTrack
            If c <> DirTrack Then
                res += BAMTracks(c).FreeSectors
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' Produces one line per first-side track, such as "01: " followed by that track's map. When
    ''' double-sided, the matching second-side track (c+35, or c+40 for D81) follows after " | ".
    ''' </summary>
    Public Function Map() As String

        Dim res As String = ""

        Dim Max = If(DType = cDiskImage.DiskTypeEnum.D81, 40, 35)

        For c = 1 To Max
            res &= c.ToString.PadLeft(2, "0"c) & ": " & BAMTracks(c).Map()
            If DoubleSided Then res &= " | " & BAMTracks(c + Max).Map()
            res &= vbCrLf
        Next

        Return res

    End Function

End Class

''' <summary>
''' Per-track state: TrackData is the raw form (a count byte, then bitmap bytes) and SecData holds
''' per-sector used flags. Encode and Decode convert between the two.
''' </summary>
Public Class cBAMTrack

    Public TrackData(6) As Byte
    Public MaxSecs As Byte
    Public FreeSectors As Byte

    ''' <summary>
    ''' True means the sector is in use, while a set bit in TrackData means it is free.
    ''' </summary>
    Public SecData(40) As Boolean

    ''' <summary>
    ''' A Max of 40 selects the six-byte layout. Otherwise four bytes are read, either contiguous
    ''' when SecOff2 is 0, or with the count at SecOff1 and the bitmap at SecOff2.
    ''' </summary>
    Public Sub InitTrack(ByVal Sector() As Byte, ByVal SecOff1 As Integer, ByVal SecOff2 As Integer, ByVal Max As Byte)

        MaxSecs = Max

        If Max = 40 Then
            For c = 0 To 5
                TrackData(c) = Sector(c + SecOff1)
            Next
        Else

            If SecOff2 = 0 Then

                For c = 0 To 3
                    TrackData(c) = Sector(c + SecOff1)
                Next

            Else

                TrackData(0) = Sector(SecOff1)
                For c = 1 To 3
                    TrackData(c) = Sector(c - 1 + SecOff2)
                Next

            End If

        End If

        Decode()
    End Sub

    ''' <summary>
    ''' For shorter tracks, sectors from Max to 39 are marked used so they never show as free. Only
    ''' 24 flags are encoded, so Max 21 gives bytes FF FF 1F and a count of 21.
    ''' </summary>
    Public Sub EmptyTrack(ByVal Max As Byte)

        Dim c As Integer

        MaxSecs = Max

        If Max = 40 Then
            TrackData(0) = Max
            For c = 0 To Max - 1
                SecData(c) = False
            Next
        Else
            TrackData(0) = Max
            For c = 0 To Max - 1
                SecData(c) = False
            Next
            For c = Max To 39
                SecData(c) = True
            Next
        End If

        Encode()
        Decode()
    End Sub


    ''' <summary>
    ''' FreeSectors is taken from the stored count byte rather than recounted from the bits, so a
    ''' mismatched count is kept as read. Bit e of byte i maps to sector (i-1)*8+e.
    ''' </summary>
    Public Sub Decode()

        Dim b As Byte
        Dim e, i As Integer

        If MaxSecs = 40 Then
            FreeSectors = TrackData(0)
            For i = 1 To 5
                b = 1
                For e = 0 To 7
                    SecData((i - 1) * 8 + e) = If(TrackData(i) And b, False, True)
                    b = b << 1
                Next
            Next

        Else

            FreeSectors = TrackData(0)

            For i = 1 To 3
                b = 1
                For e = 0 To 7
                    SecData((i - 1) * 8 + e) = If(TrackData(i) And b, False, True)
                    b = b << 1
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the bitmap from SecData while counting free sectors, then stores that count in byte
    ''' 0. A 40-sector track encodes 40 flags in five bytes; other tracks encode 24 flags in three.
    ''' </summary>
    Public Sub Encode()

        FreeSectors = 0

        Dim b As Byte
        Dim e, i As Integer

        If MaxSecs = 40 Then

            For i = 1 To 5
                b = 1
                TrackData(i) = 0
                For e = 0 To 7
                    If SecData((i - 1) * 8 + e) = False Then
                        TrackData(i) = TrackData(i) Or b
                        FreeSectors += 1
                    End If
                    b = b << 1
                Next
            Next

        Else

            For i = 1 To 3
                b = 1
                TrackData(i) = 0
                For e = 0 To 7
                    If SecData((i - 1) * 8 + e) = False Then
                        TrackData(i) = TrackData(i) Or b
                        FreeSectors += 1
                    End If
                    b = b << 1
                Next
            Next

        End If

        TrackData(0) = FreeSectors

    End Sub

    ''' <summary>
    ''' Shows "*" for a used sector and "-" for a free one, padded to 24 or 40 columns so the
    ''' second-side column lines up.
    ''' </summary>
    Public Function Map() As String
        Dim res As String = ""
        For c = 0 To MaxSecs - 1
            If SecData(c) Then
                res &= "*"
            Else
                res &= "-"
            End If
        Next
        If MaxSecs < 40 Then
            res = res.PadRight(24)
        Else
            res = res.PadRight(40)
        End If
        Return res
    End Function

End Class
