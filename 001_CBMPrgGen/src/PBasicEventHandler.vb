Module PBasicEventHandler
    ''' <summary>
    ''' Each call creates another editor window; earlier ones stay open.
    ''' </summary>
    Public Sub Editor()
        Dim frmEdit As New frmPBasic
        frmEdit.Show()
    End Sub

    ''' <summary>
    ''' Turns the pBASIC in an editor into numbered BASIC as frmPBasic's Generate does: the errors
    ''' go to the Errors tab with their lines, the BASIC to a preview when cfgPreviewpBASIC is set.
    ''' Returns the file the BASIC was written to, or "" after errors.
    ''' </summary>
    Public Function GenerateBASIC(ByVal frm As frmProgram) As String
        Dim cSource As New Collection
        Dim cResult As New Collection
        For Each szLine As String In MiscFunctions.GetActiveText(frm)
            cSource.Add(szLine)
        Next
        If Not New pBASIC.cProcBASIC().CompileProgram(cSource, cResult, False) Then
            For Each szError As String In cResult
                Dim mLine As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(szError, "^Line (\d+) : ")
                frmMain.m_Logger.LogError(szError.Substring(mLine.Length), frm.Fullname, If(mLine.Success, CInt(mLine.Groups(1).Value), 0))
            Next
            frmMain.m_Logger.LogOutput("*** " & cResult.Count.ToString & " pBASIC error(s) ***", True)
            Return ""
        End If
        Dim szBASIC As String = CStr(cResult(1))
        If My.Settings.cfgPreviewpBASIC Then
            Dim oPreview As New frmPreview
            oPreview.Text = szBASIC
            oPreview.txtPreview.Text = IO.File.ReadAllText(szBASIC)
            oPreview.Show()
        End If
        Return szBASIC
    End Function
End Module
