''' <summary>
''' Fills a menu's drop-down with one item per sample name kept in user settings, with one routine
''' for BASIC samples and one for assembly samples. Each item shows the name, stores it again in
''' Tag, and routes clicks to the matching handler in SampleProgsMega65.
''' </summary>
Module Mega65Menus
    ''' <summary>
    ''' Add MEGA65 BASIC samples
    ''' </summary>
    ''' <param name="whichMenu">Menu</param>
    Public Sub AddMega65BASICSamplesMenu(ByVal whichMenu As ToolStripMenuItem)
        Dim newMenuItem As ToolStripMenuItem
        ' Clearing first makes repeated calls rebuild the list instead of appending duplicates.
        whichMenu.DropDownItems.Clear()
        ' Reload rereads persisted settings, so names saved elsewhere appear, dropping unsaved
        ' in-memory changes.
        My.Settings.Reload()
        ' With zero samples the loop runs 0 To -1, leaving the menu empty.
        For iSample As Integer = 0 To My.Settings.cfgMega65BASICSamples.Count - 1
            newMenuItem = New ToolStripMenuItem(My.Settings.cfgMega65BASICSamples(iSample))
            ' Tag keeps the sample name for the click handler, independent of the displayed text.
            newMenuItem.Tag = My.Settings.cfgMega65BASICSamples(iSample)
            whichMenu.DropDownItems.Add(newMenuItem)
            AddHandler newMenuItem.Click, AddressOf SampleProgsMega65.SelectMega65BASICSample
        Next
    End Sub
    ''' <summary>
    ''' Add MEGA65 assembly samples
    ''' </summary>
    ''' <param name="whichMenu">Menu</param>
    Public Sub AddMega65AssemblySamplesMenu(ByVal whichMenu As ToolStripMenuItem)
        Dim newMenuItem As ToolStripMenuItem
        whichMenu.DropDownItems.Clear()
        My.Settings.Reload()
        For iSample As Integer = 0 To My.Settings.cfgMega65AssemblySamples.Count - 1
            newMenuItem = New ToolStripMenuItem(My.Settings.cfgMega65AssemblySamples(iSample))
            newMenuItem.Tag = My.Settings.cfgMega65AssemblySamples(iSample)
            whichMenu.DropDownItems.Add(newMenuItem)
            AddHandler newMenuItem.Click, AddressOf SampleProgsMega65.SelectMega65AssemblySample
        Next
    End Sub

End Module
