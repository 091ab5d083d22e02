' Stands in for WeifenLuo.WinFormsUI.Docking (the DockPanel docking library): the 2.x skin classes
' that frmMain.Designer.vb fills in and hands to DockPanel.Skin. Written for this project because the
' library can't be had here. They hold the colours and fonts set; the stand-in DockPanel draws its
' tabs with the system look, so nothing reads them back.
Namespace WeifenLuo.WinFormsUI.Docking

    Public Class DockPanelSkin
        Public Property AutoHideStripSkin As AutoHideStripSkin
        Public Property DockPaneStripSkin As DockPaneStripSkin
    End Class

    Public Class AutoHideStripSkin
        Public Property DockStripGradient As DockPanelGradient
        Public Property TabGradient As TabGradient
        Public Property TextFont As Font
    End Class

    Public Class DockPaneStripSkin
        Public Property DocumentGradient As DockPaneStripGradient
        Public Property ToolWindowGradient As DockPaneStripToolWindowGradient
        Public Property TextFont As Font
    End Class

    Public Class DockPaneStripGradient
        Public Property DockStripGradient As DockPanelGradient
        Public Property ActiveTabGradient As TabGradient
        Public Property InactiveTabGradient As TabGradient
    End Class

    Public Class DockPaneStripToolWindowGradient
        Inherits DockPaneStripGradient
        Public Property ActiveCaptionGradient As TabGradient
        Public Property InactiveCaptionGradient As TabGradient
    End Class

    Public Class DockPanelGradient
        Public Property StartColor As Color
        Public Property EndColor As Color
        Public Property LinearGradientMode As Drawing2D.LinearGradientMode
    End Class

    Public Class TabGradient
        Inherits DockPanelGradient
        Public Property TextColor As Color
    End Class

End Namespace
