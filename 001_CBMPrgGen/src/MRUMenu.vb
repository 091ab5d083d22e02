Option Explicit On

''' <summary>
''' The recent projects, most recent first, kept in cfgMRUList and shown as the drop-down items of
''' one or more menu items. A click on one raises MRUClick with the project's file name.
''' </summary>
Public Class MRUMenu

    Private Const MAX_RECENT_PROJECTS As Integer = 10

    Private m_aMenus() As ToolStripMenuItem

    Public Event MRUClick(ByVal szFile As String)

    Public Sub New(ByVal ParamArray aMenus() As ToolStripMenuItem)
        m_aMenus = aMenus
        If My.Settings.cfgMRUList Is Nothing Then
            My.Settings.cfgMRUList = New System.Collections.Specialized.StringCollection
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Puts the file at the top of the list; the oldest entry goes when the list is full.
    ''' </summary>
    Public Sub AddFile(ByVal szFile As String)
        RemoveEntry(szFile)
        My.Settings.cfgMRUList.Insert(0, szFile)
        While My.Settings.cfgMRUList.Count > MAX_RECENT_PROJECTS
            My.Settings.cfgMRUList.RemoveAt(My.Settings.cfgMRUList.Count - 1)
        End While
        My.Settings.Save()
        Refresh()
    End Sub

    Public Sub RemoveFile(ByVal szFile As String)
        RemoveEntry(szFile)
        My.Settings.Save()
        Refresh()
    End Sub

    Private Sub RemoveEntry(ByVal szFile As String)
        For i As Integer = My.Settings.cfgMRUList.Count - 1 To 0 Step -1
            If String.Compare(My.Settings.cfgMRUList(i), szFile, True) = 0 Then
                My.Settings.cfgMRUList.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the drop-down items from the list.
    ''' </summary>
    Public Sub Refresh()
        For Each mnu As ToolStripMenuItem In m_aMenus
            mnu.DropDownItems.Clear()
            Dim nIndex As Integer = 1
            For Each szFile As String In My.Settings.cfgMRUList
                Dim item As New ToolStripMenuItem("&" & nIndex.ToString & " " & szFile)
                item.Tag = szFile
                AddHandler item.Click, AddressOf Item_Click
                mnu.DropDownItems.Add(item)
                nIndex += 1
            Next
            mnu.Enabled = My.Settings.cfgMRUList.Count > 0
        Next
    End Sub

    Private Sub Item_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent MRUClick(CStr(CType(sender, ToolStripItem).Tag))
    End Sub

End Class
