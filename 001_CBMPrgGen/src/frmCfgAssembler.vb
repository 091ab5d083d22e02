''' <summary>
''' The options page for the assembler.
''' </summary>
Public Class frmCfgAssembler
    Inherits frmCfgPage

    ''' <summary>
    ''' Each call adds one row below the last, in call order, bound to the named setting. The
    ''' library folder row passes True, so its Browse button opens a folder picker instead of a file
    ''' picker.
    ''' </summary>
    Public Sub New()
        MyBase.New("Assembler Options")
        AddCheck("cfgUseIllegalOpcodes", "Allow unpublished opcodes")
        AddCheck("cfgOptimiseZP", "Use zero page addressing where it fits")
        AddCheck("cfgShowWarnings", "Show warnings")
        AddCheck("cfgPageBoundaryInfo", "Report branches that cross a page boundary")
        AddCheck("cfgShowAssyTooltip", "Show opcode tool tips")
        AddCheck("cfgGenerateDumpFile", "Write a dump file")
        AddCheck("cfgGenVICEDump", "Write VICE labels")
        AddCheck("cfgShowDisAss", "Show the disassembly after building")
        ' On save, the typed text is converted to the setting's own type. Text that won't convert
        ' stops the whole page from saving.
        AddText("cfgAsyColumnWidth", "Column width")
        AddText("cfgFragmentStartAddress", "Fragment start address")
        AddPath("cfgLibPath", "Library folder", True)
    End Sub

End Class
