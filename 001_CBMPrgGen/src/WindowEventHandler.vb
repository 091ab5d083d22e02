' Window menu actions on the main DockPanel1: floating, docking or closing the active content,
' closing documents in the active document pane, tracing document names, and loading or saving the
' panel layout as XML.
Imports WeifenLuo.WinFormsUI.Docking

Module WindowEventHandler

    Public Sub Float()
        If frmMain.DockPanel1.ActiveContent IsNot Nothing Then
            frmMain.DockPanel1.ActiveContent.DockHandler.DockState = DockState.Float
        End If
    End Sub

    Public Sub Dock()
        If frmMain.DockPanel1.ActiveContent IsNot Nothing Then
            frmMain.DockPanel1.ActiveContent.DockHandler.DockTo(frmMain.DockPanel1, DockStyle.Left)
        End If
    End Sub

    Public Sub TraceDocuments()
        For Each doc As DockContent In frmMain.DockPanel1.Documents
            Trace.WriteLine(doc.ToString)
        Next
    End Sub

    Public Sub Close()
        frmMain.DockPanel1.ActivePane.CloseActiveContent()
    End Sub

    Public Sub CloseAllButThis()
        ' Each pass closes the first tab that is not the active one and then rescans, because
        ' closing shifts the pane's Contents list; it stops once one tab is left.
        Do While frmMain.DockPanel1.ActiveDocumentPane.Contents.Count > 1
            For i As Integer = 0 To frmMain.DockPanel1.ActiveDocumentPane.Contents.Count
                If frmMain.DockPanel1.ActiveDocumentPane.Contents(i) IsNot frmMain.DockPanel1.ActiveDocumentPane.ActiveContent Then
                    frmMain.DockPanel1.ActiveDocumentPane.Contents(i).DockHandler.Close()
                    Exit For
                End If
            Next
        Loop
    End Sub

    Public Sub CloseAll()
        For i As Integer = 0 To frmMain.DockPanel1.ActiveDocumentPane.Contents.Count - 1
            ' Contents(0) is closed on each pass because every close moves the rest down; the
            ' bound is read once, so three tabs mean three closes.
            frmMain.DockPanel1.ActiveDocumentPane.Contents(0).DockHandler.Close()
        Next
    End Sub

    Public Sub LoadLayout()

        Dim FileDialog = New System.Windows.Forms.OpenFileDialog()
        With FileDialog
            .InitialDirectory = frmMain.m_project.Location
            .Filter = "Layout files (*.xml)|*.xml"
        End With
        Dim Result = FileDialog.ShowDialog()

        Select Case Result
            Case DialogResult.OK
                Dim deserializeDockContent As New DeserializeDockContent(AddressOf frmMain.GetContentFromPersistString)
                frmMain.DockPanel1.LoadFromXml(FileDialog.FileName, deserializeDockContent)

                ' The three tool panels are shown again on the dock panel after the layout loads.
                frmMain.ProjectExplorerForm.Show(frmMain.DockPanel1)

                frmMain.LabVarsForm.Show(frmMain.DockPanel1)

                frmMain.OutputPanelForm.Show(frmMain.DockPanel1)

        End Select
        FileDialog.Dispose()
    End Sub

    Public Sub SaveLayout()
        ' Writes to a fixed test.xml in the project folder with no dialog, replacing any earlier
        ' save there.
        frmMain.DockPanel1.SaveAsXml(frmMain.m_project.Location + "\" + "test.xml")
    End Sub

End Module
