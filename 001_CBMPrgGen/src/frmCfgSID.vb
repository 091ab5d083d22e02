''' <summary>
''' Sound chip settings page whose designer part sets only its title and scaling mode.
''' </summary>
Public Class frmCfgSID

End Class
