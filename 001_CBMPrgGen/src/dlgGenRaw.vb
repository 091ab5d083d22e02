Imports System.IO

''' <summary>
''' Options for exporting screens as raw binary data: the screen and colour memory addresses, the
''' two files to write and the range of screens.
''' </summary>
Public Class dlgGenRaw
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller sets the addresses and file names before showing the form. Load copies them into
    ''' the text boxes, and OK writes the edited values back along with Screenlist.
    ''' </summary>
    Public m_nScreenAddress As Integer
    Public m_nColourAddress As Integer
    Public m_szScreenDataFileName As String = ""
    Public m_szScreenColourFileName As String = ""
    Public Screenlist As New List(Of cScreenExport)

    Private m_nScreens As Integer

    Private txtScreenAddress As New TextBox
    Private txtColourAddress As New TextBox
    Private txtScreenFile As New TextBox
    Private txtColourFile As New TextBox
    Private WithEvents btnScreenFile As New Button
    Private WithEvents btnColourFile As New Button
    Private udFrom As New NumericUpDown
    Private udTo As New NumericUpDown
    Private WithEvents OK_Button As New Button
    Private Cancel_Button As New Button

    Public Sub New(ByVal nScreens As Integer)
        m_nScreens = nScreens

        Text = "Export Raw Data"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(420, 195)

        Controls.Add(New Label With {.Text = "Screen address", .Location = New Point(12, 15), .AutoSize = True})
        txtScreenAddress.SetBounds(130, 12, 80, 20)
        Controls.Add(txtScreenAddress)
        Controls.Add(New Label With {.Text = "Colour address", .Location = New Point(220, 15), .AutoSize = True})
        txtColourAddress.SetBounds(320, 12, 80, 20)
        Controls.Add(txtColourAddress)

        Controls.Add(New Label With {.Text = "Screen data file", .Location = New Point(12, 45), .AutoSize = True})
        txtScreenFile.SetBounds(130, 42, 240, 20)
        Controls.Add(txtScreenFile)
        btnScreenFile.Text = "..."
        btnScreenFile.SetBounds(375, 41, 25, 22)
        Controls.Add(btnScreenFile)
        Controls.Add(New Label With {.Text = "Colour data file", .Location = New Point(12, 75), .AutoSize = True})
        txtColourFile.SetBounds(130, 72, 240, 20)
        Controls.Add(txtColourFile)
        btnColourFile.Text = "..."
        btnColourFile.SetBounds(375, 71, 25, 22)
        Controls.Add(btnColourFile)

        Controls.Add(New Label With {.Text = "From screen", .Location = New Point(12, 108), .AutoSize = True})
        udFrom.SetBounds(130, 105, 60, 20)
        udFrom.Minimum = 1
        ' The screen count comes in through New, so the limits are set here. Math.Max keeps
        ' Maximum at least at Minimum, so with 0 screens the range is 1 to 1.
        udFrom.Maximum = Math.Max(1, nScreens)
        Controls.Add(udFrom)
        Controls.Add(New Label With {.Text = "to", .Location = New Point(200, 108), .AutoSize = True})
        udTo.SetBounds(230, 105, 60, 20)
        udTo.Minimum = 1
        udTo.Maximum = Math.Max(1, nScreens)
        ' udTo starts at the last screen, so the default range covers all screens.
        udTo.Value = udTo.Maximum
        Controls.Add(udTo)

        OK_Button.Text = "OK"
        OK_Button.SetBounds(244, 160, 75, 23)
        Cancel_Button.Text = "Cancel"
        Cancel_Button.SetBounds(325, 160, 75, 23)
        Cancel_Button.DialogResult = DialogResult.Cancel
        Controls.Add(OK_Button)
        Controls.Add(Cancel_Button)
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub dlgGenRaw_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Hex gives uppercase digits with no leading zeros. 1024 shows as "$400" and 55296 as
        ' "$D800".
        txtScreenAddress.Text = "$" & Hex(m_nScreenAddress)
        txtColourAddress.Text = "$" & Hex(m_nColourAddress)
        txtScreenFile.Text = m_szScreenDataFileName
        txtColourFile.Text = m_szScreenColourFileName
    End Sub

    ''' <summary>
    ''' One handler serves both "..." buttons. The sender is compared by reference to choose the
    ''' text box to fill. Cancelling the save dialog leaves both boxes unchanged.
    ''' </summary>
    Private Sub btnScreenFile_Click(sender As Object, e As EventArgs) Handles btnScreenFile.Click, btnColourFile.Click
        Dim dlg As New SaveFileDialog
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.Filter = "Binary files (*.bin)|*.bin|All files (*.*)|*.*"
        If dlg.ShowDialog() = DialogResult.OK Then
            If sender Is btnScreenFile Then
                txtScreenFile.Text = dlg.FileName
            Else
                txtColourFile.Text = dlg.FileName
            End If
        End If
    End Sub

    ''' <summary>
    ''' If StringToNum throws for either address, a message is shown and the form stays open. The
    ''' screen address is converted first, so it may already hold the new value when the colour
    ''' address fails.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Try
            m_nScreenAddress = StringToNum(txtScreenAddress.Text)
            m_nColourAddress = StringToNum(txtColourAddress.Text)
        Catch ex As Exception
            MessageBox.Show("Invalid address.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' The file names are taken as typed and are not checked here.
        m_szScreenDataFileName = txtScreenFile.Text
        m_szScreenColourFileName = txtColourFile.Text
        ' Clearing first means the list holds only the screens chosen on this OK.
        Screenlist.Clear()
        ' The loop counts upward only, so a From above To adds nothing. From 3 to 1 returns OK
        ' with an empty Screenlist. Screen numbers are 1-based, as in the boxes.
        For nScreen As Integer = CInt(udFrom.Value) To CInt(udTo.Value)
            Screenlist.Add(New cScreenExport(nScreen))
        Next
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
