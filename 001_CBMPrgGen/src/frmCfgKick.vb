''' <summary>
''' The options page for Kick Assembler, which runs as a Java jar.
''' </summary>
Public Class frmCfgKick
    Inherits frmCfgPage

    Public Sub New()
        MyBase.New("Kick Assembler Options")
        AddPath("cfgKickJavaBinLocation", "Java folder", True)
        AddPath("cfgKickJarLocation", "Kick Assembler jar", False)
    End Sub

End Class
