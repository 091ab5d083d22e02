''' <summary>
''' Supplies the brushes and colour values used to draw 16-colour screens, picking the source by
''' target machine and palette setting. GetBrush is the main entry point: it reads the project's
''' target machine type and either builds a brush from one of the fixed integer tables or sends the
''' index 0 to 15 to one of the named brush getters. Those getters return a cached brush from the
''' fields that New or SetPalette fill, unless the palette setting is User, in which case they build
''' a fresh brush from the colour in My.Settings on every call. The matching setters write
''' My.Settings only while the User palette is active, so their changes show on the next getter call
''' without rebuilding the cache. SetPalette has to be called after the palette setting changes so
''' that the cached brushes match it.
''' </summary>
Public Class ColourGen

    ''' <summary>
    ''' Cached brushes for the sixteen indexed colours, one per field. New fills them, and
    ''' SetPalette disposes and refills them. Under the VICE and Pepto palettes the named getters
    ''' hand out these same instances, so a caller must not dispose a brush it gets from them.
    ''' </summary>
    Private m_brshBlack As SolidBrush
    Private m_brshWhite As SolidBrush
    Private m_brshRed As SolidBrush
    Private m_brshCyan As SolidBrush
    Private m_brshPurple As SolidBrush
    Private m_brshGreen As SolidBrush
    Private m_brshBlue As SolidBrush
    Private m_brshYellow As SolidBrush
    Private m_brshOrange As SolidBrush
    Private m_brshBrown As SolidBrush
    Private m_brshOrangeRed As SolidBrush
    Private m_brshDarkGray As SolidBrush
    Private m_brshGray As SolidBrush
    Private m_brshLightGreen As SolidBrush
    Private m_brshLightBlue As SolidBrush
    Private m_brshLightGray As SolidBrush
    Private m_nCurrentPalette As Integer

    ' 16 colours x 8 luminance levels extended palette
    Private extPalette(,) As Integer = {
            {&H30303, &H30303, &H30303, &H30303, &H30303, &H30303, &H30303, &H30303},
            {&H2F2F2F, &H3D3D3D, &H424242, &H56555A, &H847E85, &HB2ACB3, &HCACACA, &HFFFFFF},
            {&H681010, &H751E20, &H7B2820, &H903C3B, &HBB6768, &HE99292, &HFFACAC, &HFFF6F2},
            {&H4242, &H504F, &H25659, &H176D72, &H459696, &H6CC3C1, &H85D8E0, &HD1FFFF},
            {&H58006D, &H6A1078, &H6F1A82, &H872D99, &HAF58C3, &HD986F0, &HF39CFF, &HFFE9FF},
            {&H4E00, &H45C00, &HA6509, &H1F7B15, &H4AA73E, &H79D176, &H92EA8A, &HDBFFD3},
            {&H191C94, &H2A2AA3, &H3034A7, &H4649C1, &H7373EC, &H9DA1FF, &HB7BAFF, &HE8E8FF},
            {&H383800, &H4C4700, &H505100, &H666300, &H928D11, &HBDBE40, &HD6D35B, &HFFFFA3},
            {&H562000, &H692F00, &H6E3600, &H844C0D, &HAF7832, &HDCA261, &HF3BE79, &HFFFFC1},
            {&H4B2800, &H593800, &H654000, &H735500, &HA18020, &HD1A94C, &HE6C565, &HFFFFB2},
            {&H164800, &H265600, &H2C5C00, &H407200, &H6C9E12, &H93C83D, &HB0E057, &HFCFFA2},
            {&H69072F, &H751541, &H7D1E45, &H91335E, &HBA5F89, &HE98AB1, &HFFA4CF, &HFFEEFF},
            {&H4626, &H583D, &H16145, &H19745C, &H469F83, &H6FCDAB, &H89E5C8, &HD1FFFF},
            {&H62A80, &H153D8F, &H1C4599, &H3259AE, &H6185DD, &H8AB4FF, &HA4CAFF, &HEBFFFF},
            {&H2A149B, &H3922AE, &H422DAD, &H593FC3, &H846CEF, &HB29AFF, &HC8B8FF, &HFFF0FF},
            {&HB4900, &H195900, &H1D6200, &H327600, &H5DA329, &H88CB59, &HA2E57A, &HEDFFBC}
            }

    ''' <summary>
    ''' Holds sixteen 0xRRGGBB entries with no alpha byte, read only through the GetVDCPalette
    ''' methods. Valid indices are 0 to 15.
    ''' </summary>
    Private VDCPalette() As Integer = {
             &H0, &H202020, &H80, &HFF, &H8000, &HFF00, &H8080, &HFFFF,
             &H800000, &HFF0000, &H800080, &HFF00FF, &H808000, &HFFFF00, &HC0C0C0, &HFFFFFF
         }

    ''' <summary>
    ''' GetBrush uses this table for the VIC-20 and PET targets. Entries are 0xRRGGBB
    ''' with no alpha byte.
    ''' </summary>
    Private VIC20Palette() As Integer = {
             &H0, &HFFFFFF, &HF00000, &HF0F0, &H600060, &HA000, &HF0, &HD0D000,
             &HC0A000, &HFFA000, &HF08080, &HFFFF, &HFF00FF, &HFF00, &HA0FF, &HFFFF00
        }

    ''' <summary>
    ''' Returns the raw 0xRRGGBB entry with no alpha. nColour selects one of the 16 rows (0 to 15)
    ''' and nLuminance one of the 8 columns (0 to 7). Any index outside those ranges throws
    ''' IndexOutOfRangeException rather than being clamped.
    ''' </summary>
    Public Function GetExtPaletteColourVal(ByVal nColour As Integer, ByVal nLuminance As Integer) As Integer
        Return extPalette(nColour, nLuminance)
    End Function

    ''' <summary>
    ''' Adding &amp;HFF000000 puts 255 in the alpha byte, so the colour is fully opaque: an entry of
    ''' &amp;H123456 becomes &amp;HFF123456. The literal is a negative Integer, so the sum stays in
    ''' Integer range. This works only while every table value stays below &amp;H1000000, because a
    ''' larger value would carry into the alpha byte.
    ''' </summary>
    Public Function GetExtPaletteColour(ByVal nColour As Integer, ByVal nLuminance As Integer) As Color
        Return Color.FromArgb(&HFF000000 + extPalette(nColour, nLuminance))
    End Function

    ''' <summary>
    ''' Builds a new SolidBrush on every call, so the caller owns it and should dispose it. No field
    ''' keeps a reference to it.
    ''' </summary>
    Public Function GetExtPaletteBrush(ByVal nColour As Integer, ByVal nLuminance As Integer) As Brush
        Return New SolidBrush(Color.FromArgb(&HFF000000 + extPalette(nColour, nLuminance)))
    End Function

    ''' <summary>
    ''' The VIC20 table is one-dimensional, so there is no luminance argument. Indices 0 to 15 are
    ''' valid and anything else throws.
    ''' </summary>
    Public Function GetVIC20PaletteColourVal(ByVal nColour As Integer) As Integer
        Return VIC20Palette(nColour)
    End Function

    ''' <summary>
    ''' Uses the same opaque-alpha addition as GetExtPaletteColour, applied to the VIC20Palette
    ''' entry.
    ''' </summary>
    Public Function GetVIC20PaletteColour(ByVal nColour As Integer) As Color
        Return Color.FromArgb(&HFF000000 + VIC20Palette(nColour))
    End Function

    ''' <summary>
    ''' GetBrush calls this for the VIC-20 and PET targets. It returns a fresh brush each time,
    ''' which the caller owns.
    ''' </summary>
    Public Function GetVIC20PaletteBrush(ByVal nColour As Integer) As Brush
        Return New SolidBrush(Color.FromArgb(&HFF000000 + VIC20Palette(nColour)))
    End Function

    ''' <summary>
    ''' Raw VDCPalette entry for an index from 0 to 15, without alpha.
    ''' </summary>
    Public Function GetVDCPaletteColourVal(ByVal nColour As Integer) As Integer
        Return VDCPalette(nColour)
    End Function

    ''' <summary>
    ''' Uses the same &amp;HFF000000 addition as the other palettes, so the result is opaque.
    ''' </summary>
    Public Function GetVDCPaletteColour(ByVal nColour As Integer) As Color
        Return Color.FromArgb(&HFF000000 + VDCPalette(nColour))
    End Function

    ''' <summary>
    ''' Returns a new brush on every call, and the caller is responsible for disposing it.
    ''' </summary>
    Public Function GetVDCPaletteBrush(ByVal nColour As Integer) As Brush
        Return New SolidBrush(Color.FromArgb(&HFF000000 + VDCPalette(nColour)))
    End Function

    ''' <summary>
    ''' Rebuilds the sixteen cached brushes for the palette passed in, disposing the old ones first
    ''' so their GDI+ resources are released at once instead of waiting for the finalizer. The
    ''' argument picks the palette here, but the named getters test My.Settings.cfgPalette, so
    ''' callers should keep the two equal. Every field must already hold a brush before this runs.
    ''' </summary>
    Public Sub SetPalette(ByVal nCurrentPalette As Integer)
        ' Destroy the old brushes
        m_brshBlack.Dispose()
        m_brshWhite.Dispose()
        m_brshRed.Dispose()
        m_brshCyan.Dispose()
        m_brshPurple.Dispose()
        m_brshGreen.Dispose()
        m_brshBlue.Dispose()
        m_brshYellow.Dispose()
        m_brshOrange.Dispose()
        m_brshBrown.Dispose()
        m_brshOrangeRed.Dispose()
        m_brshDarkGray.Dispose()
        m_brshGray.Dispose()
        m_brshLightGreen.Dispose()
        m_brshLightBlue.Dispose()
        m_brshLightGray.Dispose()

        ' Each case assigns all sixteen fields with the same colours and order as the constructor.
        ' A change to one palette must therefore be made in both places, or a palette switch would
        ' draw differently from startup.
        Select Case nCurrentPalette
            Case Constants.ColourPalette.VICE
                ' FCE2
                ' Set up solid brushes for drawing
                m_brshBlack = New SolidBrush(Color.FromArgb(&HFF000000))
                m_brshWhite = New SolidBrush(Color.FromArgb(&HFFFDFEFC)) ' Seems to render the most accurately for some reason
                m_brshRed = New SolidBrush(Color.FromArgb(&HFFBE1A04))
                m_brshCyan = New SolidBrush(Color.FromArgb(&HFF30E6C6))
                m_brshPurple = New SolidBrush(Color.FromArgb(&HFFB41AE2))
                m_brshGreen = New SolidBrush(Color.FromArgb(&HFF1FD21E))
                m_brshBlue = New SolidBrush(Color.FromArgb(&HFF211BAE))
                m_brshYellow = New SolidBrush(Color.FromArgb(&HFFDFF60A))
                m_brshOrange = New SolidBrush(Color.FromArgb(&HFFB84104))
                m_brshBrown = New SolidBrush(Color.FromArgb(&HFF6A3304))
                m_brshOrangeRed = New SolidBrush(Color.FromArgb(&HFFFE4A57))
                m_brshDarkGray = New SolidBrush(Color.FromArgb(&HFF424540))
                m_brshGray = New SolidBrush(Color.FromArgb(&HFF70746F))
                m_brshLightGreen = New SolidBrush(Color.FromArgb(&HFF59FE59))
                m_brshLightBlue = New SolidBrush(Color.FromArgb(&HFF5F53FE))
                m_brshLightGray = New SolidBrush(Color.FromArgb(&HFFA4A7A2))
            Case Constants.ColourPalette.Pepto
                ' Peptos C64 palette
                ' Set up solid brushes for drawing
                m_brshBlack = New SolidBrush(Color.FromArgb(&HFF000000))
                m_brshWhite = New SolidBrush(Color.FromArgb(&HFFFFFFFF))
                m_brshRed = New SolidBrush(Color.FromArgb(&HFF68372B))
                m_brshCyan = New SolidBrush(Color.FromArgb(&HFF70A4B2))
                m_brshPurple = New SolidBrush(Color.FromArgb(&HFF6F3D86))
                m_brshGreen = New SolidBrush(Color.FromArgb(&HFF588D43))
                m_brshBlue = New SolidBrush(Color.FromArgb(&HFF352879))
                m_brshYellow = New SolidBrush(Color.FromArgb(&HFFB8C76F))
                m_brshOrange = New SolidBrush(Color.FromArgb(&HFF6F4F25))
                m_brshBrown = New SolidBrush(Color.FromArgb(&HFF433900))
                m_brshOrangeRed = New SolidBrush(Color.FromArgb(&HFF9A6759))
                m_brshDarkGray = New SolidBrush(Color.FromArgb(&HFF444444))
                m_brshGray = New SolidBrush(Color.FromArgb(&HFF6C6C6C))
                m_brshLightGreen = New SolidBrush(Color.FromArgb(&HFF9AD284))
                m_brshLightBlue = New SolidBrush(Color.FromArgb(&HFF6C5EB5))
                m_brshLightGray = New SolidBrush(Color.FromArgb(&HFF959595))
            ' Colours are copied from the settings at the moment SetPalette runs. Later setter
            ' calls change the settings but not these cached brushes, which the getters skip in
            ' User mode anyway.
            Case Constants.ColourPalette.User
                ' User specified palette from registry
                ' Set up solid brushes for drawing
                m_brshBlack = New SolidBrush(My.Settings.cfgClrBlack)
                m_brshWhite = New SolidBrush(My.Settings.cfgClrWhite)
                m_brshRed = New SolidBrush(My.Settings.cfgClrRed)
                m_brshCyan = New SolidBrush(My.Settings.cfgClrCyan)
                m_brshPurple = New SolidBrush(My.Settings.cfgClrPurple)
                m_brshGreen = New SolidBrush(My.Settings.cfgClrGreen)
                m_brshBlue = New SolidBrush(My.Settings.cfgClrBlue)
                m_brshYellow = New SolidBrush(My.Settings.cfgClrYellow)
                m_brshOrange = New SolidBrush(My.Settings.cfgClrOrange)
                m_brshBrown = New SolidBrush(My.Settings.cfgClrBrown)
                m_brshOrangeRed = New SolidBrush(My.Settings.cfgClrLightRed)
                m_brshDarkGray = New SolidBrush(My.Settings.cfgClrDarkGray)
                m_brshGray = New SolidBrush(My.Settings.cfgClrMediumGray)
                m_brshLightGreen = New SolidBrush(My.Settings.cfgClrLightGreen)
                m_brshLightBlue = New SolidBrush(My.Settings.cfgClrLightBlue)
                m_brshLightGray = New SolidBrush(My.Settings.cfgClrLightGray)
        End Select
    End Sub

    ''' <summary>
    ''' Reads the saved palette choice once and builds the cached brushes from it. Unlike SetPalette
    ''' there is nothing to dispose first, because every field still starts as Nothing.
    ''' </summary>
    Public Sub New()
        Select Case My.Settings.cfgPalette
            Case Constants.ColourPalette.VICE ' FCE2
                ' Set up solid brushes for drawing
                m_brshBlack = New SolidBrush(Color.FromArgb(&HFF000000))
                m_brshWhite = New SolidBrush(Color.FromArgb(&HFFFDFEFC)) ' Seems to render the most accurately for some reason
                m_brshRed = New SolidBrush(Color.FromArgb(&HFFBE1A04))
                m_brshCyan = New SolidBrush(Color.FromArgb(&HFF30E6C6))
                m_brshPurple = New SolidBrush(Color.FromArgb(&HFFB41AE2))
                m_brshGreen = New SolidBrush(Color.FromArgb(&HFF1FD21E))
                m_brshBlue = New SolidBrush(Color.FromArgb(&HFF211BAE))
                m_brshYellow = New SolidBrush(Color.FromArgb(&HFFDFF60A))
                m_brshOrange = New SolidBrush(Color.FromArgb(&HFFB84104))
                m_brshBrown = New SolidBrush(Color.FromArgb(&HFF6A3304))
                m_brshOrangeRed = New SolidBrush(Color.FromArgb(&HFFFE4A57))
                m_brshDarkGray = New SolidBrush(Color.FromArgb(&HFF424540))
                m_brshGray = New SolidBrush(Color.FromArgb(&HFF70746F))
                m_brshLightGreen = New SolidBrush(Color.FromArgb(&HFF59FE59))
                m_brshLightBlue = New SolidBrush(Color.FromArgb(&HFF5F53FE))
                m_brshLightGray = New SolidBrush(Color.FromArgb(&HFFA4A7A2))
            Case Constants.ColourPalette.Pepto ' Peptos C64 palette
                ' Set up solid brushes for drawing
                m_brshBlack = New SolidBrush(Color.FromArgb(&HFF000000))
                m_brshWhite = New SolidBrush(Color.FromArgb(&HFFFFFFFF))
                m_brshRed = New SolidBrush(Color.FromArgb(&HFF68372B))
                m_brshCyan = New SolidBrush(Color.FromArgb(&HFF70A4B2))
                m_brshPurple = New SolidBrush(Color.FromArgb(&HFF6F3D86))
                m_brshGreen = New SolidBrush(Color.FromArgb(&HFF588D43))
                m_brshBlue = New SolidBrush(Color.FromArgb(&HFF352879))
                m_brshYellow = New SolidBrush(Color.FromArgb(&HFFB8C76F))
                m_brshOrange = New SolidBrush(Color.FromArgb(&HFF6F4F25))
                m_brshBrown = New SolidBrush(Color.FromArgb(&HFF433900))
                m_brshOrangeRed = New SolidBrush(Color.FromArgb(&HFF9A6759))
                m_brshDarkGray = New SolidBrush(Color.FromArgb(&HFF444444))
                m_brshGray = New SolidBrush(Color.FromArgb(&HFF6C6C6C))
                m_brshLightGreen = New SolidBrush(Color.FromArgb(&HFF9AD284))
                m_brshLightBlue = New SolidBrush(Color.FromArgb(&HFF6C5EB5))
                m_brshLightGray = New SolidBrush(Color.FromArgb(&HFF959595))
            ' These cached brushes are created even in User mode, although the getters then build
            ' new brushes from My.Settings instead of returning them.
            Case Constants.ColourPalette.User ' User specified palette from registry
                ' Set up solid brushes for drawing
                m_brshBlack = New SolidBrush(My.Settings.cfgClrBlack)
                m_brshWhite = New SolidBrush(My.Settings.cfgClrWhite)
                m_brshRed = New SolidBrush(My.Settings.cfgClrRed)
                m_brshCyan = New SolidBrush(My.Settings.cfgClrCyan)
                m_brshPurple = New SolidBrush(My.Settings.cfgClrPurple)
                m_brshGreen = New SolidBrush(My.Settings.cfgClrGreen)
                m_brshBlue = New SolidBrush(My.Settings.cfgClrBlue)
                m_brshYellow = New SolidBrush(My.Settings.cfgClrYellow)
                m_brshOrange = New SolidBrush(My.Settings.cfgClrOrange)
                m_brshBrown = New SolidBrush(My.Settings.cfgClrBrown)
                m_brshOrangeRed = New SolidBrush(My.Settings.cfgClrLightRed)
                m_brshDarkGray = New SolidBrush(My.Settings.cfgClrDarkGray)
                m_brshGray = New SolidBrush(My.Settings.cfgClrMediumGray)
                m_brshLightGreen = New SolidBrush(My.Settings.cfgClrLightGreen)
                m_brshLightBlue = New SolidBrush(My.Settings.cfgClrLightBlue)
                m_brshLightGray = New SolidBrush(My.Settings.cfgClrLightGray)
        End Select
    End Sub

    ''' <summary>
    ''' Checks cfgPalette on each call. In User mode it wraps the current cfgClrBlack in a new brush
    ''' that the caller then owns; otherwise it returns the shared cached field, which the caller
    ''' must not dispose. The other fifteen getters below follow this same pattern.
    ''' </summary>
    Public Function BlackBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrBlack)
        Else
            Return m_brshBlack
        End If
    End Function

    ''' <summary>
    ''' Takes a Color despite its name and stores it in cfgClrBlack only while the User palette is
    ''' active. Under VICE or Pepto the call does nothing, so the fixed palettes cannot be edited
    ''' through it. The next BlackBrush call picks up the new value because it reads the setting
    ''' directly. The other setters work the same way.
    ''' </summary>
    Public Sub SetBlackBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrBlack = brsh
        End If
    End Sub

    ''' <summary>
    ''' Under VICE the cached white is &amp;HFFFDFEFC, not &amp;HFFFFFFFF as in Pepto, so code
    ''' comparing a returned colour to pure white would fail on VICE.
    ''' </summary>
    Public Function WhiteBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrWhite)
        Else
            Return m_brshWhite
        End If
    End Function

    Public Sub SetWhiteBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrWhite = brsh
        End If
    End Sub

    Public Function RedBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrRed)
        Else
            Return m_brshRed
        End If
    End Function

    Public Sub SetRedBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrRed = brsh
        End If
    End Sub

    Public Function CyanBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrCyan)
        Else
            Return m_brshCyan
        End If
    End Function

    Public Sub SetCyanBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrCyan = brsh
        End If
    End Sub

    Public Function PurpleBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrPurple)
        Else
            Return m_brshPurple
        End If
    End Function

    Public Sub SetPurpleBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrPurple = brsh
        End If
    End Sub

    Public Function GreenBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrGreen)
        Else
            Return m_brshGreen
        End If
    End Function

    Public Sub SetGreenBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrGreen = brsh
        End If
    End Sub

    Public Function BlueBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrBlue)
        Else
            Return m_brshBlue
        End If
    End Function

    Public Sub SetBlueBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrBlue = brsh
        End If
    End Sub

    Public Function YellowBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrYellow)
        Else
            Return m_brshYellow
        End If
    End Function

    Public Sub SetYellowBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrYellow = brsh
        End If
    End Sub

    Public Function OrangeBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrOrange)
        Else
            Return m_brshOrange
        End If
    End Function

    Public Sub SetOrangeBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrOrange = brsh
        End If
    End Sub

    Public Function BrownBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrBrown)
        Else
            Return m_brshBrown
        End If
    End Function

    Public Sub SetBrownBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrBrown = brsh
        End If
    End Sub

    ''' <summary>
    ''' Backs index 10 in GetBrush. In User mode its colour comes from cfgClrLightRed, the same
    ''' setting SetOrangeRedBrush writes, and GetColourNameFromIndex labels this index Light red.
    ''' </summary>
    Public Function OrangeRedBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrLightRed)
        Else
            Return m_brshOrangeRed
        End If
    End Function

    Public Sub SetOrangeRedBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrLightRed = brsh
        End If
    End Sub

    Public Function DarkGrayBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrDarkGray)
        Else
            Return m_brshDarkGray
        End If
    End Function

    Public Sub SetDarkGrayBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrDarkGray = brsh
        End If
    End Sub

    ''' <summary>
    ''' Backs index 12 in GetBrush, and its user colour is stored under cfgClrMediumGray.
    ''' </summary>
    Public Function GrayBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrMediumGray)
        Else
            Return m_brshGray
        End If
    End Function

    Public Sub SetGrayBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrMediumGray = brsh
        End If
    End Sub

    Public Function LightGreenBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrLightGreen)
        Else
            Return m_brshLightGreen
        End If
    End Function

    Public Sub SetLightGreenBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrLightGreen = brsh
        End If
    End Sub

    Public Function LightBlueBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrLightBlue)
        Else
            Return m_brshLightBlue
        End If
    End Function

    Public Sub SetLightBlueBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrLightBlue = brsh
        End If
    End Sub

    ''' <summary>
    ''' Backs the last index, 15, in GetBrush, with its user colour stored under cfgClrLightGray.
    ''' </summary>
    Public Function LightGrayBrush() As SolidBrush
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            Return New SolidBrush(My.Settings.cfgClrLightGray)
        Else
            Return m_brshLightGray
        End If
    End Function

    Public Sub SetLightGrayBrush(ByVal brsh As Color)
        If My.Settings.cfgPalette = Constants.ColourPalette.User Then
            My.Settings.cfgClrLightGray = brsh
        End If
    End Sub

    ''' <summary>
    ''' Maps a colour index to a brush for the current project's target machine. byLuminance matters
    ''' only for the C64dtv2 and C64dtv3 targets, where it picks the extPalette column; its default
    ''' of 7 selects the last column. Some branches return a new brush and others a shared cached
    ''' one, so a caller cannot dispose every result without risking disposal of a cached brush.
    ''' </summary>
    Public Function GetBrush(ByVal byColour As Byte, Optional ByVal byLuminance As Byte = 7) As SolidBrush

        ' The target type is read from frmMain.m_project on every call, so changing the project's
        ' machine changes the colour source without rebuilding anything in this class.
        Select Case frmMain.m_project.TargetMachineType
            ' For example, byColour 2 with the default luminance reads extPalette(2, 7). A
            ' byColour above 15 or a byLuminance above 7 throws here, because the table lookup has
            ' no range check.
            Case Constants.targetMachine.C64dtv2, Constants.targetMachine.C64dtv3
                Return GetExtPaletteBrush(byColour, byLuminance)
            ' These targets ignore byLuminance and look up VIC20Palette by index alone, and
            ' indices above 15 throw.
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K, Constants.targetMachine.PETBV2, Constants.targetMachine.PETBV4
                Return GetVIC20PaletteBrush(byColour)
            ' Every other target, including the plain C64, goes through the named getters, so the
            ' VICE, Pepto or User palette applies.
            Case Else
                ' The order of indices 0 to 15 here matches the Case Else name list in
                ' GetColourNameFromIndex. For example, index 10 gives OrangeRedBrush and the label
                ' Light red, so reordering one list without the other would mislabel colours.
                Select Case byColour
                    Case 0
                        Return BlackBrush()
                    Case 1
                        Return WhiteBrush()
                    Case 2
                        Return RedBrush()
                    Case 3
                        Return CyanBrush()
                    Case 4
                        Return PurpleBrush()
                    Case 5
                        Return GreenBrush()
                    Case 6
                        Return BlueBrush()
                    Case 7
                        Return YellowBrush()
                    Case 8
                        Return OrangeBrush()
                    Case 9
                        Return BrownBrush()
                    Case 10
                        Return OrangeRedBrush()
                    Case 11
                        Return DarkGrayBrush()
                    Case 12
                        Return GrayBrush()
                    Case 13
                        Return LightGreenBrush()
                    Case 14
                        Return LightBlueBrush()
                    Case 15
                        Return LightGrayBrush()
                    ' Indices 16 to 255 fall back to black instead of throwing, unlike the two
                    ' table-based branches above.
                    Case Else
                        Return BlackBrush()
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Returns a display name for a colour index, choosing one of three name lists by target
    ''' machine. An index outside 0 to 15 matches no case and returns strColour unchanged from its
    ''' initial value.
    ''' </summary>
    Public Function GetColourNameFromIndex(ByVal nIndex As Integer) As String
        Dim strColour As String = ""

        ' C64
        Select Case frmMain.m_project.TargetMachineType
            ' Only the plain C64 target uses this list. C64dtv2 and C64dtv3, which GetBrush draws
            ' from extPalette, fall through to Case Else.
            Case Constants.targetMachine.C64
                Select Case nIndex
                    Case 0
                        strColour = "Black"
                    Case 1
                        strColour = "White"
                    Case 2
                        strColour = "Red"
                    Case 3
                        strColour = "Cyan"
                    Case 4
                        strColour = "Purple"
                    Case 5
                        strColour = "Green"
                    Case 6
                        strColour = "Blue"
                    Case 7
                        strColour = "Yellow"
                    Case 8
                        strColour = "Orange"
                    Case 9
                        strColour = "Brown"
                    Case 10
                        strColour = "Light red"
                    Case 11
                        strColour = "Dark Gary"
                    Case 12
                        strColour = "Gray"
                    Case 13
                        strColour = "Light Green"
                    Case 14
                        strColour = "Light Blue"
                    Case 15
                        strColour = "Light Gray"
                End Select

            ' Names from index 9 upward differ from the C64 list, and this branch covers the same
            ' targets that GetBrush draws from VIC20Palette.
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K, Constants.targetMachine.PETBV2, Constants.targetMachine.PETBV4
                Select Case nIndex
                    Case 0
                        strColour = "Black"
                    Case 1
                        strColour = "White"
                    Case 2
                        strColour = "Red"
                    Case 3
                        strColour = "Cyan"
                    Case 4
                        strColour = "Purple"
                    Case 5
                        strColour = "Green"
                    Case 6
                        strColour = "Blue"
                    Case 7
                        strColour = "Yellow"
                    Case 8
                        strColour = "Orange"
                    Case 9
                        strColour = "Light Orange"
                    Case 10
                        strColour = "Pink"
                    Case 11
                        strColour = "Light Cyan"
                    Case 12
                        strColour = "Light Purple"
                    Case 13
                        strColour = "Light Green"
                    Case 14
                        strColour = "Light Blue"
                    Case 15
                        strColour = "Light Yellow"
                End Select
            ' This list matches the C64 list name for name, so targets drawn with the named
            ' getters in GetBrush get labels that line up with their brushes.
            Case Else
                Select Case nIndex
                    Case 0
                        strColour = "Black"
                    Case 1
                        strColour = "White"
                    Case 2
                        strColour = "Red"
                    Case 3
                        strColour = "Cyan"
                    Case 4
                        strColour = "Purple"
                    Case 5
                        strColour = "Green"
                    Case 6
                        strColour = "Blue"
                    Case 7
                        strColour = "Yellow"
                    Case 8
                        strColour = "Orange"
                    Case 9
                        strColour = "Brown"
                    Case 10
                        strColour = "Light red"
                    Case 11
                        strColour = "Dark Gary"
                    Case 12
                        strColour = "Gray"
                    Case 13
                        strColour = "Light Green"
                    Case 14
                        strColour = "Light Blue"
                    Case 15
                        strColour = "Light Gray"
                End Select
        End Select
        Return strColour
    End Function

End Class
