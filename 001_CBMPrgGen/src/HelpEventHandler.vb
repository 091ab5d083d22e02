Option Explicit On

''' <summary>
''' The Help menu: the help file named by cfgHelpFile, the links of cfgHelpLinks, the web
''' addresses the settings hold, and the program's name and version.
''' </summary>
Module HelpEventHandler

    ''' <summary>
    ''' False, after saying so, when no help file is set or the one set is missing.
    ''' </summary>
    Private Function HelpFileAvailable() As Boolean
        If My.Settings.cfgHelpFile = "" Then
            MessageBox.Show("No help file is set, so there is no help to show.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If Not IO.File.Exists(My.Settings.cfgHelpFile) Then
            MessageBox.Show("The help file " & My.Settings.cfgHelpFile & " can't be found.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The help file's contents.
    ''' </summary>
    Public Sub HelpShow()
        If HelpFileAvailable() Then
            Help.ShowHelp(frmMain, My.Settings.cfgHelpFile, HelpNavigator.TableOfContents)
        End If
    End Sub

    ''' <summary>
    ''' A topic of the help file found by its keyword; the start page's link opens the tutorials.
    ''' </summary>
    Public Sub HelpShowTopic(Optional ByVal szTopic As String = "tutorials")
        If HelpFileAvailable() Then
            Help.ShowHelp(frmMain, My.Settings.cfgHelpFile, HelpNavigator.KeywordIndex, szTopic)
        End If
    End Sub

    ''' <summary>
    ''' The help file's search page.
    ''' </summary>
    Public Sub HelpSearch()
        If HelpFileAvailable() Then
            Help.ShowHelp(frmMain, My.Settings.cfgHelpFile, HelpNavigator.Find, "")
        End If
    End Sub

    ''' <summary>
    ''' Opens a web address in the browser; says so where the settings hold none.
    ''' </summary>
    Public Sub OpenAddress(ByVal szAddress As String, ByVal szWhat As String)
        If Trim(szAddress) = "" Then
            MessageBox.Show("No address is set for " & szWhat & ".", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Process.Start(szAddress)
        Catch ex As Exception
            MessageBox.Show("Can't open " & szAddress & ": " & ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a Links menu from cfgHelpLinks, whose entries read "name|address".
    ''' </summary>
    Public Sub FillLinksMenu(ByVal mnuLinks As ToolStripMenuItem)
        mnuLinks.DropDownItems.Clear()
        If My.Settings.cfgHelpLinks Is Nothing Then Exit Sub
        For Each szLink As String In My.Settings.cfgHelpLinks
            Dim aszParts() As String = szLink.Split("|"c)
            Dim mnuItem As New ToolStripMenuItem(aszParts(0))
            mnuItem.Tag = If(aszParts.Length > 1, aszParts(1), "")
            AddHandler mnuItem.Click, AddressOf LinkClick
            mnuLinks.DropDownItems.Add(mnuItem)
        Next
    End Sub

    Private Sub LinkClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        OpenAddress(CStr(mnuItem.Tag), mnuItem.Text)
    End Sub

    ''' <summary>
    ''' The program's name and version, as the assembly gives them.
    ''' </summary>
    Public Sub About()
        Dim szText As String = My.Application.Info.Title & vbCrLf &
                               "Version " & My.Application.Info.Version.ToString
        If My.Application.Info.Copyright <> "" Then szText &= vbCrLf & My.Application.Info.Copyright
        MessageBox.Show(szText, "About " & My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Module
