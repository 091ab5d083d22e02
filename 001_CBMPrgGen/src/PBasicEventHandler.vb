Module PBasicEventHandler
    ''' <summary>
    ''' Each call creates another editor window; earlier ones stay open.
    ''' </summary>
    Public Sub Editor()
        Dim frmEdit As New frmPBasic
        frmEdit.Show()
    End Sub
End Module
