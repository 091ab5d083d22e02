''' <summary>
''' Edits the default watch addresses kept in application settings. On load, the semicolon-separated
''' setting is split into one address per line. On OK, each non-blank line is read as hex when it
''' starts with "$" and as decimal otherwise, checked against 0–65535, and the lines are rejoined
''' with semicolons. The word "empty" stands for an empty list in both directions. Settings are
''' saved and the form closed only when every line passes.
''' </summary>
Public Class frmWatchList

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try

            Dim AWatches As String()
            Dim sDefaults As String = ""
            Dim bIsValid As Boolean = True

            AWatches = txtDefaults.Lines

            If Not txtDefaults.Text.Trim() = "" Then
                For Each sWatchAddress As String In AWatches
                    Dim address As Integer = 0
                    If Not Trim(sWatchAddress) = "" Then
                        If sWatchAddress.StartsWith("$") Then
                            sWatchAddress = sWatchAddress.Replace("$", "")
                            ' Non-hex text makes Convert throw, which lands in the Catch below.
                            ' Eight hex digits can wrap negative, for example "FFFFFFFF" gives -1,
                            ' which the range check then rejects.
                            address = Convert.ToInt32(sWatchAddress, 16)
                            ' The "$" is put back so the saved entry keeps its hex notation.
                            sWatchAddress = "$" + sWatchAddress
                        Else
                            address = Convert.ToInt32(sWatchAddress, 10)
                        End If

                        ' A bad entry shows its own message, but the loop goes on, so several
                        ' messages can appear before nothing is saved.
                        If (address < 0) Or (address > 65535) Then
                            MessageBox.Show(sWatchAddress + " is not a valid watch address (0-65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            bIsValid = False
                        Else
                            sDefaults += sWatchAddress + ";"
                        End If
                    End If
                Next
                ' Removes the trailing separator: "$C000" and "49152" build "$C000;49152;", which
                ' becomes "$C000;49152".
                sDefaults = Strings.Left(sDefaults, sDefaults.Length - 1)
            Else
                sDefaults = "empty"
            End If

            If bIsValid Then
                My.Settings.cfgDefaultWatches = sDefaults
                My.Settings.cfgDefaultWatchesEnabled = chkUseDefaults.Checked
                My.Settings.Save()
                Me.Close()
            End If

        Catch ex As Exception
            ' A parse failure leaves the settings unchanged and the form open.
            MessageBox.Show("One or more invalid watch addresses (0-65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmWatchList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim aWatches As New List(Of String)

        If Not My.Settings.cfgDefaultWatches = "empty" Then
            Dim sDefWatches = My.Settings.cfgDefaultWatches.Split(";")
            Dim sWatches As String = ""

            txtDefaults.Clear()
            For Each iWatch In sDefWatches
                ' Every entry gets a CRLF, so the text box ends with an empty last line.
                sWatches += iWatch + vbCrLf
            Next

            txtDefaults.Text = sWatches
        End If

        chkUseDefaults.Checked = My.Settings.cfgDefaultWatchesEnabled

        ' Places the caret at the start with nothing selected.
        txtDefaults.SelectionStart = 0
        txtDefaults.SelectionLength = 0
    End Sub
End Class
