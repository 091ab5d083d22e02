''' <summary>
''' The options page for files of sequential (SEQ) data.
''' </summary>
Public Class frmCfgFiles
    Inherits frmCfgPage

    Public Sub New()
        MyBase.New("File Options")
        AddCheck("cfgFilesSEQShowLineNumbers", "Show line numbers in SEQ files")
        AddCheck("cfgFilesSEQShowCharacterCount", "Show the character count in SEQ files")
    End Sub

End Class
