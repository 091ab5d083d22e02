''' <summary>
''' Configuration page class that declares no members, handlers or settings logic.
''' </summary>
Public Class frmCfgPrgImport

End Class
