Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Public Class RecentFileItemTests

    Private Const LongProject As String = "/home/user/projects/commodore/a-long-folder-name-for-games/second-level-folder/Game.cbmprj"

    ''' <summary>
    ''' Control.OnClick is protected, so reflection calls it on the given control; this raises Click
    ''' just as a real click would, with no window shown and no mouse input.
    ''' </summary>
    Private Shared Sub ClickOn(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    Private Shared Function NewRow() As RecentFileItem.ctlRecentFileItem
        Dim ctl As New RecentFileItem.ctlRecentFileItem With {
            .ProjectName = "Game.cbmprj",
            .ProjectDetails = LongProject,
            .FileName = LongProject,
            .ProjectPinnedImage = New Bitmap(16, 16),
            .ProjectUnPinnedImage = New Bitmap(16, 16)}
        ' Creates the row's handle and its child controls, as showing it would, before the tests
        ' read label text or click the children.
        ctl.CreateControl()
        Return ctl
    End Function

    <Fact>
    Public Sub ClickingTheRowOpensTheProject()
        Dim ctl = NewRow()
        Dim lOpened As New List(Of Object)
        AddHandler ctl.RecentFileItemClick, Sub(sender) lOpened.Add(sender)

        ClickOn(ctl.lblFileName)
        ClickOn(ctl.pbProjectType)

        ' Both the file-name label and the project-type picture raise RecentFileItemClick, and
        ' each passes the row's FileName as the sender.
        Assert.Equal({CObj(LongProject), CObj(LongProject)}, lOpened)
        ' The label shows the project name without its ".cbmprj" extension.
        Assert.Equal("Game", ctl.lblFileName.Text)
    End Sub

    <Fact>
    Public Sub PinBoxTogglesThePin()
        Dim ctl = NewRow()
        Dim lPins As New List(Of String)
        AddHandler ctl.PinProject, Sub(bPinned, szFile) lPins.Add(bPinned & " " & szFile)

        ClickOn(ctl.pbPinned)
        ClickOn(ctl.pbPinned)

        ' The row starts unpinned and each click flips the pin, so two clicks report True and then
        ' False, each with the full file name.
        Assert.Equal({"True " & LongProject, "False " & LongProject}, lPins)
    End Sub

    <Fact>
    Public Sub CopyPathTakesTheFullFolderNotTheShortenedText()
        Dim ctl = NewRow()
        Assert.EndsWith("...", ctl.lblFileDetails.Text)

        ctl.CopyPathToolStripMenuItem.PerformClick()

        ' The details label ends in "..." because it is shortened, but Copy Path takes the folder
        ' from FileName, so the clipboard gets the whole directory.
        Assert.Equal(Path.GetDirectoryName(LongProject), Clipboard.GetText())
    End Sub

End Class
