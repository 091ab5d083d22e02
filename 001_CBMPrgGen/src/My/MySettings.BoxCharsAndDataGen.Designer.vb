Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("64")>  _
        Public Property cfgBoxTopChar() As Byte
            Get
                Return CType(Me("cfgBoxTopChar"),Byte)
            End Get
            Set
                Me("cfgBoxTopChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("64")>  _
        Public Property cfgBoxBottomChar() As Byte
            Get
                Return CType(Me("cfgBoxBottomChar"),Byte)
            End Get
            Set
                Me("cfgBoxBottomChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("93")>  _
        Public Property cfgBoxLeftChar() As Byte
            Get
                Return CType(Me("cfgBoxLeftChar"),Byte)
            End Get
            Set
                Me("cfgBoxLeftChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("93")>  _
        Public Property cfgBoxRightChar() As Byte
            Get
                Return CType(Me("cfgBoxRightChar"),Byte)
            End Get
            Set
                Me("cfgBoxRightChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("112")>  _
        Public Property cfgBoxTLChar() As Byte
            Get
                Return CType(Me("cfgBoxTLChar"),Byte)
            End Get
            Set
                Me("cfgBoxTLChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("110")>  _
        Public Property cfgBoxTRChar() As Byte
            Get
                Return CType(Me("cfgBoxTRChar"),Byte)
            End Get
            Set
                Me("cfgBoxTRChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("109")>  _
        Public Property cfgBoxBLChar() As Byte
            Get
                Return CType(Me("cfgBoxBLChar"),Byte)
            End Get
            Set
                Me("cfgBoxBLChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("125")>  _
        Public Property cfgBoxBRChar() As Byte
            Get
                Return CType(Me("cfgBoxBRChar"),Byte)
            End Get
            Set
                Me("cfgBoxBRChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenVICEDump() As Boolean
            Get
                Return CType(Me("cfgGenVICEDump"),Boolean)
            End Get
            Set
                Me("cfgGenVICEDump") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgBoxUseFillChar() As Boolean
            Get
                Return CType(Me("cfgBoxUseFillChar"),Boolean)
            End Get
            Set
                Me("cfgBoxUseFillChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgBoxFillChar() As Byte
            Get
                Return CType(Me("cfgBoxFillChar"),Byte)
            End Get
            Set
                Me("cfgBoxFillChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgUseGlobalTextColour() As Boolean
            Get
                Return CType(Me("cfgUseGlobalTextColour"),Boolean)
            End Get
            Set
                Me("cfgUseGlobalTextColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property cfgGlobalTextColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgGlobalTextColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgGlobalTextColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property cfgNormalTextColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgNormalTextColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgNormalTextColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgItalicNormalTextColour() As Boolean
            Get
                Return CType(Me("cfgItalicNormalTextColour"),Boolean)
            End Get
            Set
                Me("cfgItalicNormalTextColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgReformatConvertStrings() As Boolean
            Get
                Return CType(Me("cfgReformatConvertStrings"),Boolean)
            End Get
            Set
                Me("cfgReformatConvertStrings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgDocMapVisible() As Boolean
            Get
                Return CType(Me("cfgDocMapVisible"),Boolean)
            End Get
            Set
                Me("cfgDocMapVisible") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgSptBackColour() As Integer
            Get
                Return CType(Me("cfgSptBackColour"),Integer)
            End Get
            Set
                Me("cfgSptBackColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgSptDATAGenUpper() As Boolean
            Get
                Return CType(Me("cfgSptDATAGenUpper"),Boolean)
            End Get
            Set
                Me("cfgSptDATAGenUpper") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgRenumberStart() As String
            Get
                Return CType(Me("cfgRenumberStart"),String)
            End Get
            Set
                Me("cfgRenumberStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgRenumberInc() As String
            Get
                Return CType(Me("cfgRenumberInc"),String)
            End Get
            Set
                Me("cfgRenumberInc") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgImportBase() As Integer
            Get
                Return CType(Me("cfgImportBase"),Integer)
            End Get
            Set
                Me("cfgImportBase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgAppendToDiskImage() As Boolean
            Get
                Return CType(Me("cfgAppendToDiskImage"),Boolean)
            End Get
            Set
                Me("cfgAppendToDiskImage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgRemoveZeros() As Boolean
            Get
                Return CType(Me("cfgRemoveZeros"),Boolean)
            End Get
            Set
                Me("cfgRemoveZeros") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgNagQuit() As Boolean
            Get
                Return CType(Me("cfgNagQuit"),Boolean)
            End Get
            Set
                Me("cfgNagQuit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgSptBkgndLayout() As Integer
            Get
                Return CType(Me("cfgSptBkgndLayout"),Integer)
            End Get
            Set
                Me("cfgSptBkgndLayout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgSptBkgndFileName() As String
            Get
                Return CType(Me("cfgSptBkgndFileName"),String)
            End Get
            Set
                Me("cfgSptBkgndFileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.5")>  _
        Public Property cfgSptBkgndOpacity() As Single
            Get
                Return CType(Me("cfgSptBkgndOpacity"),Single)
            End Get
            Set
                Me("cfgSptBkgndOpacity") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgDoubleSizeSprites() As Boolean
            Get
                Return CType(Me("cfgDoubleSizeSprites"),Boolean)
            End Get
            Set
                Me("cfgDoubleSizeSprites") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgDebuggerExecSpeed() As Integer
            Get
                Return CType(Me("cfgDebuggerExecSpeed"),Integer)
            End Get
            Set
                Me("cfgDebuggerExecSpeed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property cfgSptReorderColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgSptReorderColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgSptReorderColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgGenerateDumpFile() As Boolean
            Get
                Return CType(Me("cfgGenerateDumpFile"),Boolean)
            End Get
            Set
                Me("cfgGenerateDumpFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("x+2")>  _
        Public Property cfgDGenFunction() As String
            Get
                Return CType(Me("cfgDGenFunction"),String)
            End Get
            Set
                Me("cfgDGenFunction") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgDGenFrom() As Integer
            Get
                Return CType(Me("cfgDGenFrom"),Integer)
            End Get
            Set
                Me("cfgDGenFrom") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property cfgDGenTo() As Integer
            Get
                Return CType(Me("cfgDGenTo"),Integer)
            End Get
            Set
                Me("cfgDGenTo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgDGenStep() As Integer
            Get
                Return CType(Me("cfgDGenStep"),Integer)
            End Get
            Set
                Me("cfgDGenStep") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property cfgDGenValsPerLine() As Integer
            Get
                Return CType(Me("cfgDGenValsPerLine"),Integer)
            End Get
            Set
                Me("cfgDGenValsPerLine") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgDGenOutputFormat() As Integer
            Get
                Return CType(Me("cfgDGenOutputFormat"),Integer)
            End Get
            Set
                Me("cfgDGenOutputFormat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgDGenAsDeltas() As Boolean
            Get
                Return CType(Me("cfgDGenAsDeltas"),Boolean)
            End Get
            Set
                Me("cfgDGenAsDeltas") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgDGenIncX() As Boolean
            Get
                Return CType(Me("cfgDGenIncX"),Boolean)
            End Get
            Set
                Me("cfgDGenIncX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgDGenComment() As String
            Get
                Return CType(Me("cfgDGenComment"),String)
            End Get
            Set
                Me("cfgDGenComment") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("aCft5RgkISk9vKrX.obj")>  _
        Public ReadOnly Property cfgAsmObjName() As String
            Get
                Return CType(Me("cfgAsmObjName"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("aCft5RjkISk7vKrX.obj")>  _
        Public ReadOnly Property cfgBASICObjName() As String
            Get
                Return CType(Me("cfgBASICObjName"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Window")>  _
        Public Property cfgIDEOutputBkgnd() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDEOutputBkgnd"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDEOutputBkgnd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>  _
        Public Property cfgIDEOutputText() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDEOutputText"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDEOutputText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Window")>  _
        Public Property cfgIDEPrjExpBkgnd() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDEPrjExpBkgnd"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDEPrjExpBkgnd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("WindowText")>  _
        Public Property cfgIDEPrjExpText() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDEPrjExpText"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDEPrjExpText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Window")>  _
        Public Property cfgIDEPrjInfoBkgnd() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDEPrjInfoBkgnd"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDEPrjInfoBkgnd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("WindowText")>  _
        Public Property cfgIDEPrjInfoText() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDEPrjInfoText"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDEPrjInfoText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("BurlyWood")>  _
        Public Property cfgIDEOutputWarningText() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDEOutputWarningText"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDEOutputWarningText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Red")>  _
        Public Property cfgIDEOutputErrorText() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDEOutputErrorText"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDEOutputErrorText") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<Enter Emulator and Path>")>  _
        Public ReadOnly Property cfgEmuDefaultPath() As String
            Get
                Return CType(Me("cfgEmuDefaultPath"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("aDdr5VjuITm9vTrX.tmp")>  _
        Public Property cfgTempAssyFragmentFile() As String
            Get
                Return CType(Me("cfgTempAssyFragmentFile"),String)
            End Get
            Set
                Me("cfgTempAssyFragmentFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
        Public Property cfgFragmentStartAddress() As String
            Get
                Return CType(Me("cfgFragmentStartAddress"),String)
            End Get
            Set
                Me("cfgFragmentStartAddress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgNagMixedProject() As Boolean
            Get
                Return CType(Me("cfgNagMixedProject"),Boolean)
            End Get
            Set
                Me("cfgNagMixedProject") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgCustomCharMap() As Boolean
            Get
                Return CType(Me("cfgCustomCharMap"),Boolean)
            End Get
            Set
                Me("cfgCustomCharMap") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property cfgCharMappings() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgCharMappings"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgCharMappings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgAllowDragDrop() As Boolean
            Get
                Return CType(Me("cfgAllowDragDrop"),Boolean)
            End Get
            Set
                Me("cfgAllowDragDrop") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("=1201")>  _
        Public Property cfgCommentBlockParams() As String
            Get
                Return CType(Me("cfgCommentBlockParams"),String)
            End Get
            Set
                Me("cfgCommentBlockParams") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgPageBoundaryInfo() As Boolean
            Get
                Return CType(Me("cfgPageBoundaryInfo"),Boolean)
            End Get
            Set
                Me("cfgPageBoundaryInfo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgAssyCharSet() As Integer
            Get
                Return CType(Me("cfgAssyCharSet"),Integer)
            End Get
            Set
                Me("cfgAssyCharSet") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgBackupFrequency() As Integer
            Get
                Return CType(Me("cfgBackupFrequency"),Integer)
            End Get
            Set
                Me("cfgBackupFrequency") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowCharCount() As Boolean
            Get
                Return CType(Me("cfgShowCharCount"),Boolean)
            End Get
            Set
                Me("cfgShowCharCount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgUncompressLowercase() As Boolean
            Get
                Return CType(Me("cfgUncompressLowercase"),Boolean)
            End Get
            Set
                Me("cfgUncompressLowercase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgSIDModel() As Integer
            Get
                Return CType(Me("cfgSIDModel"),Integer)
            End Get
            Set
                Me("cfgSIDModel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgSIDCopyNotes() As Boolean
            Get
                Return CType(Me("cfgSIDCopyNotes"),Boolean)
            End Get
            Set
                Me("cfgSIDCopyNotes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgSIDCopyGate() As Boolean
            Get
                Return CType(Me("cfgSIDCopyGate"),Boolean)
            End Get
            Set
                Me("cfgSIDCopyGate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgNeedsUpgrade() As Boolean
            Get
                Return CType(Me("cfgNeedsUpgrade"),Boolean)
            End Get
            Set
                Me("cfgNeedsUpgrade") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C64 CARTRIDGE")>  _
        Public Property cfgCrtSignature() As String
            Get
                Return CType(Me("cfgCrtSignature"),String)
            End Get
            Set
                Me("cfgCrtSignature") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgCrtName() As String
            Get
                Return CType(Me("cfgCrtName"),String)
            End Get
            Set
                Me("cfgCrtName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgCloseStartForm() As Boolean
            Get
                Return CType(Me("cfgCloseStartForm"),Boolean)
            End Get
            Set
                Me("cfgCloseStartForm") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("40")>  _
        Public Property cfgCrtHeaderLength() As String
            Get
                Return CType(Me("cfgCrtHeaderLength"),String)
            End Get
            Set
                Me("cfgCrtHeaderLength") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgCrtVersionHigh() As String
            Get
                Return CType(Me("cfgCrtVersionHigh"),String)
            End Get
            Set
                Me("cfgCrtVersionHigh") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCrtVersionLow() As String
            Get
                Return CType(Me("cfgCrtVersionLow"),String)
            End Get
            Set
                Me("cfgCrtVersionLow") = value
            End Set
        End Property
    End Class
End Namespace
