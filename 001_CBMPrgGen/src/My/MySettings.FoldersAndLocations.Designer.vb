Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property cfgIDESourceOverview() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDESourceOverview"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDESourceOverview") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001"& _ 
            "/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emu"& _ 
            "lator And Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto .prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>-prg %prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuMega65() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuMega65"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuMega65") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<Not Set>")>  _
        Public Property cfgDefaultProjectMega65PathAndName() As String
            Get
                Return CType(Me("cfgDefaultProjectMega65PathAndName"),String)
            End Get
            Set
                Me("cfgDefaultProjectMega65PathAndName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001"& _ 
            "/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Circl"& _ 
            "es</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Dots</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Ellipse</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>En"& _ 
            "velope</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Filter</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Joystick</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Play</string>"& _ 
            ""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Polygon</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Portamento</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Sound</string"& _ 
            ">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Tempo</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgMega65BASICSamples() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgMega65BASICSamples"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgMega65BASICSamples") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001"& _ 
            "/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Hello"& _ 
            " World</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgMega65AssemblySamples() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgMega65AssemblySamples"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgMega65AssemblySamples") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgImportAsUppercase() As Boolean
            Get
                Return CType(Me("cfgImportAsUppercase"),Boolean)
            End Get
            Set
                Me("cfgImportAsUppercase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgIgnoreAssyWarning() As Boolean
            Get
                Return CType(Me("cfgIgnoreAssyWarning"),Boolean)
            End Get
            Set
                Me("cfgIgnoreAssyWarning") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgNagMega65NoKick() As Boolean
            Get
                Return CType(Me("cfgNagMega65NoKick"),Boolean)
            End Get
            Set
                Me("cfgNagMega65NoKick") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgDGMaxY() As String
            Get
                Return CType(Me("cfgDGMaxY"),String)
            End Get
            Set
                Me("cfgDGMaxY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgDGMinY() As String
            Get
                Return CType(Me("cfgDGMinY"),String)
            End Get
            Set
                Me("cfgDGMinY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("BASIC Files")>  _
        Public Property cfgDIrBASICFiles() As String
            Get
                Return CType(Me("cfgDIrBASICFiles"),String)
            End Get
            Set
                Me("cfgDIrBASICFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Assembly Files")>  _
        Public Property cfgDirAssyFiles() As String
            Get
                Return CType(Me("cfgDirAssyFiles"),String)
            End Get
            Set
                Me("cfgDirAssyFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Character Sets")>  _
        Public Property cfgDirCharSets() As String
            Get
                Return CType(Me("cfgDirCharSets"),String)
            End Get
            Set
                Me("cfgDirCharSets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Sprite Data")>  _
        Public Property cfgDirSpriteData() As String
            Get
                Return CType(Me("cfgDirSpriteData"),String)
            End Get
            Set
                Me("cfgDirSpriteData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Screen Designs")>  _
        Public Property cfgDirScreenDesigns() As String
            Get
                Return CType(Me("cfgDirScreenDesigns"),String)
            End Get
            Set
                Me("cfgDirScreenDesigns") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("SID Settings")>  _
        Public Property cfgDirSIDSettings() As String
            Get
                Return CType(Me("cfgDirSIDSettings"),String)
            End Get
            Set
                Me("cfgDirSIDSettings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Misc Files")>  _
        Public Property cfgDirMiscFiles() As String
            Get
                Return CType(Me("cfgDirMiscFiles"),String)
            End Get
            Set
                Me("cfgDirMiscFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDbgStatemanagerPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDbgStatemanagerPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDbgStatemanagerPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property cfgDbgStatemanagerSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("cfgDbgStatemanagerSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("cfgDbgStatemanagerSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Binaries")>  _
        Public Property cfgDirBinaryFiles() As String
            Get
                Return CType(Me("cfgDirBinaryFiles"),String)
            End Get
            Set
                Me("cfgDirBinaryFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001"& _ 
            "/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.cbmprj"& _ 
            "</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.dmp</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.tmp</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.dbg</string>"& _ 
            ""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.gitignore</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.cfg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.sym</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <stri"& _ 
            "ng>.asm_tmp</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.dbs</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.csv</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>.dsf</s"& _ 
            "tring>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgHideFiles() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgHideFiles"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgHideFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgDiskImageTool() As String
            Get
                Return CType(Me("cfgDiskImageTool"),String)
            End Get
            Set
                Me("cfgDiskImageTool") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgViewFullProjectPath() As Boolean
            Get
                Return CType(Me("cfgViewFullProjectPath"),Boolean)
            End Get
            Set
                Me("cfgViewFullProjectPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgSysGenOption() As Integer
            Get
                Return CType(Me("cfgSysGenOption"),Integer)
            End Get
            Set
                Me("cfgSysGenOption") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgObfuscation() As String
            Get
                Return CType(Me("cfgObfuscation"),String)
            End Get
            Set
                Me("cfgObfuscation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgSysLineNumber() As Integer
            Get
                Return CType(Me("cfgSysLineNumber"),Integer)
            End Get
            Set
                Me("cfgSysLineNumber") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgSysComment() As String
            Get
                Return CType(Me("cfgSysComment"),String)
            End Get
            Set
                Me("cfgSysComment") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgPBASICStart() As Integer
            Get
                Return CType(Me("cfgPBASICStart"),Integer)
            End Get
            Set
                Me("cfgPBASICStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgPBASICIncrement() As Integer
            Get
                Return CType(Me("cfgPBASICIncrement"),Integer)
            End Get
            Set
                Me("cfgPBASICIncrement") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("@")>  _
        Public Property cfgPBASICLabelPrefix() As String
            Get
                Return CType(Me("cfgPBASICLabelPrefix"),String)
            End Get
            Set
                Me("cfgPBASICLabelPrefix") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgExtV2() As String
            Get
                Return CType(Me("cfgExtV2"),String)
            End Get
            Set
                Me("cfgExtV2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgExtV7() As String
            Get
                Return CType(Me("cfgExtV7"),String)
            End Get
            Set
                Me("cfgExtV7") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgExtV35() As String
            Get
                Return CType(Me("cfgExtV35"),String)
            End Get
            Set
                Me("cfgExtV35") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgExtV4() As String
            Get
                Return CType(Me("cfgExtV4"),String)
            End Get
            Set
                Me("cfgExtV4") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgExtMega65() As String
            Get
                Return CType(Me("cfgExtMega65"),String)
            End Get
            Set
                Me("cfgExtMega65") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgExtEnabled() As Boolean
            Get
                Return CType(Me("cfgExtEnabled"),Boolean)
            End Get
            Set
                Me("cfgExtEnabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("14")>  _
        Public Property cfgDefaultImportColour() As Byte
            Get
                Return CType(Me("cfgDefaultImportColour"),Byte)
            End Get
            Set
                Me("cfgDefaultImportColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgPreviewpBASIC() As Boolean
            Get
                Return CType(Me("cfgPreviewpBASIC"),Boolean)
            End Get
            Set
                Me("cfgPreviewpBASIC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>  _
        Public Property cfgCustomLoadAddress() As Integer
            Get
                Return CType(Me("cfgCustomLoadAddress"),Integer)
            End Get
            Set
                Me("cfgCustomLoadAddress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgFilesSEQShowCharacterCount() As Boolean
            Get
                Return CType(Me("cfgFilesSEQShowCharacterCount"),Boolean)
            End Get
            Set
                Me("cfgFilesSEQShowCharacterCount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgFilesSEQShowLineNumbers() As Boolean
            Get
                Return CType(Me("cfgFilesSEQShowLineNumbers"),Boolean)
            End Get
            Set
                Me("cfgFilesSEQShowLineNumbers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgShowTimeInOutput() As Boolean
            Get
                Return CType(Me("cfgShowTimeInOutput"),Boolean)
            End Get
            Set
                Me("cfgShowTimeInOutput") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDbgTranscriptPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDbgTranscriptPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDbgTranscriptPos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property cfgDbgTranscriptSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("cfgDbgTranscriptSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("cfgDbgTranscriptSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgDebugLogTransactions() As Boolean
            Get
                Return CType(Me("cfgDebugLogTransactions"),Boolean)
            End Get
            Set
                Me("cfgDebugLogTransactions") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgLastBrowseLocation() As String
            Get
                Return CType(Me("cfgLastBrowseLocation"),String)
            End Get
            Set
                Me("cfgLastBrowseLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{f}, {h}, {l}")>  _
        Public Property cfgKeyboardOutput() As String
            Get
                Return CType(Me("cfgKeyboardOutput"),String)
            End Get
            Set
                Me("cfgKeyboardOutput") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgNagOutputDirectory() As Boolean
            Get
                Return CType(Me("cfgNagOutputDirectory"),Boolean)
            End Get
            Set
                Me("cfgNagOutputDirectory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowSpaceColourValues() As Boolean
            Get
                Return CType(Me("cfgShowSpaceColourValues"),Boolean)
            End Get
            Set
                Me("cfgShowSpaceColourValues") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Yellow")>  _
        Public Property cfgShowSpaceColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgShowSpaceColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgShowSpaceColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenAssyAddTerminator() As Boolean
            Get
                Return CType(Me("cfgGenAssyAddTerminator"),Boolean)
            End Get
            Set
                Me("cfgGenAssyAddTerminator") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgCheckForNewVersion() As Boolean
            Get
                Return CType(Me("cfgCheckForNewVersion"),Boolean)
            End Get
            Set
                Me("cfgCheckForNewVersion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgPIAsKeyword() As Boolean
            Get
                Return CType(Me("cfgPIAsKeyword"),Boolean)
            End Get
            Set
                Me("cfgPIAsKeyword") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgSkipKernalCalls() As Boolean
            Get
                Return CType(Me("cfgSkipKernalCalls"),Boolean)
            End Get
            Set
                Me("cfgSkipKernalCalls") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgExtX16() As String
            Get
                Return CType(Me("cfgExtX16"),String)
            End Get
            Set
                Me("cfgExtX16") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001"& _ 
            "/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Ent"& _ 
            "er Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuX16() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuX16"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuX16") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<Not Set>")>  _
        Public Property cfgDefaultProjectX16PathAndName() As String
            Get
                Return CType(Me("cfgDefaultProjectX16PathAndName"),String)
            End Get
            Set
                Me("cfgDefaultProjectX16PathAndName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDlgAnimationLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDlgAnimationLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDlgAnimationLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDlgScratchPadLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDlgScratchPadLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDlgScratchPadLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDlgSDPaletteLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDlgSDPaletteLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDlgSDPaletteLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDlgSDNavigationLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDlgSDNavigationLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDlgSDNavigationLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgDlgSDUseVKbd() As Boolean
            Get
                Return CType(Me("cfgDlgSDUseVKbd"),Boolean)
            End Get
            Set
                Me("cfgDlgSDUseVKbd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDlgSDVKBDLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDlgSDVKBDLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDlgSDVKBDLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgfrmFltECMPaletteLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgfrmFltECMPaletteLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgfrmFltECMPaletteLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgfrmFltExtPaletteLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgfrmFltExtPaletteLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgfrmFltExtPaletteLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgfrmFltPaletteLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgfrmFltPaletteLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgfrmFltPaletteLocation") = value
            End Set
        End Property
    End Class
End Namespace
