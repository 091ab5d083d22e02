''' <summary>
''' Both routines open a new floating memory window on the main dock panel, replacing
''' frmMain.m_frmMemory and setting m_bDisplayingMemory; ShowMemory then jumps to the given address
''' unless it is zero.
''' </summary>
Module MemoryEventHandler
    Public Sub MemoryShow()
        frmMain.m_frmMemory = New frmMemory
        frmMain.m_bDisplayingMemory = True
        frmMain.m_frmMemory.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.Float
        frmMain.m_frmMemory.Show(frmMain.DockPanel1)
    End Sub

    Public Sub ShowMemory(ByVal nStartAddress As Integer)
        frmMain.m_frmMemory = New frmMemory
        frmMain.m_bDisplayingMemory = True
        frmMain.m_frmMemory.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.Float
        frmMain.m_frmMemory.Show(frmMain.DockPanel1)

        If nStartAddress <> 0 Then
            frmMain.m_frmMemory.GotoAddress(nStartAddress)
        End If
    End Sub

End Module
