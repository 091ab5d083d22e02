' Edits, formats and exports the characters of a set, each held as eight row bytes in m_oChars and
' indexed by character code. The edit methods pass the change to the character object, mark that
' character as modified and raise the set's m_bEdited flag. The string builders turn a character's
' eight bytes into a comma-separated data line in decimal or $-prefixed hex for BASIC or assembler
' output. SaveCharSetToMemory lays a run of characters into the shared emulated RAM.
' CharBmpExporter takes a set, a character range and a grid width, draws each character as an 8×8
' cell, and saves the grid as an image file.
Option Explicit On

Imports System.Drawing
Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class CCharSet
    ' This class represents a character set within a file and a reference to the char mem data

    Public Function GetCharDefDataAsString(nCharCode As Integer, bFormatOutput As Boolean, bAddREM As Boolean, sourceType As Constants.sourceFileType, bHexOutput As Boolean) As String
        Dim szData As String = ""

        ' Builds a numbered data line: the character code in decimal, then its eight bytes as
        ' two-digit hex, so code 65 whose first row is 24 starts "65,$18,".
        szData = nCharCode.ToString + ",$" + m_oChars(nCharCode).GetCharData(0).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(1).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(2).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(3).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(4).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(5).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(6).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(7).ToString("X2")
        ' The suffix uses the comment syntax of the target source type, and any other type gets no
        ' suffix.
        If bAddREM = True Then
            Select Case sourceType
                Case Constants.sourceFileType.BASIC
                    szData = szData & " : REM CHARACTER " & nCharCode
                Case Constants.sourceFileType.Assembly, Constants.sourceFileType.Assembly65816
                    szData = szData & " ; CHARACTER " & nCharCode
                Case Constants.sourceFileType.KickAssembler
                    szData = szData & " // CHARACTER " & nCharCode
                Case Else
            End Select
        End If
        Return szData
    End Function

    Public Function GetCharDataAsString(nCharCode As Integer, bFormatOutput As Boolean, bAddREM As Boolean, sourceType As Constants.sourceFileType, bHexOutput As Boolean) As String
        Dim szData As String = ""

        ' Formatted BASIC output pads each byte to three decimal digits (60 becomes "060") so data
        ' lines align, while formatted output for any other source type uses $-prefixed two-digit
        ' hex.
        If bFormatOutput Then
            If sourceType = Constants.sourceFileType.BASIC Then
                szData = Format(m_oChars(nCharCode).GetCharData(0), "000") & "," & Format(m_oChars(nCharCode).GetCharData(1), "000") & "," & Format(m_oChars(nCharCode).GetCharData(2), "000") & "," & Format(m_oChars(nCharCode).GetCharData(3), "000") & "," & Format(m_oChars(nCharCode).GetCharData(4), "000") & "," & Format(m_oChars(nCharCode).GetCharData(5), "000") & "," & Format(m_oChars(nCharCode).GetCharData(6), "000") & "," & Format(m_oChars(nCharCode).GetCharData(7), "000")
            Else
                szData = "$" & Format(m_oChars(nCharCode).GetCharData(0).ToString("X2"), "") & ",$" & m_oChars(nCharCode).GetCharData(1).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(2).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(3).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(4).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(5).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(6).ToString("X2") & ",$" & m_oChars(nCharCode).GetCharData(7).ToString("X2")
            End If
        Else
            ' Unformatted output is hex ("$3C") or plain decimal ("60") as the hex flag chooses,
            ' whatever the source type.
            If bHexOutput Then
                szData = "$" + m_oChars(nCharCode).GetCharData(0).ToString("X2") + ",$" + m_oChars(nCharCode).GetCharData(1).ToString("X2") + ",$" + m_oChars(nCharCode).GetCharData(2).ToString("X2") + ",$" + m_oChars(nCharCode).GetCharData(3).ToString("X2") + ",$" + m_oChars(nCharCode).GetCharData(4).ToString("X2") + ",$" + m_oChars(nCharCode).GetCharData(5).ToString("X2") + ",$" + m_oChars(nCharCode).GetCharData(6).ToString("X2") + ",$" + m_oChars(nCharCode).GetCharData(7).ToString("X2")
            Else
                szData = m_oChars(nCharCode).GetCharData(0) & "," & m_oChars(nCharCode).GetCharData(1) & "," & m_oChars(nCharCode).GetCharData(2) & "," & m_oChars(nCharCode).GetCharData(3) & "," & m_oChars(nCharCode).GetCharData(4) & "," & m_oChars(nCharCode).GetCharData(5) & "," & m_oChars(nCharCode).GetCharData(6) & "," & m_oChars(nCharCode).GetCharData(7)
            End If
        End If
        ' The suffix keeps the line valid in the target language: a REM after a colon for BASIC, a
        ' semicolon for assemblers and a double slash for KickAssembler.
        If bAddREM = True Then
            Select Case sourceType
                Case Constants.sourceFileType.BASIC
                    szData = szData & " : REM CHARACTER " & nCharCode
                Case Constants.sourceFileType.Assembly, Constants.sourceFileType.Assembly65816
                    szData = szData & " ; CHARACTER " & nCharCode
                Case Constants.sourceFileType.KickAssembler
                    szData = szData & " // CHARACTER " & nCharCode
                Case Else
            End Select
        End If
        Return szData
    End Function

    Public Sub ClearCharData(nCharCode As Integer)
        m_oChars(nCharCode).ClearCharData()
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    Public Sub ShiftUp(nCharCode As Integer)
        m_oChars(nCharCode).ShiftUp()
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    Public Sub ShiftDown(nCharCode As Integer)
        m_oChars(nCharCode).ShiftDown()
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    Public Sub ShiftLeft(nCharCode As Integer)
        m_oChars(nCharCode).ShiftLeft()
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    Public Sub ShiftRight(nCharCode As Integer)
        m_oChars(nCharCode).ShiftRight()
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    Public Sub FlipUD(nCharCode As Integer)
        m_oChars(nCharCode).FlipUD()
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    Public Sub InvertChar(nCharCode As Integer)
        m_oChars(nCharCode).Invert()
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    Public Sub RevertChar(nCharCode As Integer)
        Dim y As Integer = 0

        ' Restores each row from the original data through SetCharData rather than through the
        ' character object directly.
        For y = 0 To 8
            Dim nValue As Byte = GetOrigCharData(nCharCode, y)
            SetCharData(nCharCode, y, nValue)
        Next

        ' The reverted character is marked unmodified, yet the set still counts as edited because
        ' its bytes changed.
        m_oChars(nCharCode).SetModded(False)
        m_bEdited = True
    End Sub

    Public Sub FlipLR(nCharCode As Integer)
        m_oChars(nCharCode).FlipLR()
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    ''' <summary>
    ''' Unlike the edit methods, changing the colour mode marks neither the character nor the set as
    ''' modified.
    ''' </summary>
    Public Sub SetMultiColour(nCharCode As Integer, bMulti As Boolean)
        m_oChars(nCharCode).SetMultiColour(bMulti)
    End Sub

    ''' <summary>
    ''' m_CopyChar is a single buffer shared with Paste, so each Copy replaces what the next Paste
    ''' writes.
    ''' </summary>
    Public Sub Copy(nCharCode As Integer)
        m_CopyChar.CopyFrom(m_oChars(nCharCode))
    End Sub

    Public Sub CopyRangeTo(nStart As Integer, nEnd As Integer, nDest As Integer)
        Dim i As Integer

        ' The copy runs downward when the destination lies above the start, so each source
        ' character is read before it is overwritten. For example, copying 0–3 to 1
        ' fills 1–4 with characters 0–3.
        If nDest > nStart Then
            For i = nEnd To nStart Step -1
                m_oChars(nDest + i - nStart).CopyFrom(m_oChars(i))
                m_oChars(nDest + i - nStart).SetModded(True)
            Next
        Else
            ' When the destination is at or below the start, copying upward reads each source
            ' before any write can reach it; copying 2–4 to 0 fills 0–2 with characters 2–4.
            For i = nStart To nEnd
                m_oChars(nDest).CopyFrom(m_oChars(i))
                m_oChars(nDest).SetModded(True)
                nDest = nDest + 1
            Next
        End If
        m_bEdited = True
    End Sub

    Public Sub Paste(nCharCode As Integer)
        m_oChars(nCharCode).CopyFrom(m_CopyChar)
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    ''' <summary>
    ''' Writes eight consecutive bytes per character into the shared RAM from nStartAddress onward;
    ''' start address 8192, start char 1 and two characters fill bytes 8192–8207 with characters 1
    ''' and 2. The caller supplies the bounds, and the result is always 1.
    ''' </summary>
    Public Function SaveCharSetToMemory(nStartAddress As Integer, nStartChar As Integer, nChars As Integer) As Object
        Dim i As Integer

        ' Save character set to memory
        For i = nStartChar To nStartChar + nChars - 1
            frmMain.m_oMemory.m_byRAM(nStartAddress) = m_oChars(i).GetCharData(0)
            frmMain.m_oMemory.m_byRAM(nStartAddress + 1) = m_oChars(i).GetCharData(1)
            frmMain.m_oMemory.m_byRAM(nStartAddress + 2) = m_oChars(i).GetCharData(2)
            frmMain.m_oMemory.m_byRAM(nStartAddress + 3) = m_oChars(i).GetCharData(3)
            frmMain.m_oMemory.m_byRAM(nStartAddress + 4) = m_oChars(i).GetCharData(4)
            frmMain.m_oMemory.m_byRAM(nStartAddress + 5) = m_oChars(i).GetCharData(5)
            frmMain.m_oMemory.m_byRAM(nStartAddress + 6) = m_oChars(i).GetCharData(6)
            frmMain.m_oMemory.m_byRAM(nStartAddress + 7) = m_oChars(i).GetCharData(7)
            nStartAddress = nStartAddress + 8
        Next

        frmMain.m_oMemory.Updated = True

        Return 1  ' Success
    End Function

    Public Sub RotateChar(nCharCode As Integer, nDegrees As Integer)
        m_oChars(nCharCode).Rotate(nDegrees)
        m_oChars(nCharCode).SetModded(True)
        m_bEdited = True
    End Sub

    Public Function GetCharImage(nCharCode As Integer) As Bitmap
        ' Renders with the set's two background colours and its third multicolour value, so the
        ' image follows the set's current colour settings.
        Return (m_oChars(nCharCode).CreateCharImageFromCharData(m_nBK1, m_nBK2, m_nMCol3))
    End Function
End Class

Public Class CharBmpExporter
    Private m_szImage As String
    Private m_bMulticolour As Boolean
    ''' <summary>
    ''' When set, Export ignores the given range and draws all 512 characters.
    ''' </summary>
    Private m_bAllChars As Boolean
    ''' <summary>
    ''' Characters per row of the output grid; Export shrinks it to the range length when the range
    ''' is shorter than one row.
    ''' </summary>
    Private m_nWidth As Integer
    Private m_nFrom As Integer
    Private m_nTo As Integer
    Private m_oCharSet As CCharSet

    ''' <summary>
    ''' Default brushes, replaced by the set's palette colours when a multicolour export runs.
    ''' </summary>
    Private m_brBK1 As Brush = Brushes.Black
    Private m_brBK2 As Brush = Brushes.Yellow
    Private m_brCol3 As Brush = Brushes.Blue


    Public Sub New(oCharSet As CCharSet, szImage As String, bMulticolour As Boolean, bAllChars As Boolean, nWidth As Integer, nFrom As Integer, nTo As Integer)
        m_szImage = szImage
        m_bMulticolour = bMulticolour
        m_bAllChars = bAllChars
        m_nWidth = nWidth
        m_nFrom = nFrom
        m_nTo = nTo
        m_oCharSet = oCharSet
    End Sub

    Public Function Export() As Boolean
        Dim nCol = 0
        Dim nRow = 0
        Dim nChar = 0

        Try
            Dim nWidth As Integer
            Dim nHeight As Integer
            ' All-characters mode sizes the image for 512 codes: at 16 per row it is 128 pixels
            ' wide and ceiling(512/16) = 32 rows, or 256 pixels, high.
            If m_bAllChars = True Then
                nWidth = m_nWidth * 8
                nHeight = (Math.Ceiling(512 / m_nWidth)) * 8
                m_nFrom = 0  ' This shouldn't be needed but just to be sure!
                m_nTo = 511
            Else
                Dim nChars As Integer = m_nTo - m_nFrom + 1

                ' A range at least one row long wraps onto ceiling(count/width) rows; 40
                ' characters at width 16 give 3 rows and an image 24 pixels high.
                If nChars >= m_nWidth Then
                    nWidth = m_nWidth * 8
                    nHeight = (Math.Ceiling(nChars / m_nWidth)) * 8
                Else
                    ' Length if less than one row of chars!
                    nWidth = nChars * 8
                    ' A shorter range becomes a single row as wide as the range, so 10 characters
                    ' at width 16 give an 80×8 image and the later wrap test never breaks that row
                    ' early.
                    m_nWidth = nChars
                    nHeight = (nChars / m_nWidth) * 8
                End If
            End If

            ' The Using blocks dispose the bitmap and the graphics object even when drawing or
            ' saving throws.
            Using m_Bitmap As Bitmap = New Bitmap(nWidth, nHeight)

            Using gfx As Graphics = Graphics.FromImage(m_Bitmap)
            gfx.Clear(Color.White)

            Dim nPxX As Integer = 0
            Dim nPxY As Integer = 0
            Dim byBuffer(8) As Byte

            ' In multicolour mode each pair of bits selects one of four colours and is drawn two
            ' pixels wide, so one byte yields four double-width pixels.
            If m_bMulticolour Then
                m_brBK1 = frmMain.m_oColourGen.GetBrush(m_oCharSet.m_nBK1, m_oCharSet.m_nBK1Luminance)
                m_brBK2 = frmMain.m_oColourGen.GetBrush(m_oCharSet.m_nBK2, m_oCharSet.m_nBK2Luminance)
                m_brCol3 = frmMain.m_oColourGen.GetBrush(m_oCharSet.m_nMCol3, m_oCharSet.m_nMCol3Luminance)
                For nChar = m_nFrom To m_nTo
                    byBuffer = m_oCharSet.GetCharData(nChar)
                    For nPxY = 0 To 8
                        ' Converting to base 2 and padding to eight characters puts the most
                        ' significant bit at the left edge of the cell.
                        Dim sBit = Convert.ToString(byBuffer(nPxY), 2)
                        sBit = sBit.PadLeft(8, "0")
                        For nPxX = 0 To 7 Step 2
                            ' Mid is 1-based, hence nPxX + 1; bit pair 01 maps to the first
                            ' background colour, 10 to the second and 11 to the third.
                            Select Case Mid(sBit, nPxX + 1, 2)
                                Case "00"
                                    ' The 00 pair is outlined with a white pen on the white canvas
                                    ' rather than filled.
                                    gfx.DrawRectangle(Pens.White, nCol * 8 + nPxX, nRow * 8 + nPxY, 2, 1)
                                Case "01"
                                    gfx.FillRectangle(m_brBK1, nCol * 8 + nPxX, nRow * 8 + nPxY, 2, 1)
                                Case "10"
                                    gfx.FillRectangle(m_brBK2, nCol * 8 + nPxX, nRow * 8 + nPxY, 2, 1)
                                Case "11"
                                    gfx.FillRectangle(m_brCol3, nCol * 8 + nPxX, nRow * 8 + nPxY, 2, 1)
                            End Select

                        Next
                    Next
                    ' Advances one cell and wraps to the next row after m_nWidth cells, matching
                    ' the grid the image was sized for.
                    nCol = nCol + 1

                    If nCol >= m_nWidth Then
                        nCol = 0
                        nRow = nRow + 1
                    End If
                Next
            Else
                ' NB: Must use the foreground colour in the char set to draw (no colour for hi-res bitmap so default to black)
                For nChar = m_nFrom To m_nTo
                    byBuffer = m_oCharSet.GetCharData(nChar)
                    For nPxY = 0 To 7
                        Dim sBit = Convert.ToString(byBuffer(nPxY), 2)
                        sBit = sBit.PadLeft(8, "0")
                        For nPxX = 0 To 7
                            ' Hi-res mode plots only set bits, one pixel each, and leaves clear
                            ' bits as white background; m_brBK1 is still black here unless a
                            ' multicolour export on the same instance replaced it.
                            If sBit(nPxX) = "1" Then
                                gfx.FillRectangle(m_brBK1, nCol * 8 + nPxX, nRow * 8 + nPxY, 1, 1)
                            End If
                        Next
                    Next
                    nCol = nCol + 1
                    If nCol >= m_nWidth Then
                        nCol = 0
                        nRow = nRow + 1
                    End If
                Next
            End If

            ' The image format follows the file extension, compared in lower case; any other
            ' extension, such as .jpeg or .tif, is written as BMP under the given name.
            Select Case Path.GetExtension(m_szImage).ToLower
                Case ".bmp"
                    m_Bitmap.Save(m_szImage, ImageFormat.Bmp)
                Case ".gif"
                    m_Bitmap.Save(m_szImage, ImageFormat.Gif)
                Case ".jpg"
                    m_Bitmap.Save(m_szImage, ImageFormat.Jpeg)
                Case ".png"
                    m_Bitmap.Save(m_szImage, ImageFormat.Png)
                Case ".tiff"
                    m_Bitmap.Save(m_szImage, ImageFormat.Tiff)
                Case Else
                    m_Bitmap.Save(m_szImage, ImageFormat.Bmp)
            End Select
            Return True
            End Using
            End Using
        Catch ex As System.Exception
            ' Any exception while sizing, drawing or saving is reported as False instead of
            ' reaching the caller.
            Return False
        End Try
    End Function
End Class
