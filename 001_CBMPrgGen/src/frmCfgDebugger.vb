''' <summary>
''' The options page for the debugger: the built-in one, VICE's monitor or the outside C64 debugger.
''' </summary>
Public Class frmCfgDebugger
    Inherits frmCfgPage

    Public Sub New()
        MyBase.New("Debugger Options")
        AddChoice("cfgDebugger", "Debugger", {"Built-in", "VICE", "C64 Debugger"})
        AddPath("cfgC64DebuggerPath", "C64 debugger program", False)
        AddText("cfgC64DebuggerParams", "C64 debugger parameters", 210)
        AddText("cfgDebugSlowExecTime", "Slow run delay (ms)")
        AddCheck("cfgDebugPersistWindows", "Keep the debugger windows open")
        AddCheck("cfgDebugLogTransactions", "Log transactions")
    End Sub

End Class
