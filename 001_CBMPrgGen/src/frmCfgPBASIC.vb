''' <summary>
''' The options page for pBASIC, BASIC written with labels instead of line numbers.
''' </summary>
Public Class frmCfgPBASIC
    Inherits frmCfgPage

    Public Sub New()
        MyBase.New("pBASIC Options")
        AddText("cfgPBASICStart", "First line number")
        AddText("cfgPBASICIncrement", "Line number increment")
        AddText("cfgPBASICLabelPrefix", "Label prefix")
        AddCheck("cfgPreviewpBASIC", "Preview the BASIC made from pBASIC")
    End Sub

End Class
