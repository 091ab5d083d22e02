''' <summary>
''' The options page for the C64 palette: which one, and the colours of the user palette.
''' </summary>
Public Class frmCfgPalette
    Inherits frmCfgPage

    Public Sub New()
        MyBase.New("Palette (C64)")
        ' The setting stores the index: 0 for VICE, 1 for Pepto, 2 for User. Reordering this array
        ' changes what a stored index means.
        AddChoice("cfgPalette", "Palette", {"VICE", "Pepto", "User"})
        ' The sixteen swatches follow the C64's own colour order, 0 to 15, black first and light
        ' grey last.
        AddColour("cfgClrBlack", "Black")
        AddColour("cfgClrWhite", "White")
        AddColour("cfgClrRed", "Red")
        AddColour("cfgClrCyan", "Cyan")
        AddColour("cfgClrPurple", "Purple")
        AddColour("cfgClrGreen", "Green")
        AddColour("cfgClrBlue", "Blue")
        AddColour("cfgClrYellow", "Yellow")
        AddColour("cfgClrOrange", "Orange")
        AddColour("cfgClrBrown", "Brown")
        AddColour("cfgClrLightRed", "Light red")
        AddColour("cfgClrDarkGray", "Dark grey")
        AddColour("cfgClrMediumGray", "Medium grey")
        AddColour("cfgClrLightGreen", "Light green")
        AddColour("cfgClrLightBlue", "Light blue")
        AddColour("cfgClrLightGray", "Light grey")
    End Sub

End Class
