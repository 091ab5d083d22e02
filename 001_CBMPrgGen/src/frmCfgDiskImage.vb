''' <summary>
''' The options page for disk images.
''' </summary>
Public Class frmCfgDiskImage
    Inherits frmCfgPage

    Public Sub New()
        MyBase.New("Disk Image Options")
        AddPath("cfgDiskImageTool", "Disk image tool", False)
        AddCheck("cfgAppendToDiskImage", "Append to the disk image when building")
        AddText("cfgD64TempFile", "File for programs taken from a disk", 160)
    End Sub

End Class
