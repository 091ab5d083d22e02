''' <summary>
''' Settings of the BASIC loader made from an assembled program: the first line number, the
''' step between lines and the values on each DATA line (the settings BASIC DATA generation
''' shares), with a preview of the loader's shape. OK keeps them and goes on.
''' </summary>
Public Class dlgBASICLoaderPreview
    Inherits System.Windows.Forms.Form

    Private nudLineNumber As New NumericUpDown
    Private nudLineInc As New NumericUpDown
    Private nudValsPerLine As New NumericUpDown
    Private txtPreview As New TextBox
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New()
        Text = "BASIC Loader"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(420, 290)

        Dim nY As Integer = 12
        For Each oPair As KeyValuePair(Of String, NumericUpDown) In New KeyValuePair(Of String, NumericUpDown)() {
                New KeyValuePair(Of String, NumericUpDown)("First line number", nudLineNumber),
                New KeyValuePair(Of String, NumericUpDown)("Line increment", nudLineInc),
                New KeyValuePair(Of String, NumericUpDown)("Values per DATA line", nudValsPerLine)}
            Dim lbl As New Label With {.Text = oPair.Key}
            lbl.SetBounds(12, nY + 3, 150, 20)
            oPair.Value.SetBounds(170, nY, 80, 20)
            Controls.Add(lbl)
            Controls.Add(oPair.Value)
            nY += 27
        Next
        nudLineNumber.Maximum = 63999
        nudLineInc.Minimum = 1
        nudLineInc.Maximum = 1000
        nudValsPerLine.Minimum = 1
        nudValsPerLine.Maximum = 32
        nudLineNumber.Value = Math.Min(63999, Math.Max(0, My.Settings.cfgLineNumber))
        nudLineInc.Value = Math.Min(1000, Math.Max(1, My.Settings.cfgLineInc))
        nudValsPerLine.Value = Math.Min(32, Math.Max(1, My.Settings.cfgDATAValsPerLine))

        txtPreview.Multiline = True
        txtPreview.ReadOnly = True
        txtPreview.WordWrap = False
        txtPreview.Font = New Font("Courier New", 9.0!)
        txtPreview.SetBounds(12, 96, 396, 150)
        Controls.Add(txtPreview)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(252, 256, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(333, 256, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
        ' Joined once every box holds its value, so the preview never sees a half set-up form.
        AddHandler nudLineNumber.ValueChanged, AddressOf ShowPreview
        AddHandler nudLineInc.ValueChanged, AddressOf ShowPreview
        AddHandler nudValsPerLine.ValueChanged, AddressOf ShowPreview
        ShowPreview()
    End Sub

    ''' <summary>
    ''' The loader for a made-up 40 byte program at $C000.
    ''' </summary>
    Private Sub ShowPreview()
        Dim oSample As New cPrg(&HC000)
        For i As Integer = 0 To 39
            oSample.AddByte(0)
        Next
        Dim cSample As New Collection
        cSample.Add(oSample)
        txtPreview.Text = dlgBASICLoader.CreateLoader(cSample, CInt(nudLineNumber.Value), CInt(nudLineInc.Value), CInt(nudValsPerLine.Value))
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        My.Settings.cfgLineNumber = CInt(nudLineNumber.Value)
        My.Settings.cfgLineInc = CInt(nudLineInc.Value)
        My.Settings.cfgDATAValsPerLine = CInt(nudValsPerLine.Value)
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
