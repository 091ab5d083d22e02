Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgOutputVisible() As Boolean
            Get
                Return CType(Me("cfgOutputVisible"),Boolean)
            End Get
            Set
                Me("cfgOutputVisible") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgProjectVisible() As Boolean
            Get
                Return CType(Me("cfgProjectVisible"),Boolean)
            End Get
            Set
                Me("cfgProjectVisible") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgInfoVisible() As Boolean
            Get
                Return CType(Me("cfgInfoVisible"),Boolean)
            End Get
            Set
                Me("cfgInfoVisible") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowStartPage() As Boolean
            Get
                Return CType(Me("cfgShowStartPage"),Boolean)
            End Get
            Set
                Me("cfgShowStartPage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgNagFileInclude() As Boolean
            Get
                Return CType(Me("cfgNagFileInclude"),Boolean)
            End Get
            Set
                Me("cfgNagFileInclude") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgItalicComment() As Boolean
            Get
                Return CType(Me("cfgItalicComment"),Boolean)
            End Get
            Set
                Me("cfgItalicComment") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgItalicDirective() As Boolean
            Get
                Return CType(Me("cfgItalicDirective"),Boolean)
            End Get
            Set
                Me("cfgItalicDirective") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgItalicKeyword() As Boolean
            Get
                Return CType(Me("cfgItalicKeyword"),Boolean)
            End Get
            Set
                Me("cfgItalicKeyword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgItalicNumber() As Boolean
            Get
                Return CType(Me("cfgItalicNumber"),Boolean)
            End Get
            Set
                Me("cfgItalicNumber") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgItalicOpcode() As Boolean
            Get
                Return CType(Me("cfgItalicOpcode"),Boolean)
            End Get
            Set
                Me("cfgItalicOpcode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgItalicText() As Boolean
            Get
                Return CType(Me("cfgItalicText"),Boolean)
            End Get
            Set
                Me("cfgItalicText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgAutoComplete() As Boolean
            Get
                Return CType(Me("cfgAutoComplete"),Boolean)
            End Get
            Set
                Me("cfgAutoComplete") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgWordWrap() As Boolean
            Get
                Return CType(Me("cfgWordWrap"),Boolean)
            End Get
            Set
                Me("cfgWordWrap") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgAutoLineNumber() As Boolean
            Get
                Return CType(Me("cfgAutoLineNumber"),Boolean)
            End Get
            Set
                Me("cfgAutoLineNumber") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowAssyTooltip() As Boolean
            Get
                Return CType(Me("cfgShowAssyTooltip"),Boolean)
            End Get
            Set
                Me("cfgShowAssyTooltip") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgUseIllegalOpcodes() As Boolean
            Get
                Return CType(Me("cfgUseIllegalOpcodes"),Boolean)
            End Get
            Set
                Me("cfgUseIllegalOpcodes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgOptimiseZP() As Boolean
            Get
                Return CType(Me("cfgOptimiseZP"),Boolean)
            End Get
            Set
                Me("cfgOptimiseZP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgDebugPersistWindows() As Boolean
            Get
                Return CType(Me("cfgDebugPersistWindows"),Boolean)
            End Get
            Set
                Me("cfgDebugPersistWindows") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgGitAutoAdd() As Boolean
            Get
                Return CType(Me("cfgGitAutoAdd"),Boolean)
            End Get
            Set
                Me("cfgGitAutoAdd") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgSetFocusToVKbd() As Boolean
            Get
                Return CType(Me("cfgSetFocusToVKbd"),Boolean)
            End Get
            Set
                Me("cfgSetFocusToVKbd") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgPadSprites() As Boolean
            Get
                Return CType(Me("cfgPadSprites"),Boolean)
            End Get
            Set
                Me("cfgPadSprites") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgUseDescAsLabel() As Boolean
            Get
                Return CType(Me("cfgUseDescAsLabel"),Boolean)
            End Get
            Set
                Me("cfgUseDescAsLabel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgSptDataGenDecimal() As Boolean
            Get
                Return CType(Me("cfgSptDataGenDecimal"),Boolean)
            End Get
            Set
                Me("cfgSptDataGenDecimal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgWordWrapMode() As Integer
            Get
                Return CType(Me("cfgWordWrapMode"),Integer)
            End Get
            Set
                Me("cfgWordWrapMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property cfgTabSpaces() As Integer
            Get
                Return CType(Me("cfgTabSpaces"),Integer)
            End Get
            Set
                Me("cfgTabSpaces") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgLineSpacing() As Integer
            Get
                Return CType(Me("cfgLineSpacing"),Integer)
            End Get
            Set
                Me("cfgLineSpacing") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("80")>  _
        Public Property cfgColumnIndicator() As Integer
            Get
                Return CType(Me("cfgColumnIndicator"),Integer)
            End Get
            Set
                Me("cfgColumnIndicator") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("16")>  _
        Public Property cfgAutoLabelColumnWidth() As Integer
            Get
                Return CType(Me("cfgAutoLabelColumnWidth"),Integer)
            End Get
            Set
                Me("cfgAutoLabelColumnWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgAssyDumpLevel() As Integer
            Get
                Return CType(Me("cfgAssyDumpLevel"),Integer)
            End Get
            Set
                Me("cfgAssyDumpLevel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property cfgDebugSlowExecTime() As Integer
            Get
                Return CType(Me("cfgDebugSlowExecTime"),Integer)
            End Get
            Set
                Me("cfgDebugSlowExecTime") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgPalette() As Integer
            Get
                Return CType(Me("cfgPalette"),Integer)
            End Get
            Set
                Me("cfgPalette") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgpgXFrom() As Integer
            Get
                Return CType(Me("cfgpgXFrom"),Integer)
            End Get
            Set
                Me("cfgpgXFrom") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgScreenDesignerDefaultAction() As Integer
            Get
                Return CType(Me("cfgScreenDesignerDefaultAction"),Integer)
            End Get
            Set
                Me("cfgScreenDesignerDefaultAction") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7680")>  _
        Public Property cfgVideoV20ScreenAddress() As Integer
            Get
                Return CType(Me("cfgVideoV20ScreenAddress"),Integer)
            End Get
            Set
                Me("cfgVideoV20ScreenAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1024")>  _
        Public Property cfgVideoC64ScreenAddress() As Integer
            Get
                Return CType(Me("cfgVideoC64ScreenAddress"),Integer)
            End Get
            Set
                Me("cfgVideoC64ScreenAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3072")>  _
        Public Property cfgVideoC16Plus4ScreenAddress() As Integer
            Get
                Return CType(Me("cfgVideoC16Plus4ScreenAddress"),Integer)
            End Get
            Set
                Me("cfgVideoC16Plus4ScreenAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("32768")>  _
        Public Property cfgVideoPETBV2ScreenAddress() As Integer
            Get
                Return CType(Me("cfgVideoPETBV2ScreenAddress"),Integer)
            End Get
            Set
                Me("cfgVideoPETBV2ScreenAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("32768")>  _
        Public Property cfgVideoPETBV4ScreenAddress() As Integer
            Get
                Return CType(Me("cfgVideoPETBV4ScreenAddress"),Integer)
            End Get
            Set
                Me("cfgVideoPETBV4ScreenAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgAssyDumpDisplay() As Byte
            Get
                Return CType(Me("cfgAssyDumpDisplay"),Byte)
            End Get
            Set
                Me("cfgAssyDumpDisplay") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgHelpFile() As String
            Get
                Return CType(Me("cfgHelpFile"),String)
            End Get
            Set
                Me("cfgHelpFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("TempAssy.asm")>  _
        Public Property cfgTempAssyFile() As String
            Get
                Return CType(Me("cfgTempAssyFile"),String)
            End Get
            Set
                Me("cfgTempAssyFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("TempBASIC.bas")>  _
        Public Property cfgTempBASICFile() As String
            Get
                Return CType(Me("cfgTempBASICFile"),String)
            End Get
            Set
                Me("cfgTempBASICFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgDumpReport() As String
            Get
                Return CType(Me("cfgDumpReport"),String)
            End Get
            Set
                Me("cfgDumpReport") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgKickJarLocation() As String
            Get
                Return CType(Me("cfgKickJarLocation"),String)
            End Get
            Set
                Me("cfgKickJarLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgKickJavaBinLocation() As String
            Get
                Return CType(Me("cfgKickJavaBinLocation"),String)
            End Get
            Set
                Me("cfgKickJavaBinLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgC64DebuggerParams() As String
            Get
                Return CType(Me("cfgC64DebuggerParams"),String)
            End Get
            Set
                Me("cfgC64DebuggerParams") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("# {project}: {comment} ({author}, {now})"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"*.obj")>  _
        Public Property cfgGitIgnore() As String
            Get
                Return CType(Me("cfgGitIgnore"),String)
            End Get
            Set
                Me("cfgGitIgnore") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgCustomGitColours() As String
            Get
                Return CType(Me("cfgCustomGitColours"),String)
            End Get
            Set
                Me("cfgCustomGitColours") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("x")>  _
        Public Property cfgpgFunction() As String
            Get
                Return CType(Me("cfgpgFunction"),String)
            End Get
            Set
                Me("cfgpgFunction") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255")>  _
        Public Property cfgpgXTo() As String
            Get
                Return CType(Me("cfgpgXTo"),String)
            End Get
            Set
                Me("cfgpgXTo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgpgXStep() As String
            Get
                Return CType(Me("cfgpgXStep"),String)
            End Get
            Set
                Me("cfgpgXStep") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Sprite Editor ")>  _
        Public Property cfgSpriteEdTitle() As String
            Get
                Return CType(Me("cfgSpriteEdTitle"),String)
            End Get
            Set
                Me("cfgSpriteEdTitle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0")>  _
        Public Property cfgClrBlack() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrBlack"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrBlack") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255, 255, 255")>  _
        Public Property cfgClrWhite() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrWhite"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrWhite") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("104, 55, 43")>  _
        Public Property cfgClrRed() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrRed"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrRed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("112, 164, 178")>  _
        Public Property cfgClrCyan() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrCyan"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrCyan") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("111, 61, 134")>  _
        Public Property cfgClrPurple() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrPurple"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrPurple") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("88, 141, 67")>  _
        Public Property cfgClrGreen() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrGreen"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrGreen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("53, 40, 121")>  _
        Public Property cfgClrBlue() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrBlue"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrBlue") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("184, 199, 111")>  _
        Public Property cfgClrYellow() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrYellow"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrYellow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("111, 79, 37")>  _
        Public Property cfgClrOrange() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrOrange"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrOrange") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("67, 57, 0")>  _
        Public Property cfgClrBrown() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrBrown"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrBrown") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("154, 103, 89")>  _
        Public Property cfgClrLightRed() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrLightRed"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrLightRed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("68, 68, 68")>  _
        Public Property cfgClrDarkGray() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrDarkGray"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrDarkGray") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("108, 108, 108")>  _
        Public Property cfgClrMediumGray() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrMediumGray"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrMediumGray") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("154, 210, 132")>  _
        Public Property cfgClrLightGreen() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrLightGreen"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrLightGreen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("108, 94, 181")>  _
        Public Property cfgClrLightBlue() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrLightBlue"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrLightBlue") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("149, 149, 149")>  _
        Public Property cfgClrLightGray() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgClrLightGray"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgClrLightGray") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property cfgTextColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgTextColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgTextColour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>  _
        Public Property cfgKeywordColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgKeywordColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgKeywordColour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Green")>  _
        Public Property cfgCommentColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgCommentColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgCommentColour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Maroon")>  _
        Public Property cfgNumberColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgNumberColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgNumberColour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Purple")>  _
        Public Property cfgDirectiveTextColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgDirectiveTextColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgDirectiveTextColour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Red")>  _
        Public Property cfgIllegalOpcodeColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIllegalOpcodeColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIllegalOpcodeColour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property cfgEditBackgroundColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgEditBackgroundColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgEditBackgroundColour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Transparent")>  _
        Public Property cfgCurrentLineColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgCurrentLineColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgCurrentLineColour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("WhiteSmoke")>  _
        Public Property cfgIDELineNoBackground() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDELineNoBackground"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDELineNoBackground") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Teal")>  _
        Public Property cfgIDELineNoText() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgIDELineNoText"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgIDELineNoText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&" />")>  _
        Public Property cfgMRUList() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgMRUList"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgMRUList") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Guessing Game</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>PI</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgPETBV2BASICSamples() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgPETBV2BASICSamples"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgPETBV2BASICSamples") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Hello World</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgPETBV2AssemblySamples() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgPETBV2AssemblySamples"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgPETBV2AssemblySamples") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Guessing Game</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Pi</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgPETBV4BASICSamples() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgPETBV4BASICSamples"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgPETBV4BASICSamples") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>Hello World</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgPETBV4AssemblySamples() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgPETBV4AssemblySamples"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgPETBV4AssemblySamples") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100, 100")>  _
        Public Property cfgAssemblyDumpLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgAssemblyDumpLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgAssemblyDumpLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300, 375")>  _
        Public Property cfgAssemblyDumpSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("cfgAssemblyDumpSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("cfgAssemblyDumpSize") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the C64 target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuC64() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuC64"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuC64") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the VIC20 target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuVIC20() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuVIC20"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuVIC20") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the VIC203K target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuVIC203K() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuVIC203K"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuVIC203K") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the VIC208K target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuVIC208K() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuVIC208K"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuVIC208K") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the C128 target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuC128() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuC128"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuC128") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the C16 target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuC16() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuC16"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuC16") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the Plus4 target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuPlus4() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuPlus4"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuPlus4") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the PETBV2 target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuPETBV2() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuPETBV2"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuPETBV2") = value
            End Set
        End Property

        ''' <summary>
        ''' The emulator of the PETBV4 target, laid out as cfgEmuMega65: path, auto-start file, parameters (%prg is the program), close if running, seconds to wait (Constants.EmuSettings).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>&lt;Enter Emulator and Path&gt;</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>auto.prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>%prg</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>true</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  <string>1</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</ArrayOfString>")>  _
        Public Property cfgEmuPETBV4() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cfgEmuPETBV4"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("cfgEmuPETBV4") = value
            End Set
        End Property

        ''' <summary>
        ''' The outside C64 debugger program that Open Debugger starts; its parameters are cfgC64DebuggerParams.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgC64DebuggerPath() As String
            Get
                Return CType(Me("cfgC64DebuggerPath"),String)
            End Get
            Set
                Me("cfgC64DebuggerPath") = value
            End Set
        End Property

        ''' <summary>
        ''' The web address the Homepage items open; empty until the user sets one.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgHomepageAddress() As String
            Get
                Return CType(Me("cfgHomepageAddress"),String)
            End Get
            Set
                Me("cfgHomepageAddress") = value
            End Set
        End Property

        ''' <summary>
        ''' The web address the Bug Report/Comment items open; empty until the user sets one.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgBugReportAddress() As String
            Get
                Return CType(Me("cfgBugReportAddress"),String)
            End Get
            Set
                Me("cfgBugReportAddress") = value
            End Set
        End Property

        ''' <summary>
        ''' The web address the Donate item opens; empty until the user sets one.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgDonateAddress() As String
            Get
                Return CType(Me("cfgDonateAddress"),String)
            End Get
            Set
                Me("cfgDonateAddress") = value
            End Set
        End Property

        ''' <summary>
        ''' The web address the Buy me a coffee item opens; empty until the user sets one.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgCoffeeAddress() As String
            Get
                Return CType(Me("cfgCoffeeAddress"),String)
            End Get
            Set
                Me("cfgCoffeeAddress") = value
            End Set
        End Property

        ''' <summary>
        ''' The options General page: Auto Refresh Project Information.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgAutoRefreshLabVars() As Boolean
            Get
                Return CType(Me("cfgAutoRefreshLabVars"),Boolean)
            End Get
            Set
                Me("cfgAutoRefreshLabVars") = value
            End Set
        End Property

        ''' <summary>
        ''' The options General page: show the memory viewer when a build goes to memory.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgShowMemory() As Boolean
            Get
                Return CType(Me("cfgShowMemory"),Boolean)
            End Get
            Set
                Me("cfgShowMemory") = value
            End Set
        End Property

        ''' <summary>
        ''' The options General page: Use current culture.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgUseCurrentCulture() As Boolean
            Get
                Return CType(Me("cfgUseCurrentCulture"),Boolean)
            End Get
            Set
                Me("cfgUseCurrentCulture") = value
            End Set
        End Property

        ''' <summary>
        ''' The options General page: Use VS Build shortcut keys.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgVSShortcuts() As Boolean
            Get
                Return CType(Me("cfgVSShortcuts"),Boolean)
            End Get
            Set
                Me("cfgVSShortcuts") = value
            End Set
        End Property

        ''' <summary>
        ''' The options General page: seconds between scans for tasks.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property cfgTaskScanPeriod() As Integer
            Get
                Return CType(Me("cfgTaskScanPeriod"),Integer)
            End Get
            Set
                Me("cfgTaskScanPeriod") = value
            End Set
        End Property

        ''' <summary>
        ''' The options Fonts page: the font dialogs offer mono-spaced fonts only.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgMonoFontsOnly() As Boolean
            Get
                Return CType(Me("cfgMonoFontsOnly"),Boolean)
            End Get
            Set
                Me("cfgMonoFontsOnly") = value
            End Set
        End Property

        ''' <summary>
        ''' The options prg Import page: runs of spaces become {space * n} codes.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgImportConvertSpaces() As Boolean
            Get
                Return CType(Me("cfgImportConvertSpaces"),Boolean)
            End Get
            Set
                Me("cfgImportConvertSpaces") = value
            End Set
        End Property

        ''' <summary>
        ''' The options Git page: a new repository gets the default ignore list.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgGitCreateIgnoreList() As Boolean
            Get
                Return CType(Me("cfgGitCreateIgnoreList"),Boolean)
            End Get
            Set
                Me("cfgGitCreateIgnoreList") = value
            End Set
        End Property

        ''' <summary>
        ''' The options Git page: the colour of inserted lines in a diff.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("LightGreen")>  _
        Public Property cfgGitInsertedColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgGitInsertedColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgGitInsertedColour") = value
            End Set
        End Property

        ''' <summary>
        ''' The options Git page: the colour of deleted lines in a diff.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("LightPink")>  _
        Public Property cfgGitDeletedColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgGitDeletedColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgGitDeletedColour") = value
            End Set
        End Property

        ''' <summary>
        ''' The options Git page: the opacity (percent) of the diff colours.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property cfgGitOpacity() As Integer
            Get
                Return CType(Me("cfgGitOpacity"),Integer)
            End Get
            Set
                Me("cfgGitOpacity") = value
            End Set
        End Property

        ''' <summary>
        ''' The options Screen Editor page: character colours load with a character set.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgLoadColoursWithCharset() As Boolean
            Get
                Return CType(Me("cfgLoadColoursWithCharset"),Boolean)
            End Get
            Set
                Me("cfgLoadColoursWithCharset") = value
            End Set
        End Property

        ''' <summary>
        ''' The options Screen Editor page: the default characters of quick select keys 1 to 9.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("32,160,102,64,93,112,110,109,125")>  _
        Public Property cfgQuickSelectChars() As String
            Get
                Return CType(Me("cfgQuickSelectChars"),String)
            End Get
            Set
                Me("cfgQuickSelectChars") = value
            End Set
        End Property

        ''' <summary>
        ''' The options Screen Editor page: a loaded character set is associated with the screen designer file.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgAssociateCharSet() As Boolean
            Get
                Return CType(Me("cfgAssociateCharSet"),Boolean)
            End Get
            Set
                Me("cfgAssociateCharSet") = value
            End Set
        End Property

        ''' <summary>
        ''' The options General page: show the error list when a build has errors.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowErrorWindow() As Boolean
            Get
                Return CType(Me("cfgShowErrorWindow"),Boolean)
            End Get
            Set
                Me("cfgShowErrorWindow") = value
            End Set
        End Property

        ''' <summary>
        ''' The options General page: show file information when the project is saved.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowFileInfo() As Boolean
            Get
                Return CType(Me("cfgShowFileInfo"),Boolean)
            End Get
            Set
                Me("cfgShowFileInfo") = value
            End Set
        End Property

        ''' <summary>
        ''' The options General page: the step of automatic BASIC line numbers.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgAutoLineNumberInc() As Integer
            Get
                Return CType(Me("cfgAutoLineNumberInc"),Integer)
            End Get
            Set
                Me("cfgAutoLineNumberInc") = value
            End Set
        End Property

        ''' <summary>
        ''' Mono's settings store writes a setting that was never assigned as an empty value, which
        ''' reads back as "" at the next start. Each value is assigned to itself before a save, so
        ''' every setting is written as it stands.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each oProperty As Global.System.Configuration.SettingsProperty In Me.Properties
                Me(oProperty.Name) = Me(oProperty.Name)
            Next
        End Sub
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CBMPrgGen.My.MySettings
            Get
                Return Global.CBMPrgGen.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
