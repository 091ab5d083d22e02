''' <summary>
''' Dialog for editing a function of x and its x range. Load fills the text boxes from saved
''' settings. OK test-evaluates the function with x set to 1. Only if that succeeds does it store
''' the function in m_szFunction, save all four fields to settings and close with OK. Any exception
''' on that path keeps the dialog open and shows a message.
''' </summary>
Public Class dlgFunction
    ''' <summary>
    ''' The caller reads the accepted function here after the dialog closes.
    ''' </summary>
    Public m_szFunction As String

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Try
            Dim szFunction As String

            szFunction = txtFunction.Text
            Dim mp As New MathParserNet.Parser()
            ' The function needs x defined to be evaluated, so 1 serves as a sample value.
            mp.AddVariable("x", 1)
            'Check the function is OK
            mp.SimplifyInt(szFunction, MathParserNet.Parser.RoundingMethods.Round)
            mp.RemoveVariable("x")

            m_szFunction = szFunction
            My.Settings.cfgpgFunction = txtFunction.Text
            ' Val returns the leading number and ignores the rest, so "5x" gives 5 and "abc" gives
            ' 0.
            My.Settings.cfgpgXFrom = CInt(Val(txtXFrom.Text))
            My.Settings.cfgpgXTo = CStr(Val(txtXTo.Text))
            My.Settings.cfgpgXStep = CStr(Val(txtXStep.Text))

            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            MessageBox.Show("Function is badly formed", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Dim nHelpMode As HelpNavigator

        nHelpMode = HelpNavigator.TableOfContents

        nHelpMode = HelpNavigator.TopicId
        ' The topic id is passed as text.
        Help.ShowHelp(Me, My.Settings.cfgHelpFile, nHelpMode, CInt(69).ToString)
    End Sub

    Private Sub dlgFunction_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_szFunction = My.Settings.cfgpgFunction
        txtFunction.Text = m_szFunction

        txtXFrom.Text = My.Settings.cfgpgXFrom.ToString
        txtXTo.Text = My.Settings.cfgpgXTo.ToString
        txtXStep.Text = My.Settings.cfgpgXStep.ToString
    End Sub
End Class
