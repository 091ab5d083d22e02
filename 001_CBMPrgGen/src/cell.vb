''' <summary>
''' Holds one cell's sprite stack in nine parallel arrays that share a slot index. Layers 1 to 8 are
''' saved and rendered, and slot 0 sits outside both. Any code that shifts or swaps a slot has to
''' move every array together, or a layer's attributes end up attached to another sprite. A sprite
''' ID of 255 marks an empty slot, and a colour of 99 is the default value.
''' </summary>
Public Class cell
    Const MAX_SPRITES As Integer = 8

    ''' <summary>
    ''' The arrays are declared with an upper bound of MAX_SPRITES, so each one has nine elements,
    ''' indexed 0 to 8.
    ''' </summary>
    Private m_SpriteId(MAX_SPRITES) As Byte
    Private m_SpriteXOffset(MAX_SPRITES) As Integer
    Private m_SpriteYOffset(MAX_SPRITES) As Integer
    Private m_SpriteFlippedUD(MAX_SPRITES) As Boolean
    Private m_SpriteFlippedLR(MAX_SPRITES) As Boolean
    Private m_SpriteInverted(MAX_SPRITES) As Boolean
    Private m_SpriteExpandedX(MAX_SPRITES) As Boolean
    Private m_SpriteExpandedY(MAX_SPRITES) As Boolean
    Private m_SpriteColour(MAX_SPRITES) As Integer

    ''' <summary>
    ''' Initialises a new instance of the cell class.
    ''' </summary>
    Public Sub New()
        ' Uses the same defaults as Clear, so keep the two methods in step.
        For c As Integer = 0 To MAX_SPRITES
            m_SpriteId(c) = 255
            m_SpriteXOffset(c) = 0
            m_SpriteYOffset(c) = 0
            m_SpriteFlippedUD(c) = False
            m_SpriteFlippedLR(c) = False
            m_SpriteInverted(c) = False
            m_SpriteColour(c) = 99
            m_SpriteExpandedX(c) = False
            m_SpriteExpandedY(c) = False
        Next
    End Sub

    ''' <summary>
    ''' Returns the current cell as a string
    ''' </summary>
    Public Overrides Function ToString() As String
        ' The "A" prefix is also what SetSprites checks to tell that a cell is empty.
        Dim szRet As String = "A"

        Dim nXOffset As Integer = 0
        Dim nYOffset As Integer = 0
        Dim szFlippedUD As String = ""
        Dim szFlippedLR As String = ""
        Dim szInverted As String = ""
        Dim szExpandedX As String = ""
        Dim szExpandedY As String = ""

        ' Slot 0 is never written, and empty layers are skipped rather than saved as placeholders.
        ' A gap is therefore closed up when the string is loaded again.
        For c As Integer = 1 To MAX_SPRITES
            If m_SpriteId(c) <> 255 Then
                nXOffset = m_SpriteXOffset(c)
                nYOffset = m_SpriteYOffset(c)
                ' A negative offset is stored as its magnitude plus 128, which keeps the field
                ' unsigned. For example, -5 is stored as 133. SetSprites reads it back as -133 +
                ' 128 = -5. This round trip only holds for offsets from -127 to 128.
                If nXOffset < 0 Then nXOffset = Math.Abs(nXOffset) + 128
                If nYOffset < 0 Then nYOffset = Math.Abs(nYOffset) + 128
                If m_SpriteFlippedUD(c) Then
                    szFlippedUD = "1"
                Else
                    szFlippedUD = "0"
                End If

                If m_SpriteFlippedLR(c) Then
                    szFlippedLR = "1"
                Else
                    szFlippedLR = "0"
                End If

                If m_SpriteInverted(c) Then
                    szInverted = "1"
                Else
                    szInverted = "0"
                End If

                If m_SpriteExpandedX(c) Then
                    szExpandedX = "1"
                Else
                    szExpandedX = "0"
                End If

                If m_SpriteExpandedY(c) Then
                    szExpandedY = "1"
                Else
                    szExpandedY = "0"
                End If

                ' Each entry is 16 characters followed by ";": a 3-digit ID, 3-digit X, 3-digit Y,
                ' five 0/1 flags in the order UD, LR, inverted, expand X, expand Y, and a 2-digit
                ' colour. For example, ID 3 at X -5, Y 2, flipped LR, colour 1 gives
                ' "0031330020100001;".
                szRet &= String.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8};",
                                       m_SpriteId(c).ToString("d3"),
                                       nXOffset.ToString("d3"),
                                       nYOffset.ToString("d3"),
                                       szFlippedUD,
                                       szFlippedLR,
                                       szInverted,
                                       szExpandedX,
                                       szExpandedY,
                                       m_SpriteColour(c).ToString("d2"))
            End If
        Next

        Return szRet
    End Function

    ''' <summary>
    ''' Sets up the debug data
    ''' </summary>
    Sub SetAsDebug()
        ' This writes slots 0 to 7, but ToString starts at layer 1, so the ID in slot 0 is never
        ' saved. Slot 8 and all the other attributes are left as they are.
        Me.m_SpriteId(0) = 1
        Me.m_SpriteId(1) = 2
        Me.m_SpriteId(2) = 5
        Me.m_SpriteId(3) = 4
        Me.m_SpriteId(4) = 3
        Me.m_SpriteId(5) = 255
        Me.m_SpriteId(6) = 255
        Me.m_SpriteId(7) = 255
    End Sub

    ''' <summary>
    ''' Clears the current cell
    ''' </summary>
    Sub Clear()
        ' Resets every slot, including slot 0 and the IDs themselves. ResetAll keeps the IDs.
        For c As Integer = 0 To MAX_SPRITES
            m_SpriteId(c) = 255
            m_SpriteXOffset(c) = 0
            m_SpriteYOffset(c) = 0
            m_SpriteFlippedUD(c) = False
            m_SpriteFlippedLR(c) = False
            m_SpriteInverted(c) = False
            m_SpriteColour(c) = 99
            m_SpriteExpandedX(c) = False
            m_SpriteExpandedY(c) = False
        Next
    End Sub

    ''' <summary>
    ''' Deletes the requested Sprite ID from the current cell
    ''' </summary>
    ''' <param name="nSpriteID">The Sprite ID to delete</param>
    Public Sub ProcessDeleteLayer(ByVal nSpriteID As Integer)
        'Remove the sprite, shuffling Sprite IDs on one position...
        For i As Integer = 1 To MAX_SPRITES
            ' Only the first layer holding this ID is removed. Layers above it drop down one
            ' position.
            If m_SpriteId(i) = nSpriteID Then
                For c As Integer = i To 7
                    m_SpriteId(c) = m_SpriteId(c + 1)
                    m_SpriteXOffset(c) = m_SpriteXOffset(c + 1)
                    m_SpriteYOffset(c) = m_SpriteYOffset(c + 1)
                    m_SpriteFlippedUD(c) = m_SpriteFlippedUD(c + 1)
                    m_SpriteFlippedLR(c) = m_SpriteFlippedLR(c + 1)
                    m_SpriteInverted(c) = m_SpriteInverted(c + 1)
                    m_SpriteColour(c) = m_SpriteColour(c + 1)
                    m_SpriteExpandedX(c) = m_SpriteExpandedX(c + 1)
                    m_SpriteExpandedY(c) = m_SpriteExpandedY(c + 1)
                Next

                ' Only the ID of slot 8 is cleared here. Its other attributes keep the values that
                ' were just copied into layer 7.
                m_SpriteId(8) = 255
                Exit For
            End If
        Next
        'Adjust down any higher Sprite ID's
        For i As Integer = 1 To MAX_SPRITES
            ' This runs even if the ID wasn't found in this cell. It closes the numbering gap left
            ' by the deleted sprite, so any ID above nSpriteID drops by one. Empty slots (255) are
            ' left alone.
            If m_SpriteId(i) > nSpriteID And m_SpriteId(i) <> 255 Then
                m_SpriteId(i) = m_SpriteId(i) - 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adjusts up any Sprite IDs at or above the inserted Sprite ID
    ''' </summary>
    ''' <param name="nSpriteID">The Sprite ID to insert</param>
    Public Sub ProcessInsertLayer(ByVal nSpriteID As Integer)
        For i As Integer = 1 To MAX_SPRITES
            ' Makes room for a new sprite ID by moving every used ID at or above nSpriteID up by
            ' one. Empty slots are left at 255.
            If m_SpriteId(i) >= nSpriteID And m_SpriteId(i) <> 255 Then
                m_SpriteId(i) = m_SpriteId(i) + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes the requested Sprite ID from the current cell
    ''' </summary>
    ''' <param name="nSpriteID">The Sprite ID to delete</param>
    Sub DeleteLayer(ByVal nSpriteID As Integer)
        ' Layers above a deleted one drop down one position, so no empty slot is left between
        ' used layers. Unlike ProcessDeleteLayer, the sprite IDs are not renumbered.
        For c As Integer = MAX_SPRITES To 0 Step -1
            If m_SpriteId(c) = nSpriteID Then
                If c > 0 Then
                    Remove(c - 1)
                Else
                    m_SpriteId(c) = 255    'Mark as deleted
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves the SpriteID from requested position to the position above
    ''' </summary>
    ''' <param name="nPosition">The start position to move from</param>
    Sub MoveUp(ByVal nPosition As Integer)
        ' Swaps layer nPosition with layer nPosition + 1 across all attributes. nPosition must be
        ' between 1 and 7, because index 9 doesn't exist.
        If nPosition > 0 Then
            'Move data at nLayer (current) position to the layer up...
            Dim nTemp As Integer = m_SpriteId(nPosition)
            m_SpriteId(nPosition) = m_SpriteId(nPosition + 1)
            m_SpriteId(nPosition + 1) = nTemp

            'X Offset
            nTemp = m_SpriteXOffset(nPosition)
            m_SpriteXOffset(nPosition) = m_SpriteXOffset(nPosition + 1)
            m_SpriteXOffset(nPosition + 1) = nTemp

            'Y Offset
            nTemp = m_SpriteYOffset(nPosition)
            m_SpriteYOffset(nPosition) = m_SpriteYOffset(nPosition + 1)
            m_SpriteYOffset(nPosition + 1) = nTemp

            'UpDown Flipped
            Dim bTemp As Boolean = m_SpriteFlippedUD(nPosition)
            m_SpriteFlippedUD(nPosition) = m_SpriteFlippedUD(nPosition + 1)
            m_SpriteFlippedUD(nPosition + 1) = bTemp

            'Left Right Flipped
            bTemp = m_SpriteFlippedLR(nPosition)
            m_SpriteFlippedLR(nPosition) = m_SpriteFlippedLR(nPosition + 1)
            m_SpriteFlippedLR(nPosition + 1) = bTemp

            'Inverted
            bTemp = m_SpriteInverted(nPosition)
            m_SpriteInverted(nPosition) = m_SpriteInverted(nPosition + 1)
            m_SpriteInverted(nPosition + 1) = bTemp

            'Colour
            nTemp = m_SpriteColour(nPosition)
            m_SpriteColour(nPosition) = m_SpriteColour(nPosition + 1)
            m_SpriteColour(nPosition + 1) = nTemp

            'Expanded X
            bTemp = m_SpriteExpandedX(nPosition)
            m_SpriteExpandedX(nPosition) = m_SpriteExpandedX(nPosition + 1)
            m_SpriteExpandedX(nPosition + 1) = bTemp

            'Expanded Y
            bTemp = m_SpriteExpandedY(nPosition)
            m_SpriteExpandedY(nPosition) = m_SpriteExpandedY(nPosition + 1)
            m_SpriteExpandedY(nPosition + 1) = bTemp
        End If
    End Sub

    ''' <summary>
    ''' Moves the SpriteID from requested position to the position below
    ''' </summary>
    ''' <param name="nPosition">The start position to move from</param>
    Sub MoveDown(ByVal nPosition As Integer)
        ' Works one slot higher than MoveUp: it swaps nPosition + 1 with nPosition + 2. nPosition
        ' must therefore be between 0 and 6 to stay within index 8.
        If nPosition < 7 Then
            'Move data at nLayer (current) position to the layer down...
            Dim nTemp As Integer = m_SpriteId(nPosition + 1)
            m_SpriteId(nPosition + 1) = m_SpriteId(nPosition + 2)
            m_SpriteId(nPosition + 2) = nTemp

            'X Offset
            nTemp = m_SpriteXOffset(nPosition + 1)
            m_SpriteXOffset(nPosition + 1) = m_SpriteXOffset(nPosition + 2)
            m_SpriteXOffset(nPosition + 2) = nTemp

            'Y Offset
            nTemp = m_SpriteYOffset(nPosition + 1)
            m_SpriteYOffset(nPosition + 1) = m_SpriteYOffset(nPosition + 2)
            m_SpriteYOffset(nPosition + 2) = nTemp

            'UpDown Flipped
            Dim bTemp As Boolean = m_SpriteFlippedUD(nPosition + 1)
            m_SpriteFlippedUD(nPosition + 1) = m_SpriteFlippedUD(nPosition + 2)
            m_SpriteFlippedUD(nPosition + 2) = bTemp

            'Left Right Flipped
            bTemp = m_SpriteFlippedLR(nPosition + 1)
            m_SpriteFlippedLR(nPosition + 1) = m_SpriteFlippedLR(nPosition + 2)
            m_SpriteFlippedLR(nPosition + 2) = bTemp

            'Inverted
            bTemp = m_SpriteInverted(nPosition + 1)
            m_SpriteInverted(nPosition + 1) = m_SpriteInverted(nPosition + 2)
            m_SpriteInverted(nPosition + 2) = bTemp

            'Colour
            nTemp = m_SpriteColour(nPosition + 1)
            m_SpriteColour(nPosition + 1) = m_SpriteColour(nPosition + 2)
            m_SpriteColour(nPosition + 2) = nTemp

            'Expanded X
            bTemp = m_SpriteExpandedX(nPosition + 1)
            m_SpriteExpandedX(nPosition + 1) = m_SpriteExpandedX(nPosition + 2)
            m_SpriteExpandedX(nPosition + 2) = bTemp

            'Expanded Y
            bTemp = m_SpriteExpandedY(nPosition + 1)
            m_SpriteExpandedY(nPosition + 1) = m_SpriteExpandedY(nPosition + 2)
            m_SpriteExpandedY(nPosition + 2) = bTemp
        End If
    End Sub

    ''' <summary>
    ''' Sets the current cell from the passed data string
    ''' </summary>
    ''' <param name="szData">The data to be parsed</param>
    Sub SetSprites(ByVal szData As String)
        ' A bare "A" is what ToString produces for a cell with no sprites.
        If szData = "A" Then
            Me.Clear()
            Return
        End If
        ' This removes every "A", not just the prefix. The rest of a valid string is only digits
        ' and ";".
        szData = szData.Replace("A", "")

        ' The trailing ";" leaves an empty last element, and the loop bound skips it. An empty
        ' string yields a single element, so nothing changes. Layers beyond the last entry keep
        ' their current values.
        Dim data() As String = szData.Split(";"c)
        Dim nXOffset As Integer = 0
        Dim nYOffset As Integer = 0
        Dim nColour As Integer = 99
        For c As Integer = 1 To data.Count - 1
            Dim szSprite As String = data(c - 1)
            ' Entries are loaded into layers 1, 2, 3 and so on in order. Any gaps that existed
            ' before saving are closed up.
            m_SpriteId(c) = Convert.ToByte(Mid(szSprite, 1, 3))
            nXOffset = Convert.ToByte(Mid(szSprite, 4, 3))
            nYOffset = Convert.ToByte(Mid(szSprite, 7, 3))
            ' Reverses the magnitude-plus-128 encoding used in ToString. For example, 133 becomes
            ' -133 + 128 = -5. A stored value of exactly 128 stays as +128.
            If nXOffset > 128 Then nXOffset = (nXOffset * -1) + 128
            If nYOffset > 128 Then nYOffset = (nYOffset * -1) + 128
            m_SpriteXOffset(c) = nXOffset
            m_SpriteYOffset(c) = nYOffset

            ' An entry of 10 characters or fewer sets only the ID and the offsets. The flags and
            ' colour of that layer are left unchanged.
            If szSprite.Length > 10 Then
                If Mid(szSprite, 10, 1) = "1" Then
                    m_SpriteFlippedUD(c) = True
                Else
                    m_SpriteFlippedUD(c) = False
                End If
                If Mid(szSprite, 11, 1) = "1" Then
                    m_SpriteFlippedLR(c) = True
                Else
                    m_SpriteFlippedLR(c) = False
                End If
                If Mid(szSprite, 12, 1) = "1" Then
                    m_SpriteInverted(c) = True
                Else
                    m_SpriteInverted(c) = False
                End If
                If Mid(szSprite, 13, 1) = "1" Then
                    m_SpriteExpandedX(c) = True
                Else
                    m_SpriteExpandedX(c) = False
                End If
                If Mid(szSprite, 14, 1) = "1" Then
                    m_SpriteExpandedY(c) = True
                Else
                    m_SpriteExpandedY(c) = False
                End If
                ' Convert.ToByte raises an exception if the two characters aren't digits.
                nColour = Convert.ToByte(Mid(szSprite, 15, 2))
                m_SpriteColour(c) = nColour
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the current sprite removing the sprite at the specified position
    ''' </summary>
    ''' <param name="nPosition">The position of the sprite to remove</param>
    ''' <remarks>All other sprites are moved up one position</remarks>
    Sub Remove(ByVal nPosition As Integer)
        ' The index is offset by one: Remove(n) clears layer n + 1 and moves the layers above it
        ' down. For n = 8 the loop can't be used, so slot 8 is cleared directly. Remove(7) has the
        ' same effect, because its loop runs zero times.
        If nPosition = 8 Then
            m_SpriteId(nPosition) = 255
            m_SpriteXOffset(nPosition) = 0
            m_SpriteYOffset(nPosition) = 0
            m_SpriteFlippedUD(nPosition) = False
            m_SpriteFlippedLR(nPosition) = False
            m_SpriteInverted(nPosition) = False
            m_SpriteColour(nPosition) = 99
            m_SpriteExpandedX(nPosition) = False
            m_SpriteExpandedY(nPosition) = False
        Else
            For c As Integer = nPosition + 1 To 7
                m_SpriteId(c) = m_SpriteId(c + 1)
                m_SpriteXOffset(c) = m_SpriteXOffset(c + 1)
                m_SpriteYOffset(c) = m_SpriteYOffset(c + 1)
                m_SpriteFlippedUD(c) = m_SpriteFlippedUD(c + 1)
                m_SpriteFlippedLR(c) = m_SpriteFlippedLR(c + 1)
                m_SpriteInverted(c) = m_SpriteInverted(c + 1)
                m_SpriteColour(c) = m_SpriteColour(c + 1)
                m_SpriteExpandedX(c) = m_SpriteExpandedX(c + 1)
                m_SpriteExpandedY(c) = m_SpriteExpandedY(c + 1)
            Next
            ' Clearing slot 8 removes the copy of layer 8 that was left behind by the shift.
            m_SpriteId(8) = 255
            m_SpriteXOffset(8) = 0
            m_SpriteYOffset(8) = 0
            m_SpriteFlippedUD(8) = False
            m_SpriteFlippedLR(8) = False
            m_SpriteInverted(8) = False
            m_SpriteColour(8) = 99
            m_SpriteExpandedX(8) = False
            m_SpriteExpandedY(8) = False
        End If
    End Sub

    ''' <summary>
    ''' Adds the specificed SpriteID to the current cell
    ''' </summary>
    ''' <param name="nId">The SpriteID to add to the cell</param>
    Sub AddSprite(ByVal nId As Integer)
        ' Copies run from the top down so that each value is read before it is overwritten. The
        ' new sprite goes into layer 1 with default attributes. Whatever was in layer 8 is
        ' discarded, and slot 0 is untouched.
        m_SpriteId(8) = m_SpriteId(7)
        m_SpriteId(7) = m_SpriteId(6)
        m_SpriteId(6) = m_SpriteId(5)
        m_SpriteId(5) = m_SpriteId(4)
        m_SpriteId(4) = m_SpriteId(3)
        m_SpriteId(3) = m_SpriteId(2)
        m_SpriteId(2) = m_SpriteId(1)
        m_SpriteId(1) = nId

        m_SpriteXOffset(8) = m_SpriteXOffset(7)
        m_SpriteXOffset(7) = m_SpriteXOffset(6)
        m_SpriteXOffset(6) = m_SpriteXOffset(5)
        m_SpriteXOffset(5) = m_SpriteXOffset(4)
        m_SpriteXOffset(4) = m_SpriteXOffset(3)
        m_SpriteXOffset(3) = m_SpriteXOffset(2)
        m_SpriteXOffset(2) = m_SpriteXOffset(1)
        m_SpriteXOffset(1) = 0

        m_SpriteYOffset(8) = m_SpriteYOffset(7)
        m_SpriteYOffset(7) = m_SpriteYOffset(6)
        m_SpriteYOffset(6) = m_SpriteYOffset(5)
        m_SpriteYOffset(5) = m_SpriteYOffset(4)
        m_SpriteYOffset(4) = m_SpriteYOffset(3)
        m_SpriteYOffset(3) = m_SpriteYOffset(2)
        m_SpriteYOffset(2) = m_SpriteYOffset(1)
        m_SpriteYOffset(1) = 0

        m_SpriteFlippedUD(8) = m_SpriteFlippedUD(7)
        m_SpriteFlippedUD(7) = m_SpriteFlippedUD(6)
        m_SpriteFlippedUD(6) = m_SpriteFlippedUD(5)
        m_SpriteFlippedUD(5) = m_SpriteFlippedUD(4)
        m_SpriteFlippedUD(4) = m_SpriteFlippedUD(3)
        m_SpriteFlippedUD(3) = m_SpriteFlippedUD(2)
        m_SpriteFlippedUD(2) = m_SpriteFlippedUD(1)
        m_SpriteFlippedUD(1) = False

        m_SpriteFlippedLR(8) = m_SpriteFlippedLR(7)
        m_SpriteFlippedLR(7) = m_SpriteFlippedLR(6)
        m_SpriteFlippedLR(6) = m_SpriteFlippedLR(5)
        m_SpriteFlippedLR(5) = m_SpriteFlippedLR(4)
        m_SpriteFlippedLR(4) = m_SpriteFlippedLR(3)
        m_SpriteFlippedLR(3) = m_SpriteFlippedLR(2)
        m_SpriteFlippedLR(2) = m_SpriteFlippedLR(1)
        m_SpriteFlippedLR(1) = False

        m_SpriteInverted(8) = m_SpriteInverted(7)
        m_SpriteInverted(7) = m_SpriteInverted(6)
        m_SpriteInverted(6) = m_SpriteInverted(5)
        m_SpriteInverted(5) = m_SpriteInverted(4)
        m_SpriteInverted(4) = m_SpriteInverted(3)
        m_SpriteInverted(3) = m_SpriteInverted(2)
        m_SpriteInverted(2) = m_SpriteInverted(1)
        m_SpriteInverted(1) = False

        m_SpriteColour(8) = m_SpriteColour(7)
        m_SpriteColour(7) = m_SpriteColour(6)
        m_SpriteColour(6) = m_SpriteColour(5)
        m_SpriteColour(5) = m_SpriteColour(4)
        m_SpriteColour(4) = m_SpriteColour(3)
        m_SpriteColour(3) = m_SpriteColour(2)
        m_SpriteColour(2) = m_SpriteColour(1)
        m_SpriteColour(1) = 99

        m_SpriteExpandedX(8) = m_SpriteExpandedX(7)
        m_SpriteExpandedX(7) = m_SpriteExpandedX(6)
        m_SpriteExpandedX(6) = m_SpriteExpandedX(5)
        m_SpriteExpandedX(5) = m_SpriteExpandedX(4)
        m_SpriteExpandedX(4) = m_SpriteExpandedX(3)
        m_SpriteExpandedX(3) = m_SpriteExpandedX(2)
        m_SpriteExpandedX(2) = m_SpriteExpandedX(1)
        m_SpriteExpandedX(1) = False

        m_SpriteExpandedY(8) = m_SpriteExpandedY(7)
        m_SpriteExpandedY(7) = m_SpriteExpandedY(6)
        m_SpriteExpandedY(6) = m_SpriteExpandedY(5)
        m_SpriteExpandedY(5) = m_SpriteExpandedY(4)
        m_SpriteExpandedY(4) = m_SpriteExpandedY(3)
        m_SpriteExpandedY(3) = m_SpriteExpandedY(2)
        m_SpriteExpandedY(2) = m_SpriteExpandedY(1)
        m_SpriteExpandedY(1) = False
    End Sub

    ''' <summary>
    ''' Repositions Sprite linked to nId up
    ''' </summary>
    ''' <param name="nId">The Sprite being repositioned</param>
    Sub RePosUp(ByVal nId As Integer)
        ' Offsets move one step per call and are kept between -20 and 20. This is well within the
        ' range that ToString can encode.
        If m_SpriteYOffset(nId) > -20 Then
            m_SpriteYOffset(nId) -= 1
        End If
    End Sub

    ''' <summary>
    ''' Repositions Sprite linked to nId down
    ''' </summary>
    ''' <param name="nId">The Sprite being repositioned</param>
    Sub RePosDown(ByVal nId As Integer)
        If m_SpriteYOffset(nId) < 20 Then
            m_SpriteYOffset(nId) += 1
        End If
    End Sub

    ''' <summary>
    ''' Repositions Sprite linked to nId right
    ''' </summary>
    ''' <param name="nId">The Sprite being repositioned</param>
    Sub RePosRight(ByVal nId As Integer)
        If m_SpriteXOffset(nId) < 20 Then
            m_SpriteXOffset(nId) += 1
        End If
    End Sub

    ''' <summary>
    ''' Repositions Sprite linked to nId left
    ''' </summary>
    ''' <param name="nId">The Sprite being repositioned</param>
    Sub RePosLeft(ByVal nId As Integer)
        If m_SpriteXOffset(nId) > -20 Then
            m_SpriteXOffset(nId) -= 1
        End If
    End Sub

    ''' <summary>
    ''' Resets the sprite data linked to nId
    ''' </summary>
    ''' <param name="nId">The Sprite to be reset</param>
    Sub Reset(ByVal nId As Integer)
        ' Returns the attributes to their defaults but keeps the sprite ID, so the layer stays
        ' occupied.
        m_SpriteXOffset(nId) = 0
        m_SpriteYOffset(nId) = 0
        m_SpriteFlippedUD(nId) = False
        m_SpriteFlippedLR(nId) = False
        m_SpriteInverted(nId) = False
        m_SpriteColour(nId) = 99
        m_SpriteExpandedY(nId) = False
        m_SpriteExpandedX(nId) = False
    End Sub

    ''' <summary>
    ''' Resets all sprite data in the cell
    ''' </summary>
    Sub ResetAll()
        ' The same as Clear except that the IDs are kept.
        For c As Integer = 0 To 8
            m_SpriteXOffset(c) = 0
            m_SpriteYOffset(c) = 0
            m_SpriteFlippedUD(c) = False
            m_SpriteFlippedLR(c) = False
            m_SpriteInverted(c) = False
            m_SpriteColour(c) = 99
            m_SpriteExpandedY(c) = False
            m_SpriteExpandedX(c) = False
        Next
    End Sub

    ''' <summary>
    ''' Determines if the specific cell contains SpriteID
    ''' </summary>
    ''' <param name="nId">The sprite ID to check for</param>
    ''' <returns>True if found, false otherwise</returns>
    Function HasSprite(ByVal nId As Integer) As Boolean
        ' Slot 0 is searched as well as layers 1 to 8.
        For c As Integer = 0 To MAX_SPRITES
            If m_SpriteId(c) = nId Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns the number of sprites in the cell
    ''' </summary>
    ''' <returns>The count of the number of sprites in the cell</returns>
    Function GetNumSprites() As Integer
        Dim ret As Integer = 0
        ' Slot 0 is counted as well as layers 1 to 8. This count can differ from the length of
        ' GetRenderSequence when there is a gap or when slot 0 is set.
        For c As Integer = 0 To MAX_SPRITES
            If m_SpriteId(c) <> 255 Then
                ret += 1
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Returns the sequence in which the sprites must be rendered
    ''' </summary>
    ''' <returns>A list containing the render sequence</returns>
    Function GetRenderSequence() As List(Of Byte)
        Dim ret As New List(Of Byte)
        ret.Clear()
        For c As Integer = 1 To MAX_SPRITES
            ' Layer 1 comes first in the list. Layers after the first empty slot are left out,
            ' even if they hold sprites.
            If m_SpriteId(c) = 255 Then Exit For 'Exit early if we reach 255
            ret.Add(m_SpriteId(c))
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Returns the Sprite ID stored at the requested layer
    ''' </summary>
    ''' <param name="nLayer">The layer to retrieve the sprite ID from</param>
    ''' <returns>The sprite ID requested</returns>
    Function GetSpriteID(ByVal nLayer As Integer) As Integer
        ' Returns 255 for an empty layer.
        Return m_SpriteId(nLayer)
    End Function

    ''' <summary>
    ''' Sets the sprite number for the requested layer
    ''' </summary>
    ''' <param name="nLayer">The layer number to set</param>
    ''' <param name="nId">The sprite to store at the layer</param>
    Sub SetSpriteID(ByVal nLayer As Integer, ByVal nId As Integer)
        ' nId must fit in a Byte. Setting 255 makes the layer empty.
        m_SpriteId(nLayer) = nId
    End Sub

    ''' <summary>
    ''' Sets the X Offset for the specified layer to the given nOffset
    ''' </summary>
    ''' <param name="nLayer">The layer to set the offset for</param>
    ''' <param name="nOffset">The X Offset</param>
    Sub SetXOffset(ByVal nLayer As Integer, ByVal nOffset As Integer)
        m_SpriteXOffset(nLayer) = nOffset
    End Sub

    ''' <summary>
    ''' Sets the Y Offset for the specified layer to the given nOffset
    ''' </summary>
    ''' <param name="nLayer">The layer to set the offset for</param>
    ''' <param name="nOffset">The Y Offset</param>
    Sub SetYOffset(ByVal nLayer As Integer, ByVal nOffset As Integer)
        m_SpriteYOffset(nLayer) = nOffset
    End Sub

    ''' <summary>
    ''' Returns the X Offset for the specified sprite
    ''' </summary>
    ''' <param name="nId">The Sprite to return the X Offset for</param>
    ''' <returns>The value of the given X offset</returns>
    Function XOffset(ByVal nId As Integer) As Integer
        ' A negative index reads slot 0 instead of raising an exception. Indices above 8 still
        ' raise one. All the accessors below follow the same rule.
        If nId < 0 Then nId = 0
        Return m_SpriteXOffset(nId)
    End Function

    ''' <summary>
    ''' Returns the Y Offset for the specified sprite
    ''' </summary>
    ''' <param name="nId">The Sprite to return the Y Offset for</param>
    ''' <returns>The value of the given Y offset</returns>
    Function YOffset(ByVal nId As Integer) As Integer
        If nId < 0 Then nId = 0
        Return m_SpriteYOffset(nId)
    End Function

    ''' <summary>
    ''' Returns the colour for the specified sprite
    ''' </summary>
    ''' <param name="nId">The Sprite to return the colour for</param>
    ''' <returns>The colour stored at nId</returns>
    Function GetSpriteColour(ByVal nId As Integer) As Integer
        If nId < 0 Then nId = 0
        Return m_SpriteColour(nId)
    End Function

    ''' <summary>
    ''' Sets the specified sprite colour
    ''' </summary>
    ''' <param name="nId">The sprite to set the colour for</param>
    ''' <param name="nColour">The colour value to set</param>
    Sub SetSpriteColor(ByVal nId As Integer, ByVal nColour As Integer)
        ' A negative index writes to slot 0, which ToString doesn't save.
        If nId < 0 Then nId = 0
        m_SpriteColour(nId) = nColour
    End Sub

    ''' <summary>
    ''' Gets the invert state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to check</param>
    ''' <returns>True if inverted, false otherwise</returns>
    Function GetSpriteInverted(ByVal nId As Integer) As Boolean
        If nId < 0 Then nId = 0
        Return m_SpriteInverted(nId)
    End Function

    ''' <summary>
    ''' Sets the invert state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to set the invert for</param>
    ''' <param name="bInverted">True if inverted, false othewise</param>
    Sub SetSpriteInverted(ByVal nId As Integer, ByVal bInverted As Boolean)
        If nId < 0 Then nId = 0
        m_SpriteInverted(nId) = bInverted
    End Sub

    ''' <summary>
    ''' Gets the Up-Down flipped state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to check</param>
    ''' <returns>True if flipped, false otherwise</returns>
    Function GetSpriteFlippedUD(ByVal nId As Integer) As Boolean
        If nId < 0 Then nId = 0
        Return m_SpriteFlippedUD(nId)
    End Function

    ''' <summary>
    ''' Sets the Up-Down flipped state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to set the flip state for</param>
    ''' <param name="bFlipped">True if flipped, false othewise</param>
    Sub SetSpriteFlippedUD(ByVal nId As Integer, ByVal bFlipped As Boolean)
        If nId < 0 Then nId = 0
        m_SpriteFlippedUD(nId) = bFlipped
    End Sub

    ''' <summary>
    ''' Gets the Left-Right flipped state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to check</param>
    ''' <returns>True if flipped, false otherwise</returns>
    Function GetSpriteFlippedLR(ByVal nId As Integer) As Boolean
        If nId < 0 Then nId = 0
        Return m_SpriteFlippedLR(nId)
    End Function

    ''' <summary>
    ''' Sets the Left-Right flipped state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to set the flip state for</param>
    ''' <param name="bFlipped">True if flipped, false othewise</param>
    Sub SetSpriteFlippedLR(ByVal nId As Integer, ByVal bFlipped As Boolean)
        If nId < 0 Then nId = 0
        m_SpriteFlippedLR(nId) = bFlipped
    End Sub

    ''' <summary>
    ''' Gets the Expanded X state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to check</param>
    ''' <returns>True if expanded X, false otherwise</returns>
    Function GetSpriteExpandedX(ByVal nId As Integer) As Boolean
        If nId < 0 Then nId = 0
        Return m_SpriteExpandedX(nId)
    End Function

    ''' <summary>
    ''' Sets the Expanded X state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to set the expanded X state for</param>
    ''' <param name="bExpanded">True if expanded X, false othewise</param>
    Sub SetSpriteExpandedX(ByVal nId As Integer, ByVal bExpanded As Boolean)
        If nId < 0 Then nId = 0
        m_SpriteExpandedX(nId) = bExpanded
    End Sub

    ''' <summary>
    ''' Gets the Expanded Y state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to check</param>
    ''' <returns>True if expanded Y, false otherwise</returns>
    Function GetSpriteExpandedY(ByVal nId As Integer) As Boolean
        If nId < 0 Then nId = 0
        Return m_SpriteExpandedY(nId)
    End Function

    ''' <summary>
    ''' Sets the Expanded Y state of the specified sprite
    ''' </summary>
    ''' <param name="nId">The sprite to set the expanded Y state for</param>
    ''' <param name="bExpanded">True if expanded Y, false othewise</param>
    Sub SetSpriteExpandedY(ByVal nId As Integer, ByVal bExpanded As Boolean)
        If nId < 0 Then nId = 0
        m_SpriteExpandedY(nId) = bExpanded
    End Sub

End Class
