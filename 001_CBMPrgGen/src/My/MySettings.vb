' Holds the program's per-user preferences as typed properties over the .NET settings store. Each
' property reads and writes one named entry through the inherited string indexer and casts the
' boxed value back to its declared type. The entries cover cartridge options, import and
' code-generation options for BASIC and assembly output, editor colours and cursor behaviour,
' message filtering, recent-project handling, and positions and sizes of debugger windows. Every
' property is user-scoped, so each can change at run time and is kept per Windows user once the
' settings are saved. Before a value has been saved, a read returns the converted default from its
' attribute, or the type's default where no attribute is given.
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Both accessors pass the key string to the indexer, and it must equal the property name
        ''' exactly. The base class builds its setting list from these properties and looks values
        ''' up by that name, so a mismatch throws SettingsPropertyNotFoundException on first use.
        ''' Renaming a property also renames the stored key: values a user saved under the old name
        ''' stop being read, and the default applies again. Here the default text "0" is converted
        ''' to the Integer 0.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCrtCartType() As Integer
            Get
                ' The indexer returns a boxed Object, and CType unboxes it to Integer. Stored
                ' values are loaded when a setting is first accessed, so the first read of any
                ' property can be the one that opens the user configuration file.
                Return CType(Me("cfgCrtCartType"),Integer)
            End Get
            Set
                ' Assigning through the indexer first raises SettingChanging, and a handler that
                ' sets Cancel keeps the old value. Otherwise the value is stored and
                ' PropertyChanged fires. The change lives only in memory until Save is called on
                ' the settings object.
                Me("cfgCrtCartType") = value
            End Set
        End Property

        ''' <summary>
        ''' The default text "False" is converted to Boolean, so a user with no saved value reads
        ''' False. This flag is stored apart from the GAME flag below, and nothing here keeps the
        ''' two in step.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgCrtEXROMActive() As Boolean
            Get
                ' The cast matches because the setter only accepts a Boolean, so the stored object
                ' always has the type this CType expects.
                Return CType(Me("cfgCrtEXROMActive"),Boolean)
            End Get
            Set
                Me("cfgCrtEXROMActive") = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False like the EXROM flag. The two are read and written separately, so a
        ''' caller that needs a particular combination has to set each one.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgCrtGAMEActive() As Boolean
            Get
                Return CType(Me("cfgCrtGAMEActive"),Boolean)
            End Get
            Set
                Me("cfgCrtGAMEActive") = value
            End Set
        End Property

        ''' <summary>
        ''' The default is the literal text CHIP. The setter stores any string it is given without
        ''' checking length or content, so code that reads this value has to handle text other than
        ''' the default.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("CHIP")>  _
        Public Property cfgCrtROMSig() As String
            Get
                Return CType(Me("cfgCrtROMSig"),String)
            End Get
            Set
                Me("cfgCrtROMSig") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 0. No range is enforced here, and any Integer, including a negative one,
        ''' is stored as given.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgCrtChipType() As Integer
            Get
                Return CType(Me("cfgCrtChipType"),Integer)
            End Get
            Set
                Me("cfgCrtChipType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<none>")>  _
        Public Property cfgLastPaletteDirectory() As String
            Get
                Return CType(Me("cfgLastPaletteDirectory"),String)
            End Get
            Set
                ' The assigned directory string is stored verbatim. No existence check is made, so
                ' a remembered folder that has since been removed is still returned.
                Me("cfgLastPaletteDirectory") = value
            End Set
        End Property

        ''' <summary>
        ''' Declared as String although the default looks numeric. The getter returns the text
        ''' "1000", not the number 1000, so callers have to parse it and deal with saved text that
        ''' is not a valid number.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
        Public Property cfgImportBASStart() As String
            Get
                Return CType(Me("cfgImportBASStart"),String)
            End Get
            Set
                ' The setter takes any string, so text such as "abc" is kept and only fails later
                ' when a caller tries to convert it.
                Me("cfgImportBASStart") = value
            End Set
        End Property

        ''' <summary>
        ''' Another numeric-looking value held as text, with default "10". Like the start value, the
        ''' reader must parse it.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgImportBASInc() As String
            Get
                Return CType(Me("cfgImportBASInc"),String)
            End Get
            Set
                Me("cfgImportBASInc") = value
            End Set
        End Property

        ''' <summary>
        ''' Text default "20". It is stored and returned as a String, and neither accessor validates
        ''' it as a number.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property cfgImportData() As String
            Get
                Return CType(Me("cfgImportData"),String)
            End Get
            Set
                Me("cfgImportData") = value
            End Set
        End Property

        ''' <summary>
        ''' Text default "0". Parsing it gives 0, so a reader that converts this value gets zero on
        ''' a fresh profile.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgImportSkip() As String
            Get
                Return CType(Me("cfgImportSkip"),String)
            End Get
            Set
                Me("cfgImportSkip") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 1. Unlike the neighbouring import values this one is typed, so a
        ''' non-integer assignment fails either at compile time or with a conversion error, not at a
        ''' later parse.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgImportDestination() As Integer
            Get
                Return CType(Me("cfgImportDestination"),Integer)
            End Get
            Set
                Me("cfgImportDestination") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False, read independently of the start-address text that follows.
        ''' Nothing here ties the two together.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgImportHasStart() As Boolean
            Get
                Return CType(Me("cfgImportHasStart"),Boolean)
            End Get
            Set
                Me("cfgImportHasStart") = value
            End Set
        End Property

        ''' <summary>
        ''' The default text "$1000" keeps its leading dollar sign, so Integer.Parse on the raw
        ''' value throws FormatException. A reader must strip the sign before converting.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("$1000")>  _
        Public Property cfgImportAssyStartAddress() As String
            Get
                Return CType(Me("cfgImportAssyStartAddress"),String)
            End Get
            Set
                Me("cfgImportAssyStartAddress") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 1, stored separately from cfgImportDestination even though both start at
        ''' the same value, so changing one leaves the other as it was.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgImportDestinationData() As Integer
            Get
                Return CType(Me("cfgImportDestinationData"),Integer)
            End Get
            Set
                Me("cfgImportDestinationData") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, so a fresh profile reads True here before the user changes anything.
        ''' Compare cfgGenBASICDataAll further down, which defaults to False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgGenAssyGenAllData() As Boolean
            Get
                Return CType(Me("cfgGenAssyGenAllData"),Boolean)
            End Get
            Set
                Me("cfgGenAssyGenAllData") = value
            End Set
        End Property

        ''' <summary>
        ''' The first and last screen values for assembly output are plain strings. Parsing them,
        ''' and checking that the first does not exceed the last, belong to the code that reads
        ''' them.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgGenAssyFirstScreen() As String
            Get
                Return CType(Me("cfgGenAssyFirstScreen"),String)
            End Get
            Set
                Me("cfgGenAssyFirstScreen") = value
            End Set
        End Property

        ''' <summary>
        ''' Paired with the first-screen value above, but saved and loaded as an independent entry.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgGenAssyLastScreen() As String
            Get
                Return CType(Me("cfgGenAssyLastScreen"),String)
            End Get
            Set
                Me("cfgGenAssyLastScreen") = value
            End Set
        End Property

        ''' <summary>
        ''' Converted from the default text "False" when no saved value exists.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenAssyGenColourData() As Boolean
            Get
                Return CType(Me("cfgGenAssyGenColourData"),Boolean)
            End Get
            Set
                Me("cfgGenAssyGenColourData") = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False, whereas the BASIC counterpart cfgGenBASICGenDataRange defaults to
        ''' True. The two output kinds therefore start with different range behaviour.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenAssyGenDataRange() As Boolean
            Get
                Return CType(Me("cfgGenAssyGenDataRange"),Boolean)
            End Get
            Set
                Me("cfgGenAssyGenDataRange") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False, kept apart from the list text that follows. The text survives
        ''' when this flag is turned off.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenAssyGenDataList() As Boolean
            Get
                Return CType(Me("cfgGenAssyGenDataList"),Boolean)
            End Get
            Set
                Me("cfgGenAssyGenDataList") = value
            End Set
        End Property

        ''' <summary>
        ''' The list text is neither split nor checked here. Its format is whatever the reading code
        ''' expects, and it is saved exactly as assigned.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgGenAssyDataList() As String
            Get
                Return CType(Me("cfgGenAssyDataList"),String)
            End Get
            Set
                Me("cfgGenAssyDataList") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 0. As with the other integers here, the stored number is returned as is
        ''' with no bounds applied.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgGenAssyGCBoxes() As Integer
            Get
                Return CType(Me("cfgGenAssyGCBoxes"),Integer)
            End Get
            Set
                Me("cfgGenAssyGCBoxes") = value
            End Set
        End Property

        ''' <summary>
        ''' The file path text is stored without normalising it or checking that the file exists.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgGenAssyBinaryFile() As String
            Get
                Return CType(Me("cfgGenAssyBinaryFile"),String)
            End Get
            Set
                Me("cfgGenAssyBinaryFile") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenAssyColourLuminance() As Boolean
            Get
                Return CType(Me("cfgGenAssyColourLuminance"),Boolean)
            End Get
            Set
                Me("cfgGenAssyColourLuminance") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False, independent of the other assembly formatting flags around it.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenAssyGrouping() As Boolean
            Get
                Return CType(Me("cfgGenAssyGrouping"),Boolean)
            End Get
            Set
                Me("cfgGenAssyGrouping") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False. It sits beside the Integer cfgGenAssyFormatting, and the two are
        ''' separate entries that this class never reconciles.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenAssyCDFormatting() As Boolean
            Get
                Return CType(Me("cfgGenAssyCDFormatting"),Boolean)
            End Get
            Set
                Me("cfgGenAssyCDFormatting") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 0. Any Integer can be stored, so a reader that treats it as a choice
        ''' among options has to handle values it does not expect.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgGenAssyFormatting() As Integer
            Get
                Return CType(Me("cfgGenAssyFormatting"),Integer)
            End Get
            Set
                Me("cfgGenAssyFormatting") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, converted from the text "True".
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgBoxFillCurrChar() As Boolean
            Get
                Return CType(Me("cfgBoxFillCurrChar"),Boolean)
            End Get
            Set
                Me("cfgBoxFillCurrChar") = value
            End Set
        End Property

        ''' <summary>
        ''' One of three separate message filters (errors, information, warnings), all defaulting to
        ''' True. On a fresh profile all three kinds are enabled, and turning one off does not
        ''' change the others.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowErrors() As Boolean
            Get
                Return CType(Me("cfgShowErrors"),Boolean)
            End Get
            Set
                Me("cfgShowErrors") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, stored independently of the error and warning filters.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowInfo() As Boolean
            Get
                Return CType(Me("cfgShowInfo"),Boolean)
            End Get
            Set
                Me("cfgShowInfo") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, stored independently of the error and information filters.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgShowWarnings() As Boolean
            Get
                Return CType(Me("cfgShowWarnings"),Boolean)
            End Get
            Set
                Me("cfgShowWarnings") = value
            End Set
        End Property

        ''' <summary>
        ''' The file name text is kept verbatim, including any directory part a caller supplies.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgMakeFilename() As String
            Get
                Return CType(Me("cfgMakeFilename"),String)
            End Get
            Set
                Me("cfgMakeFilename") = value
            End Set
        End Property

        ''' <summary>
        ''' This is the only property with no default-value attribute. The framework therefore falls
        ''' back to the type's default, which for Color is Color.Empty.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property cfgScratchBkgnd() As Global.System.Drawing.Color
            Get
                ' Color is a structure, so the getter returns a copy. An unset value reads as
                ' Color.Empty, whose IsEmpty is True, and callers can test for that before
                ' painting with it.
                Return CType(Me("cfgScratchBkgnd"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgScratchBkgnd") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgRemoveSpacesAfterREM() As Boolean
            Get
                Return CType(Me("cfgRemoveSpacesAfterREM"),Boolean)
            End Get
            Set
                Me("cfgRemoveSpacesAfterREM") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 0. The value is returned exactly as stored, and nothing here limits its
        ''' range.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgSIZEBODGE() As Integer
            Get
                Return CType(Me("cfgSIZEBODGE"),Integer)
            End Get
            Set
                Me("cfgSIZEBODGE") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, converted from the text "True".
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgIncludeBASICSpaces() As Boolean
            Get
                Return CType(Me("cfgIncludeBASICSpaces"),Boolean)
            End Get
            Set
                Me("cfgIncludeBASICSpaces") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True. Like every other setting, a change made at run time persists only after
        ''' Save.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgRebuildSourceBeforeEmuLaunch() As Boolean
            Get
                Return CType(Me("cfgRebuildSourceBeforeEmuLaunch"),Boolean)
            End Get
            Set
                Me("cfgRebuildSourceBeforeEmuLaunch") = value
            End Set
        End Property

        ''' <summary>
        ''' The default text Highlight is converted by the colour converter into the system colour
        ''' of that name. IsSystemColor is therefore True, and the actual RGB follows the current
        ''' Windows colour scheme whenever it is drawn.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Highlight")>  _
        Public Property cfgEditSelectionColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgEditSelectionColour"),Global.System.Drawing.Color)
            End Get
            Set
                ' Assigning an explicit colour replaces the system colour, and the value then no
                ' longer follows theme changes.
                Me("cfgEditSelectionColour") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenIncludeSpriteNumber() As Boolean
            Get
                Return CType(Me("cfgGenIncludeSpriteNumber"),Boolean)
            End Get
            Set
                Me("cfgGenIncludeSpriteNumber") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False. It is paired with cfgGenIncludeRangeText, but the text is kept
        ''' even while this flag is off.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenIncludeRange() As Boolean
            Get
                Return CType(Me("cfgGenIncludeRange"),Boolean)
            End Get
            Set
                Me("cfgGenIncludeRange") = value
            End Set
        End Property

        ''' <summary>
        ''' The range text is stored as typed. Any parsing into numbers happens in the code that
        ''' reads it.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgGenIncludeRangeText() As String
            Get
                Return CType(Me("cfgGenIncludeRangeText"),String)
            End Get
            Set
                Me("cfgGenIncludeRangeText") = value
            End Set
        End Property

        ''' <summary>
        ''' The project path is kept as plain text, and no check is made that it still exists.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgLastProject() As String
            Get
                Return CType(Me("cfgLastProject"),String)
            End Get
            Set
                Me("cfgLastProject") = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False regardless of whether cfgLastProject holds a path. The two are
        ''' separate entries.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgLoadLastProject() As Boolean
            Get
                Return CType(Me("cfgLoadLastProject"),Boolean)
            End Get
            Set
                Me("cfgLoadLastProject") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 0. Integer allows negative adjustments, and nothing here clamps the
        ''' value.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgScreenEdWidthAdjust() As Integer
            Get
                Return CType(Me("cfgScreenEdWidthAdjust"),Integer)
            End Get
            Set
                Me("cfgScreenEdWidthAdjust") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 0, stored separately from the width adjustment. Either can be changed
        ''' without the other.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cfgScreenEdHeightAdjust() As Integer
            Get
                Return CType(Me("cfgScreenEdHeightAdjust"),Integer)
            End Get
            Set
                Me("cfgScreenEdHeightAdjust") = value
            End Set
        End Property

        ''' <summary>
        ''' The default is the literal text row$, dollar sign included. It is stored and returned
        ''' unchanged.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("row$")>  _
        Public Property cfgGenBasicStringVar() As String
            Get
                Return CType(Me("cfgGenBasicStringVar"),String)
            End Get
            Set
                Me("cfgGenBasicStringVar") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 1. Unlike the BASIC line-number values further down, this and the start
        ''' value are typed Integers, so no parsing is needed.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgGenBasicStringVarInc() As Integer
            Get
                Return CType(Me("cfgGenBasicStringVarInc"),Integer)
            End Get
            Set
                Me("cfgGenBasicStringVarInc") = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 1, held apart from the step above, so a reader combines the two itself.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgGenBasicStringVarStart() As Integer
            Get
                Return CType(Me("cfgGenBasicStringVarStart"),Integer)
            End Get
            Set
                Me("cfgGenBasicStringVarStart") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenBasicToStringVar() As Boolean
            Get
                Return CType(Me("cfgGenBasicToStringVar"),Boolean)
            End Get
            Set
                Me("cfgGenBasicToStringVar") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenBasicIncDec() As Boolean
            Get
                Return CType(Me("cfgGenBasicIncDec"),Boolean)
            End Get
            Set
                Me("cfgGenBasicIncDec") = value
            End Set
        End Property

        ''' <summary>
        ''' The default is the five-letter word empty, not a zero-length string. A check for
        ''' String.Empty or Nothing does not detect the unset state; readers have to compare with
        ''' that literal text.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("empty")>  _
        Public Property cfgDefaultWatches() As String
            Get
                Return CType(Me("cfgDefaultWatches"),String)
            End Get
            Set
                Me("cfgDefaultWatches") = value
            End Set
        End Property

        ''' <summary>
        ''' Default False. It is stored apart from the watch text above, so the text is kept while
        ''' the flag is off.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgDefaultWatchesEnabled() As Boolean
            Get
                Return CType(Me("cfgDefaultWatchesEnabled"),Boolean)
            End Get
            Set
                Me("cfgDefaultWatchesEnabled") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, so on a fresh profile this reads True until the user changes it and the
        ''' settings are saved.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgNagBinDumped() As Boolean
            Get
                Return CType(Me("cfgNagBinDumped"),Boolean)
            End Get
            Set
                Me("cfgNagBinDumped") = value
            End Set
        End Property

        ''' <summary>
        ''' Default False, while the assembly counterpart cfgGenAssyGenAllData defaults to True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenBASICDataAll() As Boolean
            Get
                Return CType(Me("cfgGenBASICDataAll"),Boolean)
            End Get
            Set
                Me("cfgGenBASICDataAll") = value
            End Set
        End Property

        ''' <summary>
        ''' Both the first and last screen values default to the text "1". After parsing, a fresh
        ''' profile has equal first and last values.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgGenBASICFirstScreen() As String
            Get
                Return CType(Me("cfgGenBASICFirstScreen"),String)
            End Get
            Set
                Me("cfgGenBASICFirstScreen") = value
            End Set
        End Property

        ''' <summary>
        ''' Text default "1", matching the first-screen value above. It is stored as a String and
        ''' must be parsed by the reader.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgGenBASICLastScreen() As String
            Get
                Return CType(Me("cfgGenBASICLastScreen"),String)
            End Get
            Set
                Me("cfgGenBASICLastScreen") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, unlike cfgGenAssyGenDataRange, which starts False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgGenBASICGenDataRange() As Boolean
            Get
                Return CType(Me("cfgGenBASICGenDataRange"),Boolean)
            End Get
            Set
                Me("cfgGenBASICGenDataRange") = value
            End Set
        End Property

        ''' <summary>
        ''' The list text is saved exactly as assigned, with no splitting or validation in these
        ''' accessors.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cfgGenBASICDataList() As String
            Get
                Return CType(Me("cfgGenBASICDataList"),String)
            End Get
            Set
                Me("cfgGenBASICDataList") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False, independent of the list text above.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenBASICGenDataList() As Boolean
            Get
                Return CType(Me("cfgGenBASICGenDataList"),Boolean)
            End Get
            Set
                Me("cfgGenBASICGenDataList") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenBASICAddREM() As Boolean
            Get
                Return CType(Me("cfgGenBASICAddREM"),Boolean)
            End Get
            Set
                Me("cfgGenBASICAddREM") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenBASICAddEmptyRows() As Boolean
            Get
                Return CType(Me("cfgGenBASICAddEmptyRows"),Boolean)
            End Get
            Set
                Me("cfgGenBASICAddEmptyRows") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cfgGenBASICWholeRow() As Boolean
            Get
                Return CType(Me("cfgGenBASICWholeRow"),Boolean)
            End Get
            Set
                Me("cfgGenBASICWholeRow") = value
            End Set
        End Property

        ''' <summary>
        ''' Text default "1000". It is a separate entry from cfgImportBASStart even though the two
        ''' defaults are the same, so changing one leaves the other alone.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
        Public Property cfgGenBasicLineStart() As String
            Get
                Return CType(Me("cfgGenBasicLineStart"),String)
            End Get
            Set
                Me("cfgGenBasicLineStart") = value
            End Set
        End Property

        ''' <summary>
        ''' Text default "10", separate from cfgImportBASInc. It is a String, so it is parsed by the
        ''' code that uses it.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property cfgGenBasicLineInc() As String
            Get
                Return CType(Me("cfgGenBasicLineInc"),String)
            End Get
            Set
                Me("cfgGenBasicLineInc") = value
            End Set
        End Property

        ''' <summary>
        ''' The text "0, 0" is converted by the Size converter to a Size with Width and Height both
        ''' 0, for which IsEmpty is True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property cfgDbgBreakpointSize() As Global.System.Drawing.Size
            Get
                ' Size is a structure, so the getter returns a copy. Changing Width on that copy
                ' leaves the stored setting untouched, so a whole new Size has to be assigned
                ' through the setter.
                Return CType(Me("cfgDbgBreakpointSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("cfgDbgBreakpointSize") = value
            End Set
        End Property

        ''' <summary>
        ''' The text "-1, -1" is converted by the Point converter to X = -1, Y = -1, which differs
        ''' from Point.Empty at (0, 0).
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDbgBreakpointPos() As Global.System.Drawing.Point
            Get
                ' Point is a structure returned by copy. To move the stored position, assign a new
                ' Point rather than changing X or Y on the returned value.
                Return CType(Me("cfgDbgBreakpointPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDbgBreakpointPos") = value
            End Set
        End Property

        ''' <summary>
        ''' Same default as the breakpoint position, (-1, -1), but held as its own entry.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDbgStackPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDbgStackPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDbgStackPos") = value
            End Set
        End Property

        ''' <summary>
        ''' Default Size of (0, 0), converted from the text "0, 0".
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property cfgDbgStackSize() As Global.System.Drawing.Size
            Get
                ' The unboxed Size is a copy, so updates must go through the setter to reach the
                ' store.
                Return CType(Me("cfgDbgStackSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("cfgDbgStackSize") = value
            End Set
        End Property

        ''' <summary>
        ''' Default Point (-1, -1), stored independently of the other debugger window positions.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1, -1")>  _
        Public Property cfgDbgWatchlistPos() As Global.System.Drawing.Point
            Get
                Return CType(Me("cfgDbgWatchlistPos"),Global.System.Drawing.Point)
            End Get
            Set
                Me("cfgDbgWatchlistPos") = value
            End Set
        End Property

        ''' <summary>
        ''' Default Size (0, 0). Width and Height are Integers, and nothing here prevents negative
        ''' values from being saved.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property cfgDbgWatchlistSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("cfgDbgWatchlistSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("cfgDbgWatchlistSize") = value
            End Set
        End Property

        ''' <summary>
        ''' The text Black converts to the named colour Black. It is a known colour but not a system
        ''' colour, so unlike the selection colour it does not follow the Windows theme.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property cfgEditCursorColour() As Global.System.Drawing.Color
            Get
                Return CType(Me("cfgEditCursorColour"),Global.System.Drawing.Color)
            End Get
            Set
                Me("cfgEditCursorColour") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, converted from the text "True".
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property cfgBlinkCursor() As Boolean
            Get
                Return CType(Me("cfgBlinkCursor"),Boolean)
            End Get
            Set
                Me("cfgBlinkCursor") = value
            End Set
        End Property

        ''' <summary>
        ''' Declared as Byte, so only 0 through 255 can be stored. The default text "1" converts to
        ''' 1.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property cfgDebugger() As Byte
            Get
                ' CType unboxes to Byte here. A caller holding a wider Integer must convert it
                ' first, and CByte throws OverflowException for values outside 0 to 255.
                Return CType(Me("cfgDebugger"),Byte)
            End Get
            Set
                Me("cfgDebugger") = value
            End Set
        End Property
    End Class
End Namespace
