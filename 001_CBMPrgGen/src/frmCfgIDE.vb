''' <summary>
''' The options page for the colours of the editors and panels.
''' </summary>
Public Class frmCfgIDE
    Inherits frmCfgPage

    ''' <summary>
    ''' Each swatch is loaded from its setting as a Color. Change alters only the swatch, and the
    ''' colour reaches My.Settings only through SaveSettings.
    ''' </summary>
    Public Sub New()
        MyBase.New("IDE Colours")
        ' Rows go down the page in call order, 28 pixels apart, so the fifteenth row lands at y =
        ' 24 + 14 × 28 = 416. Reordering these calls reorders the page.
        AddColour("cfgEditBackgroundColour", "Editor background")
        AddColour("cfgCurrentLineColour", "Current line")
        AddColour("cfgEditSelectionColour", "Selection")
        AddColour("cfgEditCursorColour", "Cursor")
        AddColour("cfgIDELineNoBackground", "Line number background")
        AddColour("cfgIDELineNoText", "Line numbers")
        AddColour("cfgIDEOutputBkgnd", "Output background")
        AddColour("cfgIDEOutputText", "Output text")
        AddColour("cfgIDEOutputErrorText", "Output errors")
        AddColour("cfgIDEOutputWarningText", "Output warnings")
        AddColour("cfgIDEPrjExpBkgnd", "Project explorer background")
        AddColour("cfgIDEPrjExpText", "Project explorer text")
        AddColour("cfgIDEPrjInfoBkgnd", "Project information background")
        AddColour("cfgIDEPrjInfoText", "Project information text")
        AddColour("cfgIDESourceOverview", "Source overview")
    End Sub

End Class
