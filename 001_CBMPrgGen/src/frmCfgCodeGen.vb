''' <summary>
''' The options page for the BASIC that the tools generate.
''' </summary>
Public Class frmCfgCodeGen
    Inherits frmCfgPage

    Public Sub New()
        MyBase.New("BASIC Code Generation Options")
        AddText("cfgLineNumber", "First line number")
        AddText("cfgLineInc", "Line number increment")
        AddText("cfgDATAValsPerLine", "Values on a DATA line")
        AddCheck("cfgGenerateREMs", "Generate REM lines")
        AddCheck("cfgUpperCaseOutput", "Generate upper case")
    End Sub

End Class
