' Menu, timer and drag handlers of the screen designer form act on the screen at m_nCurrentScreen
' inside SDscreens, and most of them finish with lblScreen.Refresh so the label repaints from the
' shared state. The handlers cover several jobs: shifting the screen content and the selection
' rectangle, recolouring, and replacing characters. They also edit the point path stored on the
' current screen and keep its menu items in step through UpdatePathMenu. Undo and redo restore
' CBMScreen snapshots from m_oUndoStack, and flash, underline and reverse attributes are set here.
' Switching between 40 and 80 columns resets the cell size, scale and palette swatches, and the
' rendered label can be exported as an image file.
Imports System.Drawing.Imaging
Imports System.IO
Imports CBMPrgGen.Constants
Imports CBMPrgGen.MiscFunctions

Partial Public Class frmScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the path's consecutive point pairs, calling GeneratePathAsChars once per segment index
    ''' from 1 to PointCount-1, then marks the screens as edited.
    ''' </summary>
    Private Sub TestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestToolStripMenuItem.Click
        Dim nPoint As Object
        For nPoint = 1 To SDscreens.screens(m_nCurrentScreen).m_oPath.PointCount - 1
            GeneratePathAsChars(nPoint, nDrawColumns, nRows)
        Next
        SDscreens.Edited = True
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' In extended colour mode the checked radio button picks a background index 0 to 3 for
    ''' ReColourECM; in any other mode the screen is coloured with m_n11MCol3 and its luminance
    ''' instead.
    ''' </summary>
    Private Sub RecolourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecolourToolStripMenuItem.Click, RecolourToolStripMenuItem1.Click
        If m_nScreenMode = ScreenMode.ExtendedColour Then
            Dim nData As Integer = 0
            If optD021.Checked Then
                nData = 0
            ElseIf optD022.Checked Then
                nData = 1
            ElseIf optD023.Checked Then
                nData = 2
            ElseIf optD024.Checked Then
                nData = 3
            End If

            SDscreens.ReColourECM(m_nCurrentScreen, m_nECMCharColour, nData)
        Else
            SDscreens.Colour(m_nCurrentScreen, m_n11MCol3, m_n11MCol3Luminance)
        End If
        SDscreens.Edited = True
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' ShiftUp's returned Boolean sets whether Up stays enabled, while Down is re-enabled
    ''' unconditionally. SelectRect moves one character cell in the same direction so the selection
    ''' stays over the shifted content. The other three shift handlers follow the same pattern.
    ''' </summary>
    Private Sub ShiftUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShiftUpToolStripMenuItem.Click
        ShiftUpToolStripMenuItem.Enabled = SDscreens.ShiftUp(m_nCurrentScreen)
        ShiftDownToolStripMenuItem.Enabled = True
        SelectRect.Y -= dCharSizeY
        SDscreens.Edited = True
        lblScreen.Refresh()
    End Sub

    Private Sub ShiftDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShiftDownToolStripMenuItem.Click
        ShiftDownToolStripMenuItem.Enabled = SDscreens.ShiftDown(m_nCurrentScreen)
        ShiftUpToolStripMenuItem.Enabled = True
        SelectRect.Y += dCharSizeY
        SDscreens.Edited = True
        lblScreen.Refresh()
    End Sub

    Private Sub ShiftRightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShiftRightToolStripMenuItem.Click
        ShiftRightToolStripMenuItem.Enabled = SDscreens.ShiftRight(m_nCurrentScreen)
        ShiftLeftToolStripMenuItem.Enabled = True
        SelectRect.X += dCharSizeX
        SDscreens.Edited = True
        lblScreen.Refresh()
    End Sub

    Private Sub ShiftLeftToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShiftLeftToolStripMenuItem.Click
        ShiftLeftToolStripMenuItem.Enabled = SDscreens.ShiftLeft(m_nCurrentScreen)
        ShiftRightToolStripMenuItem.Enabled = True
        SelectRect.X -= dCharSizeX
        SDscreens.Edited = True
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' The new point is the SubDivide midpoint of the segment from nPointIndex to nPointIndex+1, so
    ''' a point must exist after the selected one.
    ''' </summary>
    Private Sub AddPointAfterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddPointAfterToolStripMenuItem.Click
        'this will add point AFTER selected one
        Dim oPt As Point
        oPt = SubDivide(SDscreens.screens(m_nCurrentScreen).m_oPath.GetPoint(nPointIndex), SDscreens.screens(m_nCurrentScreen).m_oPath.GetPoint(nPointIndex + 1))

        SDscreens.screens(m_nCurrentScreen).m_oPath.AddPoint(nPointIndex, oPt)
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' When the path holds more than one point and DeletePoint reports success, lastPoint is
    ''' refreshed from GetLastPoint. UpdatePathMenu then re-evaluates which path items stay enabled.
    ''' </summary>
    Private Sub DeletePointToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeletePointToolStripMenuItem.Click
        If SDscreens.screens(m_nCurrentScreen).m_oPath.PointCount > 1 Then
            If SDscreens.screens(m_nCurrentScreen).m_oPath.DeletePoint(nPointIndex) Then
                SDscreens.screens(m_nCurrentScreen).m_oPath.lastPoint = SDscreens.screens(m_nCurrentScreen).m_oPath.GetLastPoint
            End If
        Else
            SDscreens.screens(m_nCurrentScreen).m_oPath.DeletePoint(nPointIndex)
        End If
        UpdatePathMenu()
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the segment's direction in radians and sets nLength to the distance rounded to an
    ''' Integer. A zero-length segment returns 1000 instead of an angle. Example: start (0,0), end
    ''' (10,-10) gives nLength 14 and j = Asin(10/14) ≈ 0.80. Because end X is larger and end Y is
    ''' smaller, no branch matches and 0.80 is returned.
    ''' </summary>
    Private Function GetLineParams(ptStart As Point, ptEnd As Point, ByRef nLength As Integer) As Double
        nLength = Math.Sqrt((ptEnd.X - ptStart.X) * (ptEnd.X - ptStart.X) + (ptEnd.Y - ptStart.Y) * (ptEnd.Y - ptStart.Y))
        If nLength = 0 Then
            Return 1000
        End If
        Dim j As Double
        If ptEnd.Y > ptStart.Y Then
            j = System.Math.Asin((ptEnd.Y - ptStart.Y) / (1 * nLength))
        Else
            j = System.Math.Asin((ptStart.Y - ptEnd.Y) / (1 * nLength))
        End If
        ' j is the acute angle from Asin of |dy|/length, in 0..π/2, and the branches below map it
        ' onto the full circle.
        j = System.Math.Asin(Math.Abs(ptStart.Y - ptEnd.Y) / (1 * nLength))

        Dim nDegInRad As Double = Math.PI / 180
        Dim nAngleInDeg As Integer

        nAngleInDeg = j / nDegInRad
        ' Screen Y grows downward, so an end point with smaller Y lies above. The angle is
        ' measured with Y treated as up: up-left gives π-j, down-left gives π+j, down-right gives
        ' 2π-j, and up-right or level-right keeps j.
        If (ptEnd.X <= ptStart.X) And (ptEnd.Y <= ptStart.Y) Then
            j = Math.PI - j
            Return j
        ElseIf (ptEnd.X <= ptStart.X) And (ptEnd.Y > ptStart.Y) Then
            j = Math.PI + j
            Return j
        ElseIf (ptEnd.X > ptStart.X) And (ptEnd.Y > ptStart.Y) Then
            j = Math.PI * 2 - j
            Return j
        End If
        Return j
    End Function

    ''' <summary>
    ''' Returns the point halfway along X and interpolates Y on the straight line through both
    ''' points at that X. Example: (0,0) to (10,20) gives xr = 5 and yr = 0·(5-10)/(0-10) +
    ''' 20·(5-0)/(10-0) = 10.
    ''' </summary>
    Private Function SubDivide(ptStart As Point, ptEnd As Point) As Point
        Dim y1 As Integer = ptStart.Y
        Dim y2 As Integer = ptEnd.Y
        Dim x1 As Integer = ptStart.X
        Dim x2 As Integer = ptEnd.X

        ' Division yields a Double that is rounded when stored in an Integer, using
        ' round-half-to-even. For x1 = 0 and x2 = 3, 1.5 becomes xr = 2.
        Dim xr As Integer = (((x2 - x1) / 2) + x1)

        Dim yr As Integer = 0
        ' Equal X values would make the interpolation below divide by zero, so a vertical segment
        ' takes the plain Y midpoint.
        If (((x1 - x2) = 0) Or ((x2 - x1) = 0)) Then
            yr = (((y2 - y1) / 2) + y1)
        Else
            yr = CInt(y1 * (xr - x2) / (x1 - x2) + y2 * (xr - x1) / (x2 - x1))
        End If

        Return New Point(xr, yr)
    End Function

    ''' <summary>
    ''' Builds a new path with a midpoint inserted into every segment. The first original point is
    ''' added only once, so n points become 2n-1: for example, 3 points become 5. A path with fewer
    ''' than two points yields an empty path.
    ''' </summary>
    Private Function SubdividePath() As cPath
        Dim oPath As New cPath
        oPath.Clear()
        For nIndex = 1 To SDscreens.screens(m_nCurrentScreen).m_oPath.PointCount - 1
            Dim oP As Point
            oP = Me.SubDivide(SDscreens.screens(m_nCurrentScreen).m_oPath.GetPoint(nIndex), SDscreens.screens(m_nCurrentScreen).m_oPath.GetPoint(nIndex + 1))
            If nIndex = 1 Then
                oPath.AddPoint(SDscreens.screens(m_nCurrentScreen).m_oPath.GetPoint(nIndex))
            End If
            oPath.AddPoint(oP)
            oPath.AddPoint(SDscreens.screens(m_nCurrentScreen).m_oPath.GetPoint(nIndex + 1))
        Next
        Return oPath
    End Function

    ''' <summary>
    ''' Path actions need at least one segment, so they are enabled only when the path has two or
    ''' more points.
    ''' </summary>
    Private Sub UpdatePathMenu()
        If SDscreens.screens(m_nCurrentScreen).m_oPath.PointCount > 1 Then
            GenerateToolStripMenuItem.Enabled = True
            ShowOrderToolStripMenuItem.Enabled = True
            ClearToolStripMenuItem2.Enabled = True
            SubdivideToolStripMenuItem.Enabled = True
            TestToolStripMenuItem.Enabled = True
        Else
            GenerateToolStripMenuItem.Enabled = False
            ShowOrderToolStripMenuItem.Enabled = False
            ClearToolStripMenuItem2.Enabled = False
            SubdivideToolStripMenuItem.Enabled = False
            TestToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Replaces characters over the whole screen: the dialog starts with find code 0, the current
    ''' character as replacement and selection off, and whatever the user leaves in those fields is
    ''' applied.
    ''' </summary>
    Private Sub ReplaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReplaceToolStripMenuItem.Click
        Dim frm As New dlgReplaceChar
        frm.m_nFind = 0
        frm.m_nReplace = m_nCurrentCharCode
        frm.m_bSelection = False
        Dim sR As DialogResult = frm.ShowDialog()
        If sR = DialogResult.OK Then
            SDscreens.ReplaceCharacters(m_nCurrentScreen, frm.m_nFind, frm.m_nReplace, frm.m_bSelection)
            SDscreens.Edited = True
            lblScreen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Same as the whole-screen replace except that the dialog starts with selection on.
    ''' </summary>
    Private Sub ReplaceToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReplaceToolStripMenuItem1.Click
        Dim frm As New dlgReplaceChar
        frm.m_nFind = 0
        frm.m_nReplace = m_nCurrentCharCode
        frm.m_bSelection = True
        Dim sR As DialogResult = frm.ShowDialog()
        If sR = DialogResult.OK Then
            SDscreens.ReplaceCharacters(m_nCurrentScreen, frm.m_nFind, frm.m_nReplace, frm.m_bSelection)
            SDscreens.Edited = True
            lblScreen.Refresh()
        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        SaveEditor()
    End Sub

    ''' <summary>
    ''' The snapshot taken from m_oUndoStack is copied into the current screen, leaving the stack
    ''' position to the undo stack itself.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click
        If m_oUndoStack.CanUndo Then
            Dim oScreen As CBMScreen

            If (frmMain.m_project.TargetMachineType = targetMachine.VIC20) Or (frmMain.m_project.TargetMachineType = targetMachine.VIC20_3K) _
                        Or (frmMain.m_project.TargetMachineType = targetMachine.VIC20_8K) Then
                oScreen = New CBMScreen(40, 40, 1)
            Else
                oScreen = New CBMScreen(CByte(nColumns), CByte(nRows), 1)
            End If

            oScreen = CType(m_oUndoStack.Undo, CBMScreen)
            'we have previous item, restore to its state
            SDscreens.CopyFrom(m_nCurrentScreen, oScreen)
            lblScreen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors undo, copying the snapshot returned by Redo into the current screen.
    ''' </summary>
    Private Sub RedoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RedoToolStripMenuItem.Click
        If m_oUndoStack.CanRedo Then
            Dim oScreen As CBMScreen
            If (frmMain.m_project.TargetMachineType = targetMachine.VIC20) Or (frmMain.m_project.TargetMachineType = targetMachine.VIC20_3K) _
                        Or (frmMain.m_project.TargetMachineType = targetMachine.VIC20_8K) Then
                oScreen = New CBMScreen(40, 40, 1)
            Else
                oScreen = New CBMScreen(CByte(nColumns), CByte(nRows), 1)
            End If
            oScreen = CType(m_oUndoStack.Redo, CBMScreen)
            'we have previous item, restore to its state
            SDscreens.CopyFrom(m_nCurrentScreen, oScreen)
            lblScreen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Records the current screen's state on m_oUndoStack. For the VIC-20 targets the snapshot
    ''' buffer is 40 by 40; otherwise it is nColumns by nRows. CByte throws if either of those
    ''' exceeds 255.
    ''' </summary>
    Private Sub CommitChange()
        Dim oScreen As CBMScreen
        If (frmMain.m_project.TargetMachineType = targetMachine.VIC20) Or (frmMain.m_project.TargetMachineType = targetMachine.VIC20_3K) _
                    Or (frmMain.m_project.TargetMachineType = targetMachine.VIC20_8K) Then
            oScreen = New CBMScreen(40, 40, 1)
        Else
            oScreen = New CBMScreen(CByte(nColumns), CByte(nRows), 1)
        End If
        SDscreens.CopyTo(m_nCurrentScreen, oScreen)

        m_oUndoStack.Commit(oScreen)
    End Sub

    Private Sub OnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnToolStripMenuItem.Click
        SDscreens.Flash(m_nCurrentScreen, True)
        lblScreen.Refresh()
    End Sub

    Private Sub OffToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OffToolStripMenuItem.Click
        SDscreens.Flash(m_nCurrentScreen, False)
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Each tick inverts m_bFlash and repaints, so flashing cells alternate between their two
    ''' appearances at the timer's interval.
    ''' </summary>
    Private Sub tmrFlash_Tick(sender As Object, e As EventArgs) Handles tmrFlash.Tick
        m_bFlash = Not m_bFlash
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Holding stops the timer and forces m_bFlash to False, so the display stays in the False
    ''' phase until the box is cleared and the timer runs again.
    ''' </summary>
    Private Sub chkHoldFlash_CheckedChanged(sender As Object, e As EventArgs) Handles chkHoldFlash.CheckedChanged
        If chkHoldFlash.Checked Then
            tmrFlash.Enabled = False
            m_bFlash = False
        Else
            tmrFlash.Enabled = True
        End If
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Switching to 40 columns asks for confirmation first. Cells become 16 by 16 on a 40 by 25
    ''' grid, and dXScale maps the label width onto 320 units: a 640-pixel label gives a scale of 2.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim nResult As DialogResult
        nResult = MessageBox.Show("Switching to 40 column mode could result in losing data, continue?", My.Settings.cfgAppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If nResult = DialogResult.No Then
            Exit Sub
        End If

        ToolStripMenuItem3.Checked = False
        ToolStripMenuItem2.Checked = True
        nDrawColumns = 40
        nRows = 25
        dCharSizeX = 16
        dCharSizeY = 16

        dXScale = CDbl(lblScreen.Width) / 320

        nColumnMode = ScreenDesignerColumnMode.Mode40Columns

        ' Both the shared column count and the current screen's columns are set. The swatches are
        ' then redrawn from the colour and luminance pairs through MiscFunctions.GetColour.
        SDscreens.Columns = 40
        SDscreens.SetColumns(m_nCurrentScreen, 40)
        Select Case frmMain.m_project.TargetMachineType
            Case targetMachine.VIC20, targetMachine.VIC20_8K
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
            Case Else
                pbColour11.BackColor = MiscFunctions.GetColour(m_n11MCol3, m_n11MCol3Luminance)
                pbColour01.BackColor = MiscFunctions.GetColour(m_n01BK1, m_n01BK1Luminance)
                pbColour10.BackColor = MiscFunctions.GetColour(m_n10BK2, m_n10BK2Luminance)
                pbColour00.BackColor = MiscFunctions.GetColour(m_n00BackgroundColour, m_n00BackgroundLuminance)
        End Select

        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Switching to 80 columns asks no confirmation. Cells become 8 by 16, so 80 columns span the
    ''' same 640 pixels as 40 columns of 16, and dXScale maps the label width onto 640 units.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        ToolStripMenuItem3.Checked = True
        ToolStripMenuItem2.Checked = False
        nDrawColumns = 80
        nRows = 25
        dCharSizeX = 8
        dCharSizeY = 16
        dXScale = CDbl(lblScreen.Width) / 640

        nColumnMode = ScreenDesignerColumnMode.Mode80Columns

        SDscreens.Columns = 80
        SDscreens.SetColumns(m_nCurrentScreen, 80)

        ' In 80-column mode the swatches take their colours from the VDC palette of
        ' frmMain.m_oColourGen rather than from colour and luminance pairs.
        pbColour11.BackColor = frmMain.m_oColourGen.GetVDCPaletteColour(m_n11MCol3)
        pbColour01.BackColor = frmMain.m_oColourGen.GetVDCPaletteColour(m_n01BK1)
        pbColour10.BackColor = frmMain.m_oColourGen.GetVDCPaletteColour(m_n10BK2)
        pbColour00.BackColor = frmMain.m_oColourGen.GetVDCPaletteColour(m_n00BackgroundColour)

        lblScreen.Refresh()
    End Sub

    Private Sub OnToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles OnToolStripMenuItem1.Click
        SDscreens.Underline(m_nCurrentScreen, True)
        lblScreen.Refresh()
    End Sub

    Private Sub OffToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles OffToolStripMenuItem1.Click
        SDscreens.Underline(m_nCurrentScreen, False)
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Both this item and the reverse graphic item set reverse on the selection.
    ''' </summary>
    Private Sub OnToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles OnToolStripMenuItem2.Click, ReverseGraphicToolStripMenuItem.Click
        SDscreens.ReverseSelection(m_nCurrentScreen, True)
        lblScreen.Refresh()
    End Sub

    Private Sub OffToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles OffToolStripMenuItem2.Click
        SDscreens.ReverseSelection(m_nCurrentScreen, False)
        lblScreen.Refresh()
    End Sub

    ''' <summary>
    ''' The label's pixels are copied from the screen before the save dialog opens, so the dialog is
    ''' not in the captured image.
    ''' </summary>
    Private Sub SaveAsGraphicToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsGraphicToolStripMenuItem.Click
        Dim SFD As New SaveFileDialog
        Dim MaxBounds = lblScreen.Bounds()
        Dim bmpCapture As New Bitmap(MaxBounds.Width, MaxBounds.Height)
        ' Bounds.Location is the same as lblScreen.Location, so subtracting Location again leaves
        ' PointToScreen(0,0), the label's top-left corner on screen.
        Dim location As Point = lblScreen.PointToScreen(MaxBounds.Location)
        Using g As Graphics = Graphics.FromImage(bmpCapture)
            g.CopyFromScreen(New Point(location.X - lblScreen.Location.X, location.Y - lblScreen.Location.Y),
                             Point.Empty, MaxBounds.Size)
        End Using
        Try
            SFD.InitialDirectory = frmMain.m_project.Location
            SFD.Filter = "Bitmap files (*.bmp)|*.bmp|GIF files (*.gif)|*.gif|JPEG files (*.jpg)|*.jpg|PNG files (*.png)|*.png|TIFF files (*.tiff)|*.tiff"
            Dim sR As DialogResult
            Dim sExt As String
            sR = SFD.ShowDialog
            If sR = DialogResult.OK Then
                ' The extension is lowercased so ".PNG" matches ".png". Extensions not listed,
                ' such as ".jpeg" or ".tif", are saved as BMP under the chosen name.
                sExt = Path.GetExtension(SFD.FileName).ToLower
                Select Case sExt
                    Case ".bmp"
                        bmpCapture.Save(SFD.FileName, ImageFormat.Bmp)
                    Case ".gif"
                        bmpCapture.Save(SFD.FileName, ImageFormat.Gif)
                    Case ".jpg"
                        bmpCapture.Save(SFD.FileName, ImageFormat.Jpeg)
                    Case ".png"
                        bmpCapture.Save(SFD.FileName, ImageFormat.Png)
                    Case ".tiff"
                        bmpCapture.Save(SFD.FileName, ImageFormat.Tiff)
                    Case Else
                        bmpCapture.Save(SFD.FileName, ImageFormat.Bmp)
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ScreenToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ScreenToolStripMenuItem.DropDownOpening

    End Sub

    ''' <summary>
    ''' Any drag entering the label is offered a Copy effect, whatever data it carries.
    ''' </summary>
    Private Sub lblScreen_DragEnter(sender As Object, e As DragEventArgs) Handles lblScreen.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

End Class
