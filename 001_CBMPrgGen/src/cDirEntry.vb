''' <summary>
''' Reads and writes one directory entry occupying 32 bytes at SecOff in a sector buffer. InitEntry
''' unpacks the link, type byte, start location, side-sector link, byte 23, 16-character name and
''' two-byte size, and Save packs them back at the same positions. Clear resets everything to a
''' scratched, empty entry. NumBlocks, NumBytes and TrackList are not stored in the buffer by this
''' class.
''' </summary>
Public Class cDirEntry

    Public Enum FileTypeEnum As Byte
        DEL = 0
        [SEQ] = 1
        PRG = 2
        USR = 3
        REL = 4
        ILL5 = 5
        ILL6 = 6
        ILL7 = 7
        ILL8 = 8
        ILL9 = 9
        ILL10 = 10
        ILL11 = 11
        ILL12 = 12
        ILL13 = 13
        ILL14 = 14
        ILL15 = 15
    End Enum

    Public LinkTrack As Byte
    Public LinkSector As Byte
    Public FileType As Byte
    Public FileLocked As Boolean
    Public FileScratched As Boolean
    Public FirstTrack As Byte
    Public FirstSector As Byte
    Public FileName As String
    Public FirstTrackSS As Byte
    Public FirstSectorSS As Byte
    Public RelRecords As Byte

    Public FileSize As Integer

    Public NumBlocks As Integer
    Public NumBytes As Integer

    Public TrackList As String

    Public Sub InitEntry(ByVal Sector() As Byte, ByVal SecOff As Integer)


        LinkTrack = Sector(SecOff + 0)
        LinkSector = Sector(SecOff + 1)

        Dim i As Byte

        i = Sector(SecOff + 2)
        ' The low four bits give the type and bit 6 the locked flag, while FileScratched is true
        ' when bit 7 is clear. For example, &H82 reads as type 2 and not scratched.
        FileType = i And &HF

        FileLocked = ((i And &H40) = &H40)
        FileScratched = ((i And &H80) <> &H80)

        FirstTrack = Sector(SecOff + 3)
        FirstSector = Sector(SecOff + 4)

        FirstTrackSS = Sector(SecOff + 21)
        FirstSectorSS = Sector(SecOff + 22)

        RelRecords = Sector(SecOff + 23)

        ' The size is little-endian: bytes &H0A and &H01 at offsets 30 and 31 give 266.
        FileSize = Sector(SecOff + 30) + (&H100 * Sector(SecOff + 31))

        FileName = ""
        For c = 5 To 20
            FileName &= Chr(Sector(SecOff + c))

        Next
        ' TrimEnd with no arguments removes trailing white-space characters from the name.
        FileName = FileName.TrimEnd()

        NumBlocks = 0
        NumBytes = 0

        TrackList = ""

    End Sub

    Public Sub Clear()

        FileName = ""
        FileScratched = True
        FileLocked = False
        FileSize = 0
        FileType = 0
        FirstSector = 0
        FirstSectorSS = 0
        FirstTrack = 0
        FirstTrackSS = 0
        LinkSector = 0
        LinkTrack = 0
        NumBlocks = 0
        NumBytes = 0
        RelRecords = 0
        TrackList = ""

    End Sub

    Public Sub Save(ByVal Sector() As Byte, ByVal SecOff As Integer)

        Dim i As Byte

        Sector(SecOff + 0) = LinkTrack
        Sector(SecOff + 1) = LinkSector

        ' Inverse of InitEntry's split. FileType has to stay within 0 to 15, or it would run into
        ' the flag bits.
        i = FileType + CByte(IIf(FileLocked, &H40, 0)) + CByte(IIf(FileScratched, 0, &H80))

        Sector(SecOff + 2) = i
        Sector(SecOff + 3) = FirstTrack
        Sector(SecOff + 4) = FirstSector

        Sector(SecOff + 21) = FirstTrackSS
        Sector(SecOff + 22) = FirstSectorSS
        Sector(SecOff + 23) = RelRecords

        Sector(SecOff + 30) = FileSize Mod 256
        ' FileSize must stay within 0 to 65535 for the high byte to fit in a Byte.
        Sector(SecOff + 31) = FileSize >> 8

        For c = 5 To 20

            If c - 5 < FileName.Length Then
                i = Asc(FileName.Substring(c - 5, 1))
            Else
                ' Unused name positions are padded with &HA0, except for a scratched entry with an
                ' empty name, which is filled with zeros.
                If FileName = "" And FileScratched Then
                    i = &H0
                Else
                    i = &HA0
                End If
            End If

            Sector(SecOff + c) = i

        Next

    End Sub

End Class
