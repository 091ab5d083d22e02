Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgHiLoOperator() As Boolean
            Get
                Return CType(Me("cfgHiLoOperator"),Boolean)
            End Get
            Set
                Me("cfgHiLoOperator") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgLoadExternal() As Boolean
            Get
                Return CType(Me("cfgLoadExternal"),Boolean)
            End Get
            Set
                Me("cfgLoadExternal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd="& _
            """http://www.w3.org/2001/XMLSchema"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>empty</s"& _
            "tring>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgExternalFiles() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgExternalFiles"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgExternalFiles") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgUseOverlay() As Boolean
            Get
                Return CType(Me("cfgUseOverlay"),Boolean)
            End Get
            Set
                Me("cfgUseOverlay") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgOverlay() As String
            Get
                Return CType(Me("cfgOverlay"),String)
            End Get
            Set
                Me("cfgOverlay") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgKeymacro() As String
            Get
                Return CType(Me("cfgKeymacro"),String)
            End Get
            Set
                Me("cfgKeymacro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("118")>  _
        Public Property cfgDbgStep() As Integer
            Get
                Return CType(Me("cfgDbgStep"),Integer)
            End Get
            Set
                Me("cfgDbgStep") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("119")>  _
        Public Property cfgDbgStepOver() As Integer
            Get
                Return CType(Me("cfgDbgStepOver"),Integer)
            End Get
            Set
                Me("cfgDbgStepOver") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("119")>  _
        Public Property cfgDbgSkip() As Integer
            Get
                Return CType(Me("cfgDbgSkip"),Integer)
            End Get
            Set
                Me("cfgDbgSkip") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("120")>  _
        Public Property cfgDbgExec() As Integer
            Get
                Return CType(Me("cfgDbgExec"),Integer)
            End Get
            Set
                Me("cfgDbgExec") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("121")>  _
        Public Property cfgDbgBreakpoint() As Integer
            Get
                Return CType(Me("cfgDbgBreakpoint"),Integer)
            End Get
            Set
                Me("cfgDbgBreakpoint") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgExportAll() As Boolean
            Get
                Return CType(Me("cfgExportAll"),Boolean)
            End Get
            Set
                Me("cfgExportAll") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd="& _
            """http://www.w3.org/2001/XMLSchema"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>empty</s"& _
            "tring>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgDebugWindows() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgDebugWindows"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgDebugWindows") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100, 100")>  _
        Public Property cfgDebuggerPosition() As Global.System.Drawing.Point
            Get
                Dim value = Me("cfgDebuggerPosition")
                If (value Is Nothing) Then Return New Global.System.Drawing.Point()
                Return CType(value,Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDebuggerPosition") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("117")>  _
        Public Property cfgDBGSetPC() As Integer
            Get
                Return CType(Me("cfgDBGSetPC"),Integer)
            End Get
            Set
                Me("cfgDBGSetPC") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4.7.0")>  _
        Public ReadOnly Property cfgAppVersion() As String
            Get
                Return CType(Me("cfgAppVersion"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public ReadOnly Property cfgAppBeta() As Boolean
            Get
                Return CType(Me("cfgAppBeta"),Boolean)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd="& _
            """http://www.w3.org/2001/XMLSchema"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>empty</s"& _
            "tring>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgVideoDebugWindows() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgVideoDebugWindows"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgVideoDebugWindows") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgAutoArgColumnWidth() As String
            Get
                Return CType(Me("cfgAutoArgColumnWidth"),String)
            End Get
            Set
                Me("cfgAutoArgColumnWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2049")>  _
        Public Property cfgMemFormEndAddress() As Integer
            Get
                Return CType(Me("cfgMemFormEndAddress"),Integer)
            End Get
            Set
                Me("cfgMemFormEndAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2049")>  _
        Public Property cfgMemFormStartAddress() As Integer
            Get
                Return CType(Me("cfgMemFormStartAddress"),Integer)
            End Get
            Set
                Me("cfgMemFormStartAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgMemFormIncStartAddress() As Boolean
            Get
                Return CType(Me("cfgMemFormIncStartAddress"),Boolean)
            End Get
            Set
                Me("cfgMemFormIncStartAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgReformatConvertComments() As String
            Get
                Return CType(Me("cfgReformatConvertComments"),String)
            End Get
            Set
                Me("cfgReformatConvertComments") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgGenerateREMs() As Boolean
            Get
                Return CType(Me("cfgGenerateREMs"),Boolean)
            End Get
            Set
                Me("cfgGenerateREMs") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgRemoveREMTest() As Boolean
            Get
                Return CType(Me("cfgRemoveREMTest"),Boolean)
            End Get
            Set
                Me("cfgRemoveREMTest") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgBmpImpMulticolour() As Boolean
            Get
                Return CType(Me("cfgBmpImpMulticolour"),Boolean)
            End Get
            Set
                Me("cfgBmpImpMulticolour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgBmpImp00Threshold() As Integer
            Get
                Return CType(Me("cfgBmpImp00Threshold"),Integer)
            End Get
            Set
                Me("cfgBmpImp00Threshold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgBmpImp01Threshold() As Integer
            Get
                Return CType(Me("cfgBmpImp01Threshold"),Integer)
            End Get
            Set
                Me("cfgBmpImp01Threshold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgBmpImp10Threshold() As Integer
            Get
                Return CType(Me("cfgBmpImp10Threshold"),Integer)
            End Get
            Set
                Me("cfgBmpImp10Threshold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgBmpImp11Threshold() As String
            Get
                Return CType(Me("cfgBmpImp11Threshold"),String)
            End Get
            Set
                Me("cfgBmpImp11Threshold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgBmpImp00Colour() As Integer
            Get
                Return CType(Me("cfgBmpImp00Colour"),Integer)
            End Get
            Set
                Me("cfgBmpImp00Colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgBmpImp01Colour() As Integer
            Get
                Return CType(Me("cfgBmpImp01Colour"),Integer)
            End Get
            Set
                Me("cfgBmpImp01Colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgBmpImp10Colour() As Integer
            Get
                Return CType(Me("cfgBmpImp10Colour"),Integer)
            End Get
            Set
                Me("cfgBmpImp10Colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgBmpImp11Colour() As Integer
            Get
                Return CType(Me("cfgBmpImp11Colour"),Integer)
            End Get
            Set
                Me("cfgBmpImp11Colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgDlgExportToBinary() As String
            Get
                Return CType(Me("cfgDlgExportToBinary"),String)
            End Get
            Set
                Me("cfgDlgExportToBinary") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgDlgImportFromBinary() As String
            Get
                Return CType(Me("cfgDlgImportFromBinary"),String)
            End Get
            Set
                Me("cfgDlgImportFromBinary") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd="& _
            """http://www.w3.org/2001/XMLSchema"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Google|ht"& _
            "tps://www.google.co.uk/</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>C64 Mem"& _
            "ory map|http://sta.c64.org/cbm64mem.html</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>"& _
            "6502 Opcodes|http://www.atarimax.com/jindroush.atari.org/aopc.html</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <st"& _
            "ring>C64 ROM Disassembly|http://www.unusedino.de/ec64/technical/misc/c64/romlisting.html</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfS"& _
            "tring>")>  _
        Public Property cfgHelpLinks() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgHelpLinks"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgHelpLinks") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("NULL")>  _
        Public Property cfgImportCharPadSettings() As String
            Get
                Return CType(Me("cfgImportCharPadSettings"),String)
            End Get
            Set
                Me("cfgImportCharPadSettings") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgCharBmpImp00Threshold() As Integer
            Get
                Return CType(Me("cfgCharBmpImp00Threshold"),Integer)
            End Get
            Set
                Me("cfgCharBmpImp00Threshold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgCharBmpImp01Threshold() As Integer
            Get
                Return CType(Me("cfgCharBmpImp01Threshold"),Integer)
            End Get
            Set
                Me("cfgCharBmpImp01Threshold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgCharBmpImp10Threshold() As Integer
            Get
                Return CType(Me("cfgCharBmpImp10Threshold"),Integer)
            End Get
            Set
                Me("cfgCharBmpImp10Threshold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgCharBmpImp11Threshold() As Integer
            Get
                Return CType(Me("cfgCharBmpImp11Threshold"),Integer)
            End Get
            Set
                Me("cfgCharBmpImp11Threshold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCharBmpImp00Colour() As Integer
            Get
                Return CType(Me("cfgCharBmpImp00Colour"),Integer)
            End Get
            Set
                Me("cfgCharBmpImp00Colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCharBmpImp01Colour() As Integer
            Get
                Return CType(Me("cfgCharBmpImp01Colour"),Integer)
            End Get
            Set
                Me("cfgCharBmpImp01Colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCharBmpImp10Colour() As Integer
            Get
                Return CType(Me("cfgCharBmpImp10Colour"),Integer)
            End Get
            Set
                Me("cfgCharBmpImp10Colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCharBmpImp11Colour() As Integer
            Get
                Return CType(Me("cfgCharBmpImp11Colour"),Integer)
            End Get
            Set
                Me("cfgCharBmpImp11Colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgCharBmpExpMulticolour() As Boolean
            Get
                Return CType(Me("cfgCharBmpExpMulticolour"),Boolean)
            End Get
            Set
                Me("cfgCharBmpExpMulticolour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgCharBmpExpAllChars() As Boolean
            Get
                Return CType(Me("cfgCharBmpExpAllChars"),Boolean)
            End Get
            Set
                Me("cfgCharBmpExpAllChars") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCharBmpExpFromChar() As Integer
            Get
                Return CType(Me("cfgCharBmpExpFromChar"),Integer)
            End Get
            Set
                Me("cfgCharBmpExpFromChar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCharBmpExpToChar() As Integer
            Get
                Return CType(Me("cfgCharBmpExpToChar"),Integer)
            End Get
            Set
                Me("cfgCharBmpExpToChar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("16")>  _
        Public Property cfgCharBmpExpWidth() As Integer
            Get
                Return CType(Me("cfgCharBmpExpWidth"),Integer)
            End Get
            Set
                Me("cfgCharBmpExpWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgCharBmpExpImage() As String
            Get
                Return CType(Me("cfgCharBmpExpImage"),String)
            End Get
            Set
                Me("cfgCharBmpExpImage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgCharBmpImpImage() As String
            Get
                Return CType(Me("cfgCharBmpImpImage"),String)
            End Get
            Set
                Me("cfgCharBmpImpImage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgCharBmpImpMulticolour() As Boolean
            Get
                Return CType(Me("cfgCharBmpImpMulticolour"),Boolean)
            End Get
            Set
                Me("cfgCharBmpImpMulticolour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgLONGION() As Boolean
            Get
                Return CType(Me("cfgLONGION"),Boolean)
            End Get
            Set
                Me("cfgLONGION") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgLONGAON() As Boolean
            Get
                Return CType(Me("cfgLONGAON"),Boolean)
            End Get
            Set
                Me("cfgLONGAON") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgUpperCaseOutput() As Boolean
            Get
                Return CType(Me("cfgUpperCaseOutput"),Boolean)
            End Get
            Set
                Me("cfgUpperCaseOutput") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgIDEPresetIndex() As Integer
            Get
                Return CType(Me("cfgIDEPresetIndex"),Integer)
            End Get
            Set
                Me("cfgIDEPresetIndex") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd="& _
            """http://www.w3.org/2001/XMLSchema"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "  <string>00000000;FFFFFFFF;FFB9D1EA;FFFFFFFF;FF008080;FFD7E4F2;FF434E54;FFBFCDDB;FF008080;FFF0F0F0;0</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _
            "</ArrayOfString>")>  _
        Public Property cfgIDEPresetColours() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgIDEPresetColours"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgIDEPresetColours") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("##NODATA##")>  _
        Public Property cfgScreenCodeCopyBuffer() As String
            Get
                Return CType(Me("cfgScreenCodeCopyBuffer"),String)
            End Get
            Set
                Me("cfgScreenCodeCopyBuffer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgAutoCompleteBrackets() As Boolean
            Get
                Return CType(Me("cfgAutoCompleteBrackets"),Boolean)
            End Get
            Set
                Me("cfgAutoCompleteBrackets") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgDbgShowStackAsWords() As Boolean
            Get
                Return CType(Me("cfgDbgShowStackAsWords"),Boolean)
            End Get
            Set
                Me("cfgDbgShowStackAsWords") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgDbgShowWatchAsWords() As Boolean
            Get
                Return CType(Me("cfgDbgShowWatchAsWords"),Boolean)
            End Get
            Set
                Me("cfgDbgShowWatchAsWords") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgBoxUseCurrentChar() As Boolean
            Get
                Return CType(Me("cfgBoxUseCurrentChar"),Boolean)
            End Get
            Set
                Me("cfgBoxUseCurrentChar") = value
            End Set
        End Property
    End Class
End Namespace
