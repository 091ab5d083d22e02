''' <summary>
''' Holds one shared disk image and its open state, replacing the image whenever a disk is opened or
''' created. OpenDisk loads an existing image and sets DiskOpen and ImageFile only on success.
''' LoadFromDisk reads a named file from that image only while DiskOpen is true. CreateEmptyDisk
''' builds a fresh image without changing DiskOpen.
''' </summary>
Module DiskModule
    Public DiskImage As cDiskImage
    Public DiskOpen As Boolean
    Public DiskFile, ImageFile, DiskSelFile As String
    Public DiskSelType As Byte

    ''' <summary>
    ''' Replaces any image already held before opening; ImageFile is updated only when the open
    ''' succeeds, and DiskOpen reports whether it did.
    ''' </summary>
    Public Function OpenDisk(ByVal FName As String) As Boolean
        DiskImage = New cDiskImage
        DiskImage.ShowMessages = True
        Dim RC As Boolean = DiskImage.OpenDxx(FName)
        If RC = True Then
            ImageFile = FName
            DiskOpen = True
        Else
            DiskOpen = False
        End If
        Return RC
    End Function

    Public Function CreateEmptyDisk(ByVal FName As String, ByVal szDiskName As String) As Boolean
        ' A blank name becomes "disk", which has no extension, so it falls to the D64 default;
        ' "game.d71" upper-cases to ".D71" and builds a D71.
        if FName = "" then FName= "disk"
        DiskImage = New cDiskImage
        select case System.IO.Path.GetExtension(FName).ToUpper
            Case ".D64" : DiskImage.EmptyD64(FName, szDiskName)
            Case ".D41" : DiskImage.EmptyD64(FName, szDiskName)
            Case ".D71" : DiskImage.EmptyD71(FName, szDiskName)
            Case ".D81" : DiskImage.EmptyD81(FName, szDiskName)
            Case Else : DiskImage.EmptyD64(FName, szDiskName)
        End Select
        ' Always reports success, whatever the Empty call did.
        Return True
    End Function

    Public Function LoadFromDisk(ByVal FName As String) As Byte()
        Dim RC() As Byte
        If DiskOpen = True Then
            RC = DiskImage.GetFile(FName)
            DiskFile = FName
        Else
            ' With no open image the caller gets a one-byte array, not Nothing.
            ReDim RC(0)
        End If
        Return RC
    End Function
End Module
