''' <summary>
''' A BASIC program that puts assembled machine code into memory: for each program block a line
''' that READs and POKEs its bytes, the bytes as DATA lines, and at the end a SYS to the first
''' block. The listing can be copied into a BASIC source.
''' </summary>
Public Class dlgBASICLoader
    Inherits System.Windows.Forms.Form

    Private txtLoader As New TextBox
    Private WithEvents btnCopy As New Button
    Private WithEvents btnClose As New Button

    Public Sub New(ByVal cPrograms As Collection)
        Text = "BASIC Loader"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(520, 400)

        txtLoader.Multiline = True
        txtLoader.ReadOnly = True
        txtLoader.ScrollBars = ScrollBars.Both
        txtLoader.WordWrap = False
        txtLoader.Font = New Font("Courier New", 9.75!)
        txtLoader.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        txtLoader.SetBounds(8, 8, 504, 350)
        Controls.Add(txtLoader)

        btnCopy.Text = "Copy"
        btnCopy.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCopy.SetBounds(356, 368, 75, 23)
        btnClose.Text = "Close"
        btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnClose.SetBounds(437, 368, 75, 23)
        Controls.Add(btnCopy)
        Controls.Add(btnClose)
        CancelButton = btnClose

        txtLoader.Text = CreateLoader(cPrograms, My.Settings.cfgLineNumber, My.Settings.cfgLineInc, My.Settings.cfgDATAValsPerLine)
    End Sub

    ''' <summary>
    ''' The loader listing for the programs (cPrg) of cPrograms, numbered from nLine in steps of
    ''' nInc, nValsPerLine values to a DATA line.
    ''' </summary>
    Public Shared Function CreateLoader(ByVal cPrograms As Collection, ByVal nLine As Integer, ByVal nInc As Integer, ByVal nValsPerLine As Integer) As String
        Dim sbLoader As New System.Text.StringBuilder
        Dim nFirstStart As Integer = -1
        For Each oPrg As cPrg In cPrograms
            If oPrg.m_nSize = 0 Then Continue For
            If nFirstStart = -1 Then nFirstStart = oPrg.m_nStartAddress
            sbLoader.AppendLine(nLine.ToString & " for i=" & oPrg.m_nStartAddress.ToString & " to " & (oPrg.m_nStartAddress + oPrg.m_nSize - 1).ToString & ":read a:poke i,a:next")
            nLine += nInc
            For nStart As Integer = 0 To oPrg.m_nSize - 1 Step nValsPerLine
                Dim lValues As New List(Of String)
                For i As Integer = nStart To Math.Min(nStart + nValsPerLine, oPrg.m_nSize) - 1
                    lValues.Add(oPrg.m_byBuffer(i).ToString)
                Next
                sbLoader.AppendLine(nLine.ToString & " data " & String.Join(",", lValues))
                nLine += nInc
            Next
        Next
        If nFirstStart <> -1 Then sbLoader.AppendLine(nLine.ToString & " sys " & nFirstStart.ToString)
        Return sbLoader.ToString
    End Function

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        If txtLoader.Text <> "" Then Clipboard.SetText(txtLoader.Text)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
