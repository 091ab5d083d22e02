' Lets the user pick source and destination files, choose a source type from a combo box, and run
' the matching converter object on them. Paths and type are loaded from application settings when
' the form opens and written back when it closes. The combo box index picks both the converter
' class and the dialog filters, so its item order must match the SourceType values. Preview passes
' no destination, while Convert needs both paths and reports the result.
Imports System.IO

Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSource.Text = My.Settings.cfgSourceFile
        txtDestination.Text = My.Settings.cfgDestFile

        txtSource.SelectionLength = 0
        txtSource.SelectionStart = 0

        txtDestination.SelectionLength = 0

        ' The saved index is applied directly, so it must be a valid item index of the combo box.
        cboSourceType.SelectedIndex = My.Settings.cfgDefaultSourceType

    End Sub

    Private Sub btnSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSource.Click
        Dim s As String

        s = BrowseForFile(True)
        If s <> "" Then
            txtSource.Text = s
            ' The setting is updated in memory now, but it is only written to disk when the form
            ' closes and calls Save.
            My.Settings.cfgSourceFile = txtSource.Text
        End If
    End Sub

    Private Sub btnDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDest.Click
        Dim s As String

        s = BrowseForFile(False)
        If s <> "" Then
            txtDestination.Text = s
            My.Settings.cfgDestFile = txtDestination.Text
        End If
    End Sub
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim conv As Object = New Object

        ' The variable is typed as Object, so Convert is found at run time on whichever converter
        ' class is created here.
        Select Case cboSourceType.SelectedIndex

            Case SourceType.Develop64

                conv = New cDevelop64Converter
            Case SourceType.Genesis
                conv = New cGenesisConverter

        End Select

        If Trim(txtSource.Text) <> "" Then

            ' An empty destination is passed, so only the source path reaches the converter.
            If conv.Convert(txtSource.Text, "") Then

            Else

            End If


        End If
    End Sub

    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        Dim conv As Object = New Object

        Select Case cboSourceType.SelectedIndex

            Case SourceType.Develop64

                conv = New cDevelop64Converter
            Case SourceType.Genesis
                conv = New cGenesisConverter

        End Select

        ' And evaluates both sides, so the conversion runs only when neither box is blank or
        ' whitespace.
        If Trim(txtSource.Text) <> "" And Trim(txtDestination.Text) <> "" Then
            If conv.Convert(txtSource.Text, txtDestination.Text) Then
                MessageBox.Show("File converted.", "Source converter", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("The file could not be converted.", "Source converter", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If


        End If

    End Sub

    ''' <summary>
    ''' Returns the chosen path, or an empty string when the dialog is cancelled; callers treat the
    ''' empty string as no change.
    ''' </summary>
    Private Function BrowseForFile(ByVal bOpening As Boolean) As String
        Dim dlgFile As Object

        dlgFile = New Object

        Select Case cboSourceType.SelectedIndex

            Case SourceType.Develop64

                If bOpening = True Then
                    dlgFile = New OpenFileDialog
                    dlgFile.Filter = ("SEQ Files (*.seq)|*.seq|" + "Text files (*.txt)|*.txt")
                Else
                    dlgFile = New SaveFileDialog
                    dlgFile.Filter = ("ASM files (*.asm)|*.asm")
                End If

            Case SourceType.Genesis

                If bOpening = True Then
                    dlgFile = New OpenFileDialog
                    dlgFile.Filter = ("Genesis files (*.prg)|*.prg")
                Else
                    dlgFile = New SaveFileDialog
                    dlgFile.Filter = ("ASM files (*.asm)|*.asm")
                End If

        End Select

        ' Both the open and save dialogs start in the stored source file's folder, or in My
        ' Documents when none is stored.
        If My.Settings.cfgSourceFile = "" Then
            dlgFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Else
            dlgFile.InitialDirectory = Path.GetDirectoryName(My.Settings.cfgSourceFile)
        End If

        If dlgFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return dlgFile.FileName
        Else
            Return ""
        End If

    End Function

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '' Save the appropriate settings
        My.Settings.cfgDestFile = txtDestination.Text
        My.Settings.cfgSourceFile = txtSource.Text
        My.Settings.cfgDefaultSourceType = cboSourceType.SelectedIndex
        ' Save writes every value set above, plus any set earlier by the browse buttons.
        My.Settings.Save()
    End Sub

End Class
