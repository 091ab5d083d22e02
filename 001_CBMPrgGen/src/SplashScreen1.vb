Partial Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim MyMainVersion() As String
        ' Application title
        ApplicationTitle.Text = "CBM prg Studio"
        ' The displayed version comes from the application settings, not from the assembly version
        ' that supplies the beta number.
        ApplicationVersion.Text = "v" + My.Settings.cfgAppVersion
        If My.Settings.cfgAppBeta Then
            MyMainVersion = Application.ProductVersion.Split("."c)
            ApplicationVersion.Text += " BETA " + MyMainVersion(3)
        End If
        'Copyright info
        Version.Text += vbCrLf + vbCrLf + String.Format("Copyright © 2011-{0} Sam Example", Now.Year.ToString())
    End Sub

End Class
