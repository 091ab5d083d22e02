Option Explicit On

Imports System.IO
Imports System.Xml.Linq
Imports System.Drawing.Imaging

''' <summary>
''' One 24 x 21 sprite. Each row is held as a 24-bit value whose bit 23 is the leftmost pixel and
''' bit 0 the rightmost, so a row's three data bytes are bits 23-16, 15-8 and 7-0. In multicolour
''' the bit pairs (2j + 1, 2j) give 01 = multicolour 1, 10 = sprite colour, 11 = multicolour 2.
''' </summary>
Public Class CSprite

    ' Rows 0 to 20; row 21 is kept so a copy of rows 0 to 21 always finds an entry.
    Private m_nData(21) As Integer

    Public Colour As Constants.SPColours = Constants.SPColours.SPColourWhite
    Public M1Colour As Constants.SPColours = Constants.SPColours.SPColourRed
    Public M2Colour As Constants.SPColours = Constants.SPColours.SPColourYellow
    Public BackgroundColour As Constants.SPColours = Constants.SPColours.SPColourBlue
    Public MultiColour As Boolean
    Public ExpandX As Boolean
    Public ExpandY As Boolean
    Public Description As String = ""
    Public Included As Boolean = True
    ' Numbers of the sprites drawn over this one in the preview, e.g. "2,3".
    Public Links As String = ""

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds a sprite from its 63 data bytes (a 64th pad byte is ignored).
    ''' </summary>
    Public Sub New(ByVal byData() As Byte)
        For nRow As Integer = 0 To 20
            m_nData(nRow) = (CInt(byData(nRow * 3)) << 16) Or (CInt(byData(nRow * 3 + 1)) << 8) Or byData(nRow * 3 + 2)
        Next
    End Sub

    ''' <summary>
    ''' A copy of another sprite; taken as Object so that the undo stack's items can be passed.
    ''' </summary>
    Public Sub New(ByVal oSprite As Object)
        CopyFrom(CType(oSprite, CSprite))
    End Sub

    Public Sub CopyFrom(ByVal oSprite As CSprite)
        For nRow As Integer = 0 To 21
            m_nData(nRow) = oSprite.GetData(nRow)
        Next
        CopyColours(oSprite)
        ExpandX = oSprite.ExpandX
        ExpandY = oSprite.ExpandY
        Description = oSprite.Description
        Included = oSprite.Included
        Links = oSprite.Links
    End Sub

    ''' <summary>
    ''' Takes the colours and the multicolour setting of oFrom.
    ''' </summary>
    Public Sub CopyColours(ByVal oFrom As CSprite)
        Colour = oFrom.Colour
        M1Colour = oFrom.M1Colour
        M2Colour = oFrom.M2Colour
        BackgroundColour = oFrom.BackgroundColour
        MultiColour = oFrom.MultiColour
    End Sub

    Public Function GetData(ByVal nRow As Integer) As Integer
        Return m_nData(nRow)
    End Function

    Public Sub SetData(ByVal nRow As Integer, ByVal nData As Integer)
        m_nData(nRow) = nData And &HFFFFFF
    End Sub

    ''' <summary>
    ''' Returns the 63 data bytes, three per row from the top.
    ''' </summary>
    Public Function GetBytes() As Byte()
        Dim byData(62) As Byte
        For nRow As Integer = 0 To 20
            byData(nRow * 3) = (m_nData(nRow) >> 16) And &HFF
            byData(nRow * 3 + 1) = (m_nData(nRow) >> 8) And &HFF
            byData(nRow * 3 + 2) = m_nData(nRow) And &HFF
        Next
        Return byData
    End Function

    ''' <summary>
    ''' nX counts from the right: 0 is the rightmost pixel, 23 the leftmost.
    ''' </summary>
    Public Function IsBitSet(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Return ((m_nData(nY) >> nX) And 1) = 1
    End Function

    Public Sub SetBit(ByVal nX As Integer, ByVal nY As Integer, ByVal bValue As Boolean)
        If bValue Then
            m_nData(nY) = m_nData(nY) Or (1 << nX)
        Else
            m_nData(nY) = m_nData(nY) And Not (1 << nX)
        End If
    End Sub

    Public Sub Clear()
        For nRow As Integer = 0 To 21
            m_nData(nRow) = 0
        Next
    End Sub

    Public Sub Invert()
        For nRow As Integer = 0 To 20
            m_nData(nRow) = m_nData(nRow) Xor &HFFFFFF
        Next
    End Sub

    Public Sub FlipUD()
        For nRow As Integer = 0 To 9
            Dim nTemp As Integer = m_nData(nRow)
            m_nData(nRow) = m_nData(20 - nRow)
            m_nData(20 - nRow) = nTemp
        Next
    End Sub

    ''' <summary>
    ''' Mirrors each row. In multicolour the bit pairs are mirrored, not the single bits, so each
    ''' double-width pixel keeps its colour.
    ''' </summary>
    Public Sub FlipLR()
        Dim nStep As Integer = If(MultiColour, 2, 1)
        For nRow As Integer = 0 To 20
            Dim nNew As Integer = 0
            For nX As Integer = 0 To 23 Step nStep
                Dim nBits As Integer = (m_nData(nRow) >> nX) And (If(MultiColour, 3, 1))
                nNew = nNew Or (nBits << (24 - nStep - nX))
            Next
            m_nData(nRow) = nNew
        Next
    End Sub

    ''' <summary>
    ''' The shifts wrap round, so nothing shifted out is lost. Multicolour shifts move a whole
    ''' double-width pixel.
    ''' </summary>
    Public Sub ShiftLeft()
        Dim n As Integer = If(MultiColour, 2, 1)
        For nRow As Integer = 0 To 20
            m_nData(nRow) = ((m_nData(nRow) << n) Or (m_nData(nRow) >> (24 - n))) And &HFFFFFF
        Next
    End Sub

    Public Sub ShiftRight()
        Dim n As Integer = If(MultiColour, 2, 1)
        For nRow As Integer = 0 To 20
            m_nData(nRow) = ((m_nData(nRow) >> n) Or (m_nData(nRow) << (24 - n))) And &HFFFFFF
        Next
    End Sub

    Public Sub ShiftUp()
        Dim nTemp As Integer = m_nData(0)
        For nRow As Integer = 0 To 19
            m_nData(nRow) = m_nData(nRow + 1)
        Next
        m_nData(20) = nTemp
    End Sub

    Public Sub ShiftDown()
        Dim nTemp As Integer = m_nData(20)
        For nRow As Integer = 20 To 1 Step -1
            m_nData(nRow) = m_nData(nRow - 1)
        Next
        m_nData(0) = nTemp
    End Sub

    ''' <summary>
    ''' Rotates the pixels about the sprite's centre by nAngle degrees, clockwise on screen.
    ''' Pixels that land outside the sprite are lost.
    ''' </summary>
    Public Sub Rotate(ByVal nAngle As Integer)
        Dim nNew(21) As Integer
        Dim dRad As Double = nAngle * Math.PI / 180.0#

        For nY As Integer = 0 To 20
            For nCol As Integer = 0 To 23
                ' nCol counts from the left, so the bit is 23 - nCol.
                If IsBitSet(23 - nCol, nY) Then
                    Dim dX As Double = nCol - 11.5
                    Dim dY As Double = nY - 10
                    Dim nNewCol As Integer = CInt(Math.Round(dX * Math.Cos(dRad) - dY * Math.Sin(dRad) + 11.5))
                    Dim nNewY As Integer = CInt(Math.Round(dX * Math.Sin(dRad) + dY * Math.Cos(dRad) + 10))
                    If nNewCol >= 0 And nNewCol <= 23 And nNewY >= 0 And nNewY <= 20 Then
                        nNew(nNewY) = nNew(nNewY) Or (1 << (23 - nNewCol))
                    End If
                End If
            Next
        Next
        m_nData = nNew
    End Sub

    ''' <summary>
    ''' Draws the sprite two screen pixels per sprite pixel on its background colour: 48 x 42, or
    ''' twice as wide or high where bUseExpansion is set and the sprite is expanded.
    ''' </summary>
    Public Function Render(ByVal bUseExpansion As Boolean) As Bitmap
        Dim nSX As Integer = If(bUseExpansion And ExpandX, 4, 2)
        Dim nSY As Integer = If(bUseExpansion And ExpandY, 4, 2)
        Dim bmp As New Bitmap(24 * nSX, 21 * nSY, PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(frmMain.m_oColourGen.GetBrush(CByte(BackgroundColour), 7).Color)
        DrawPixels(g, nSX, nSY)
        g.Dispose()
        Return bmp
    End Function

    ''' <summary>
    ''' As Render, but unset pixels stay transparent; the expansion is given by the caller.
    ''' </summary>
    Public Function RenderTransparent(ByVal bExpandX As Boolean, ByVal bExpandY As Boolean) As Bitmap
        Dim nSX As Integer = If(bExpandX, 4, 2)
        Dim nSY As Integer = If(bExpandY, 4, 2)
        Dim bmp As New Bitmap(24 * nSX, 21 * nSY, PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.Transparent)
        DrawPixels(g, nSX, nSY)
        g.Dispose()
        Return bmp
    End Function

    Private Sub DrawPixels(ByVal g As Graphics, ByVal nSX As Integer, ByVal nSY As Integer)
        Dim brColour As Brush = frmMain.m_oColourGen.GetBrush(CByte(Colour), 7)
        Dim brM1 As Brush = If(MultiColour, frmMain.m_oColourGen.GetBrush(CByte(M1Colour), 7), Nothing)
        Dim brM2 As Brush = If(MultiColour, frmMain.m_oColourGen.GetBrush(CByte(M2Colour), 7), Nothing)
        For nY As Integer = 0 To 20
            If MultiColour Then
                For j As Integer = 0 To 11
                    Select Case (m_nData(nY) >> (j * 2)) And 3
                        Case 1
                            g.FillRectangle(brM1, (11 - j) * nSX * 2, nY * nSY, nSX * 2, nSY)
                        Case 2
                            g.FillRectangle(brColour, (11 - j) * nSX * 2, nY * nSY, nSX * 2, nSY)
                        Case 3
                            g.FillRectangle(brM2, (11 - j) * nSX * 2, nY * nSY, nSX * 2, nSY)
                    End Select
                Next
            Else
                For nX As Integer = 0 To 23
                    If IsBitSet(nX, nY) Then
                        g.FillRectangle(brColour, (23 - nX) * nSX, nY * nSY, nSX, nSY)
                    End If
                Next
            End If
        Next
    End Sub

End Class

''' <summary>
''' A set of sprites, numbered from 1 (m_cSprites is a 1-based Collection of CSprite), with the
''' colours the editor uses for new sprites. Saved as a .spt file (XML) together with the cells of
''' the editor's scratch pad.
''' </summary>
Public Class CSprites

    Public m_cSprites As New Collection
    Public m_nSpriteBkgnd As Constants.SPColours = Constants.SPColours.SPColourBlue
    Public m_nSpriteCol As Constants.SPColours = Constants.SPColours.SPColourWhite
    Public m_nMCol1 As Constants.SPColours = Constants.SPColours.SPColourRed
    Public m_nMCol2 As Constants.SPColours = Constants.SPColours.SPColourYellow
    Private m_bEdited As Boolean

    Public Property Edited As Boolean
        Get
            Return m_bEdited
        End Get
        Set(value As Boolean)
            m_bEdited = value
        End Set
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return m_cSprites.Count
        End Get
    End Property

    Public Function GetNumSprites() As Integer
        Return m_cSprites.Count
    End Function

    ''' <summary>
    ''' A blank sprite in the set's colours.
    ''' </summary>
    Public Function NewSprite() As CSprite
        Dim oSprite As New CSprite
        oSprite.Colour = m_nSpriteCol
        oSprite.M1Colour = m_nMCol1
        oSprite.M2Colour = m_nMCol2
        oSprite.BackgroundColour = m_nSpriteBkgnd
        Return oSprite
    End Function

    ''' <summary>
    ''' Adds a sprite at the end, or before sprite nBefore when it is given. Returns its number.
    ''' </summary>
    Public Function AddSprite(ByVal oSprite As CSprite, Optional ByVal nBefore As Integer = 0) As Integer
        m_bEdited = True
        If nBefore >= 1 And nBefore <= m_cSprites.Count Then
            m_cSprites.Add(oSprite, , nBefore)
            Return nBefore
        End If
        m_cSprites.Add(oSprite)
        Return m_cSprites.Count
    End Function

    Public Sub RemoveSprite(ByVal nSprite As Integer)
        m_cSprites.Remove(nSprite)
        m_bEdited = True
    End Sub

    ''' <summary>
    ''' Takes sprite nFrom out and puts it back so that it becomes sprite nTo.
    ''' </summary>
    Public Sub MoveSprite(ByVal nFrom As Integer, ByVal nTo As Integer)
        Dim oSprite As CSprite = m_cSprites(nFrom)
        m_cSprites.Remove(nFrom)
        If nTo > m_cSprites.Count Then
            m_cSprites.Add(oSprite)
        Else
            m_cSprites.Add(oSprite, , nTo)
        End If
        m_bEdited = True
    End Sub

    Public Sub Clear()
        m_cSprites.Clear()
        m_bEdited = False
    End Sub

    Public Function GetSpriteDescription(ByVal nSprite As Integer) As String
        Return m_cSprites(nSprite).Description
    End Function

    Public Sub SetSpriteDescription(ByVal nSprite As Integer, ByVal szDescription As String)
        m_cSprites(nSprite).Description = szDescription
    End Sub

    Public Function GetMultiColour(ByVal nSprite As Integer) As Boolean
        Return m_cSprites(nSprite).MultiColour
    End Function

    Public Sub SetMultiColour(ByVal nSprite As Integer, ByVal bMultiColour As Boolean)
        m_cSprites(nSprite).MultiColour = bMultiColour
        m_bEdited = True
    End Sub

    Public Function GetXExpansion(ByVal nSprite As Integer) As Boolean
        Return m_cSprites(nSprite).ExpandX
    End Function

    Public Sub SetXExpansion(ByVal nSprite As Integer, ByVal bExpand As Boolean)
        m_cSprites(nSprite).ExpandX = bExpand
        m_bEdited = True
    End Sub

    Public Function GetYExpansion(ByVal nSprite As Integer) As Boolean
        Return m_cSprites(nSprite).ExpandY
    End Function

    Public Sub SetYExpansion(ByVal nSprite As Integer, ByVal bExpand As Boolean)
        m_cSprites(nSprite).ExpandY = bExpand
        m_bEdited = True
    End Sub

    Public Function GetIncluded(ByVal nSprite As Integer) As Boolean
        Return m_cSprites(nSprite).Included
    End Function

    Public Sub SetIncluded(ByVal nSprite As Integer, ByVal bIncluded As Boolean)
        m_cSprites(nSprite).Included = bIncluded
        m_bEdited = True
    End Sub

    Public Function IsBitSet(ByVal nSprite As Integer, ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Return m_cSprites(nSprite).IsBitSet(nX, nY)
    End Function

    Public Sub GetDataRowAsBytes(ByVal nSprite As Integer, ByVal nRow As Integer, ByRef byVal1 As Byte, ByRef byVal2 As Byte, ByRef byVal3 As Byte)
        Dim nData As Integer = m_cSprites(nSprite).GetData(nRow)
        byVal1 = (nData >> 16) And &HFF
        byVal2 = (nData >> 8) And &HFF
        byVal3 = nData And &HFF
    End Sub

    ''' <summary>
    ''' The sprite's bytes (and a 0 pad byte with bPad) as listing lines, nValsPerLine values a
    ''' line: numbered DATA lines for BASIC, DATA lines for other BASIC kinds, byte lines for
    ''' assembly (.byte for Kick Assembler), in hex unless bDecimal. BASIC is always decimal.
    ''' </summary>
    Public Function GetSpriteDataString(ByVal nSourceType As Constants.sourceFileType, ByVal bDecimal As Boolean, ByVal nSprite As Integer, ByVal nLine As Integer, ByVal nInc As Integer, ByVal nValsPerLine As Integer, ByVal bPad As Boolean) As String
        Dim lBytes As New List(Of Byte)(CType(m_cSprites(nSprite), CSprite).GetBytes())
        If bPad Then lBytes.Add(0)
        If nValsPerLine < 1 Then nValsPerLine = 8

        Dim bBASIC As Boolean = (nSourceType = Constants.sourceFileType.BASIC Or nSourceType = Constants.sourceFileType.PBASIC)
        Dim szData As String = If(My.Settings.cfgSptDATAGenUpper, "DATA ", "data ")
        Dim lLines As New List(Of String)

        For nStart As Integer = 0 To lBytes.Count - 1 Step nValsPerLine
            Dim lValues As New List(Of String)
            For i As Integer = nStart To Math.Min(nStart + nValsPerLine, lBytes.Count) - 1
                If bBASIC Or bDecimal Then
                    lValues.Add(lBytes(i).ToString)
                Else
                    lValues.Add("$" & lBytes(i).ToString("X2"))
                End If
            Next
            Select Case nSourceType
                Case Constants.sourceFileType.BASIC
                    lLines.Add(nLine & " " & szData & String.Join(",", lValues))
                    nLine += nInc
                Case Constants.sourceFileType.PBASIC
                    lLines.Add(szData & String.Join(",", lValues))
                Case Constants.sourceFileType.KickAssembler
                    lLines.Add("        .byte " & String.Join(",", lValues))
                Case Else
                    lLines.Add("        byte " & String.Join(",", lValues))
            End Select
        Next

        Return String.Join(vbCrLf, lLines)
    End Function

    ''' <summary>
    ''' The sprite as 21 numbered DATA lines of text, one a row, szOn for a set pixel and szOff
    ''' for a clear one, leftmost pixel first.
    ''' </summary>
    Public Function GetSpriteDataString(ByVal nSprite As Integer, ByVal nLine As Integer, ByVal nInc As Integer, ByVal szOn As String, ByVal szOff As String) As String
        Dim szData As String = If(My.Settings.cfgSptDATAGenUpper, "DATA ", "data ")
        Dim lLines As New List(Of String)

        For nRow As Integer = 0 To 20
            Dim szRow As String = ""
            For nX As Integer = 23 To 0 Step -1
                szRow &= If(IsBitSet(nSprite, nX, nRow), szOn, szOff)
            Next
            lLines.Add(nLine & " " & szData & Chr(34) & szRow & Chr(34))
            nLine += nInc
        Next

        Return String.Join(vbCrLf, lLines)
    End Function

    ''' <summary>
    ''' Writes the set and the non-empty cells of the scratch pad to a .spt file.
    ''' </summary>
    Public Sub SaveSprites(ByVal szFileName As String, ByVal oCells As cell(,))
        Dim xRoot As New XElement("sprites",
                                  New XElement("FileVersion", "1"),
                                  New XElement("Background", CInt(m_nSpriteBkgnd)),
                                  New XElement("SpriteColour", CInt(m_nSpriteCol)),
                                  New XElement("MCol1", CInt(m_nMCol1)),
                                  New XElement("MCol2", CInt(m_nMCol2)))

        For Each oSprite As CSprite In m_cSprites
            xRoot.Add(New XElement("sprite",
                                   New XElement("description", oSprite.Description),
                                   New XElement("colour", CInt(oSprite.Colour)),
                                   New XElement("m1colour", CInt(oSprite.M1Colour)),
                                   New XElement("m2colour", CInt(oSprite.M2Colour)),
                                   New XElement("background", CInt(oSprite.BackgroundColour)),
                                   New XElement("multicolour", oSprite.MultiColour),
                                   New XElement("expandx", oSprite.ExpandX),
                                   New XElement("expandy", oSprite.ExpandY),
                                   New XElement("included", oSprite.Included),
                                   New XElement("links", oSprite.Links),
                                   New XElement("data", BitConverter.ToString(oSprite.GetBytes()).Replace("-", ""))))
        Next

        If oCells IsNot Nothing Then
            For nX As Integer = 0 To oCells.GetUpperBound(0)
                For nY As Integer = 0 To oCells.GetUpperBound(1)
                    If oCells(nX, nY) IsNot Nothing AndAlso oCells(nX, nY).ToString() <> "A" Then
                        xRoot.Add(New XElement("cell", New XAttribute("x", nX), New XAttribute("y", nY), oCells(nX, nY).ToString()))
                    End If
                Next
            Next
        End If

        xRoot.Save(szFileName)
        m_bEdited = False
    End Sub

    ''' <summary>
    ''' Reads a .spt file into the set (replacing it) and its cells into oCells, where given.
    ''' Returns False when the file cannot be read.
    ''' </summary>
    Public Function LoadSprites(ByVal szFileName As String, ByVal oCells As cell(,)) As Boolean
        Dim xRoot As XElement
        Try
            xRoot = XElement.Load(szFileName)
        Catch ex As Exception
            Return False
        End Try

        m_cSprites.Clear()
        m_nSpriteBkgnd = CInt(xRoot.Element("Background"))
        m_nSpriteCol = CInt(xRoot.Element("SpriteColour"))
        m_nMCol1 = CInt(xRoot.Element("MCol1"))
        m_nMCol2 = CInt(xRoot.Element("MCol2"))

        For Each xSprite As XElement In xRoot.Elements("sprite")
            Dim szData As String = xSprite.Element("data").Value
            Dim byData(62) As Byte
            For i As Integer = 0 To 62
                byData(i) = Convert.ToByte(szData.Substring(i * 2, 2), 16)
            Next
            Dim oSprite As New CSprite(byData)
            oSprite.Description = xSprite.Element("description").Value
            oSprite.Colour = CInt(xSprite.Element("colour"))
            oSprite.M1Colour = CInt(xSprite.Element("m1colour"))
            oSprite.M2Colour = CInt(xSprite.Element("m2colour"))
            oSprite.BackgroundColour = CInt(xSprite.Element("background"))
            oSprite.MultiColour = CBool(xSprite.Element("multicolour"))
            oSprite.ExpandX = CBool(xSprite.Element("expandx"))
            oSprite.ExpandY = CBool(xSprite.Element("expandy"))
            oSprite.Included = CBool(xSprite.Element("included"))
            oSprite.Links = xSprite.Element("links").Value
            m_cSprites.Add(oSprite)
        Next

        If oCells IsNot Nothing Then
            For Each xCell As XElement In xRoot.Elements("cell")
                Dim nX As Integer = CInt(xCell.Attribute("x"))
                Dim nY As Integer = CInt(xCell.Attribute("y"))
                If nX <= oCells.GetUpperBound(0) And nY <= oCells.GetUpperBound(1) AndAlso oCells(nX, nY) IsNot Nothing Then
                    oCells(nX, nY).SetSprites(xCell.Value)
                End If
            Next
        End If

        m_bEdited = False
        Return True
    End Function

    ''' <summary>
    ''' Asks for a file and writes the listed sprites to it as raw bytes, 63 a sprite or 64 with
    ''' bPadded, after a two-byte load address (low byte first) unless nLoadAddress is -1.
    ''' </summary>
    Public Sub SaveSpritesToBinary(ByVal bPadded As Boolean, ByVal nLoadAddress As Integer, ByVal lSprites As List(Of Integer))
        Dim oFileDialog As New SaveFileDialog
        oFileDialog.Filter = "Binary Files (*.bin)|*.bin|All Files (*.*)|*.*"
        oFileDialog.InitialDirectory = frmMain.m_project.Location
        If oFileDialog.ShowDialog() <> DialogResult.OK Then Return

        Dim lBytes As New List(Of Byte)
        If nLoadAddress <> -1 Then
            lBytes.Add(nLoadAddress And &HFF)
            lBytes.Add((nLoadAddress >> 8) And &HFF)
        End If
        For Each nSprite As Integer In lSprites
            lBytes.AddRange(CType(m_cSprites(nSprite), CSprite).GetBytes())
            If bPadded Then lBytes.Add(0)
        Next

        Try
            File.WriteAllBytes(oFileDialog.FileName, lBytes.ToArray())
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the set with the sprites of a raw binary file: 63 bytes a sprite, or 64 with
    ''' bPadded, after a two-byte load address with bLoadAddress. A short last sprite is filled
    ''' with zeros. The file has no colours, so the new sprites take those of sprite nCurrentSprite.
    ''' </summary>
    Public Sub LoadFromBinaryFile(ByVal szFileName As String, ByVal bPadded As Boolean, ByVal bLoadAddress As Boolean, ByVal nCurrentSprite As Integer)
        Dim byFile() As Byte
        Try
            byFile = File.ReadAllBytes(szFileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        Dim oColours As CSprite = NewSprite()
        If nCurrentSprite >= 1 And nCurrentSprite <= m_cSprites.Count Then
            oColours = m_cSprites(nCurrentSprite)
        End If

        Dim nPos As Integer = If(bLoadAddress, 2, 0)
        Dim nSize As Integer = If(bPadded, 64, 63)
        m_cSprites.Clear()
        While nPos < byFile.Length
            Dim byData(63) As Byte
            Array.Copy(byFile, nPos, byData, 0, Math.Min(63, byFile.Length - nPos))
            Dim oSprite As New CSprite(byData)
            oSprite.CopyColours(oColours)
            m_cSprites.Add(oSprite)
            nPos += nSize
        End While
        m_bEdited = True
    End Sub

End Class
