''' <summary>
''' Options of the assembly dump: what a build shows (cfgAssyDumpLevel: nothing, the
''' disassembly, or the full dump) and the order of the dump window's search list
''' (cfgAssyDumpDisplay: symbols then macros, macros then symbols, or all sorted together).
''' </summary>
Public Class dlgAssemblyDump
    Inherits System.Windows.Forms.Form

    Private optLevelNone As New RadioButton
    Private optLevelDisassembly As New RadioButton
    Private optLevelFull As New RadioButton
    Private optSymbolsFirst As New RadioButton
    Private optMacrosFirst As New RadioButton
    Private optMixed As New RadioButton
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "Assembly Dump"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(300, 250)

        ' Each group box is its own container, so its three radio buttons exclude only each other
        ' and choosing a level never clears the search list choice.
        Dim grpLevel As New GroupBox With {.Text = "After a build show", .Location = New Point(12, 8), .Size = New Size(276, 92)}
        optLevelNone.Text = "Nothing"
        optLevelNone.SetBounds(10, 18, 250, 20)
        optLevelDisassembly.Text = "The disassembly"
        optLevelDisassembly.SetBounds(10, 41, 250, 20)
        optLevelFull.Text = "The full dump"
        optLevelFull.SetBounds(10, 64, 250, 20)
        grpLevel.Controls.AddRange(New Control() {optLevelNone, optLevelDisassembly, optLevelFull})
        Controls.Add(grpLevel)

        Dim grpDisplay As New GroupBox With {.Text = "Search list", .Location = New Point(12, 108), .Size = New Size(276, 92)}
        optSymbolsFirst.Text = "Symbols, then macros"
        optSymbolsFirst.SetBounds(10, 18, 250, 20)
        optMacrosFirst.Text = "Macros, then symbols"
        optMacrosFirst.SetBounds(10, 41, 250, 20)
        optMixed.Text = "Symbols and macros together"
        optMixed.SetBounds(10, 64, 250, 20)
        grpDisplay.Controls.AddRange(New Control() {optSymbolsFirst, optMacrosFirst, optMixed})
        Controls.Add(grpDisplay)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(132, 216, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(213, 216, 75, 23)
        ' Cancel closes through its DialogResult without reaching the OK handler, so the settings
        ' stay unchanged; OK has no DialogResult of its own, so its click handler writes the
        ' settings first.
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button

        ' Level 0 checks Nothing, 1 checks the disassembly, and any value above 1 checks the full
        ' dump, so a stored 5 shows as full and OK saves it back as 2; a negative level checks
        ' none of the three, and OK then saves 0.
        optLevelNone.Checked = My.Settings.cfgAssyDumpLevel = 0
        optLevelDisassembly.Checked = My.Settings.cfgAssyDumpLevel = 1
        optLevelFull.Checked = My.Settings.cfgAssyDumpLevel > 1
        ' Only the values 0, 1 and 2 check an option; any other stored value leaves the search
        ' list group with nothing checked, and OK then saves 0, symbols first.
        optSymbolsFirst.Checked = My.Settings.cfgAssyDumpDisplay = 0
        optMacrosFirst.Checked = My.Settings.cfgAssyDumpDisplay = 1
        optMixed.Checked = My.Settings.cfgAssyDumpDisplay = 2
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The nested If tries the highest option first: full gives 2, otherwise disassembly gives
        ' 1, otherwise 0.
        My.Settings.cfgAssyDumpLevel = If(optLevelFull.Checked, 2, If(optLevelDisassembly.Checked, 1, 0))
        My.Settings.cfgAssyDumpDisplay = If(optMixed.Checked, 2, If(optMacrosFirst.Checked, 1, 0))
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
