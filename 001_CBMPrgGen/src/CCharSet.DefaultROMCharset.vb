Partial Public Class CCharSet
  ''' <summary>
  ''' Fills both the working set m_oChars and the pristine set m_oOrigChars with the built-in ROM
  ''' patterns, one glyph per index, in the fixed order the rest of the editor addresses them by.
  ''' Neither array is resized here, so both must already exist with room for every index written
  ''' below. If an array is too short, an IndexOutOfRangeException stops the load part way, and
  ''' the slots already written keep their new values. Within a bank, the index follows the layout
  ''' of the blocks below: index = bank * 256 + reversed * 128 + code. For example, bank 1,
  ''' reversed, code 5 gives 256 + 128 + 5 = 389. Position alone carries the meaning, so adding,
  ''' dropping or reordering one block shifts every later glyph onto the wrong code.
  ''' </summary>
  Private Sub LoadDefaultROMCharset()

    ' Integer rather than Byte because the count runs past 255 to the top of the 512-entry set.
    ' A Byte counter would overflow on the 256th increment and throw an OverflowException.
    Dim byIndex As Integer = 0

    ' Each glyph takes exactly eight byte arguments. The intro puts the full set at 512 glyphs
    ' of eight bytes, 4096 bytes in all.
    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6E, &H6E, &H60, &H62, &H3C, &H0)
    ' The pristine copy gets its own New instance rather than a reference to the object just
    ' stored in m_oChars. This keeps edits made through the working set from reaching the
    ' pristine copy. Both calls must pass the same eight values, or the working set starts out
    ' already differing from its own reference.
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6E, &H6E, &H60, &H62, &H3C, &H0)
    ' The increment comes only after both arrays are written for this index. A block that leaves
    ' it out makes the next block overwrite this slot and shifts everything after it down by
    ' one.
    byIndex += 1

    ' Index 1 is 0 * 256 + 0 * 128 + 1, the first code after index 0. Its reversed partner is at 1
    ' + 128 = 129, and each of the eight values there is the value here Xor &HFF: &H18 gives &HE7,
    ' &H3C gives &HC3, &H66 gives &H99, &H7E gives &H81 and &H0 gives &HFF. Each slot holds its
    ' own New instance, so editing one of the pair leaves the other as it was. The two stop
    ' mirroring each other until both are changed to match.
    m_oChars(byIndex) = New CCharacter(&H18, &H3C, &H66, &H7E, &H66, &H66, &H66, &H0)
    ' In every block, m_oChars is written before m_oOrigChars. If m_oOrigChars is the shorter
    ' array, say 400 slots against 512, the load writes m_oChars(400) and then throws on
    ' m_oOrigChars(400). The working set then holds 401 freshly built glyphs and the pristine set
    ' only 400, so the two arrays already disagree at slot 400 when the exception leaves this
    ' method.
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H3C, &H66, &H7E, &H66, &H66, &H66, &H0)
    ' After each increment, byIndex is one more than the slot just filled. Between blocks it
    ' therefore equals the number of glyphs written so far, here 2. That count also gives the next
    ' free slot, which is why the next block can write to byIndex without any arithmetic of its
    ' own.
    byIndex += 1

    ' Index 2 is code 2 of the first bank's normal half. The second bank does not keep these first
    ' patterns at the same codes. Its code 2, index 258, holds different values, and this exact
    ' pattern appears again at index 322, which is 2 + 320. For codes 1 to 26 of this half, the
    ' matching copy in the second bank sits 320 places later.
    m_oChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H66, &H66, &H7C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H66, &H66, &H7C, &H0)
    byIndex += 1

    ' Index 3. Following the +320 rule for codes 1 to 26, these values come back at index 323 in
    ' the second bank. That second bank slot is code 67, not code 3, because 323 - 256 = 67.
    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H60, &H60, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H60, &H60, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H78, &H6C, &H66, &H66, &H66, &H6C, &H78, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H78, &H6C, &H66, &H66, &H66, &H6C, &H78, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H60, &H60, &H78, &H60, &H60, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H60, &H60, &H78, &H60, &H60, &H7E, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H60, &H60, &H78, &H60, &H60, &H60, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H60, &H60, &H78, &H60, &H60, &H60, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H6E, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H6E, &H66, &H66, &H3C, &H0)
    byIndex += 1

    ' Index 8 is 0 * 256 + 0 * 128 + 8. Its complement is at 136: &H66 Xor &HFF = &H99 and &H7E
    ' Xor &HFF = &H81. That gives the sequence &H99, &H99, &H99, &H81, &H99, &H99, &H99, &HFF
    ' stored there, with the trailing &H0 here turning into &HFF.
    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H7E, &H66, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H7E, &H66, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H18, &H18, &H18, &H18, &H18, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H18, &H18, &H18, &H18, &H18, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H1E, &HC, &HC, &HC, &HC, &H6C, &H38, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H1E, &HC, &HC, &HC, &HC, &H6C, &H38, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H6C, &H78, &H70, &H78, &H6C, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H6C, &H78, &H70, &H78, &H6C, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H60, &H60, &H60, &H60, &H60, &H60, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H60, &H60, &H60, &H60, &H60, &H60, &H7E, &H0)
    byIndex += 1

    ' Index 13. Its copy in the second bank is at 13 + 320 = 333, which is code 77 of that bank
    ' (333 - 256 = 77). A change meant to affect both banks has to be made in both blocks, because
    ' no code here links one slot to the other.
    m_oChars(byIndex) = New CCharacter(&H63, &H77, &H7F, &H6B, &H63, &H63, &H63, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H63, &H77, &H7F, &H6B, &H63, &H63, &H63, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H76, &H7E, &H7E, &H6E, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H76, &H7E, &H7E, &H6E, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H66, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H66, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H60, &H60, &H60, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H60, &H60, &H60, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H66, &H66, &H3C, &HE, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H66, &H66, &H3C, &HE, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H78, &H6C, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H78, &H6C, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H3C, &H6, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H3C, &H6, &H66, &H3C, &H0)
    byIndex += 1

    ' Index 20. Its second bank copy is at 20 + 320 = 340. The first bank's reversed partner is at
    ' 148, and the second bank's reversed partner of 340 is at 340 + 128 = 468. One visible
    ' pattern can therefore occupy four separate slots, each edited on its own.
    m_oChars(byIndex) = New CCharacter(&H7E, &H18, &H18, &H18, &H18, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H18, &H18, &H18, &H18, &H18, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H66, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H66, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H66, &H66, &H3C, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H66, &H66, &H3C, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H63, &H63, &H63, &H6B, &H7F, &H77, &H63, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H63, &H63, &H63, &H6B, &H7F, &H77, &H63, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H3C, &H18, &H3C, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H3C, &H18, &H3C, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H3C, &H18, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H3C, &H18, &H18, &H18, &H0)
    byIndex += 1

    ' Index 26 is the last code whose pattern moves by 320 in the second bank; index 346 holds the
    ' same eight values. From the next block on, the examples checked keep the same code in both
    ' banks.
    m_oChars(byIndex) = New CCharacter(&H7E, &H6, &HC, &H18, &H30, &H60, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H6, &HC, &H18, &H30, &H60, &H7E, &H0)
    byIndex += 1

    ' Index 27 is the first example of the banks agreeing code for code. Index 283, which is 256 +
    ' 27, holds these same eight values, and so do the pair 48 and 304 and the pair 63 and 319.
    ' Its complement is at 155, where each &H30 becomes &HCF and each &H3C becomes &HC3.
    m_oChars(byIndex) = New CCharacter(&H3C, &H30, &H30, &H30, &H30, &H30, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H30, &H30, &H30, &H30, &H30, &H3C, &H0)
    byIndex += 1

    ' Index 28. The same values are stored at 284 in the second bank. The reversed partner at 156
    ' shows the complement across the full range: &HC gives &HF3, &H12 gives &HED, &H62 gives
    ' &H9D, &HFC gives &H3 and &H0 gives &HFF.
    m_oChars(byIndex) = New CCharacter(&HC, &H12, &H30, &H7C, &H30, &H62, &HFC, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HC, &H12, &H30, &H7C, &H30, &H62, &HFC, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &HC, &HC, &HC, &HC, &HC, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &HC, &HC, &HC, &HC, &HC, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H18, &H3C, &H7E, &H18, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H18, &H3C, &H7E, &H18, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H10, &H30, &H7F, &H7F, &H30, &H10, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H10, &H30, &H7F, &H7F, &H30, &H10, &H0)
    byIndex += 1

    ' Index 32, all eight values zero. The same all-zero pattern is stored again at index 96 and
    ' at 352, the second bank's code 96. Its reversed partner at 160 is all &HFF. Each of these
    ' slots is its own New instance, so clearing or altering one of them changes none of the
    ' others.
    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    ' Index 33. Nothing in the statements ties the index to the values except their order, so the
    ' only way to confirm a code is to count blocks from the previous marked start. Here that is
    ' 128 marked by index 0, plus 33 blocks after it.
    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H0, &H0, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H0, &H0, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &HFF, &H66, &HFF, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &HFF, &H66, &HFF, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H3E, &H60, &H3C, &H6, &H7C, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H3E, &H60, &H3C, &H6, &H7C, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H62, &H66, &HC, &H18, &H30, &H66, &H46, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H62, &H66, &HC, &H18, &H30, &H66, &H46, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H3C, &H38, &H67, &H66, &H3F, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H3C, &H38, &H67, &H66, &H3F, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H6, &HC, &H18, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H6, &HC, &H18, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC, &H18, &H30, &H30, &H30, &H18, &HC, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HC, &H18, &H30, &H30, &H30, &H18, &HC, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H30, &H18, &HC, &HC, &HC, &H18, &H30, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H30, &H18, &HC, &HC, &HC, &H18, &H30, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H66, &H3C, &HFF, &H3C, &H66, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H66, &H3C, &HFF, &H3C, &H66, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H18, &H18, &H7E, &H18, &H18, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H18, &H18, &H7E, &H18, &H18, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H18, &H18, &H30)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H18, &H18, &H30)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H7E, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H7E, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H18, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H3, &H6, &HC, &H18, &H30, &H60, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H3, &H6, &HC, &H18, &H30, &H60, &H0)
    byIndex += 1

    ' Index 48. The same eight values are stored at 304, which is 256 + 48, so the second bank
    ' keeps this pattern at the same code. The reversed partner at 176 starts &HC3, &H99, &H91,
    ' &H89, because &H3C, &H66, &H6E and &H76 are each Xor'd with &HFF.
    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6E, &H76, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6E, &H76, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H38, &H18, &H18, &H18, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H38, &H18, &H18, &H18, &H7E, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &HC, &H30, &H60, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &HC, &H30, &H60, &H7E, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &H1C, &H6, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &H1C, &H6, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H6, &HE, &H1E, &H66, &H7F, &H6, &H6, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H6, &HE, &H1E, &H66, &H7F, &H6, &H6, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H60, &H7C, &H6, &H6, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H60, &H7C, &H6, &H6, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H7C, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H7C, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H66, &HC, &H18, &H18, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H66, &HC, &H18, &H18, &H18, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H3C, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H3C, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H3E, &H6, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H3E, &H6, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H18, &H0, &H0, &H18, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H18, &H0, &H0, &H18, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H18, &H0, &H0, &H18, &H18, &H30)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H18, &H0, &H0, &H18, &H18, &H30)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE, &H18, &H30, &H60, &H30, &H18, &HE, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HE, &H18, &H30, &H60, &H30, &H18, &HE, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H7E, &H0, &H7E, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H7E, &H0, &H7E, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H70, &H18, &HC, &H6, &HC, &H18, &H70, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H70, &H18, &HC, &H6, &HC, &H18, &H70, &H0)
    byIndex += 1

    ' Index 63, whose values are also stored at 319, which is 256 + 63. After this block's
    ' increment, byIndex is 64, the first code of the second quarter of this half. The values at
    ' 64 are the first that the second bank keeps at code 64 while also repeating them within this
    ' bank.
    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &HC, &H18, &H0, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &HC, &H18, &H0, &H18, &H0)
    byIndex += 1

    ' Index 64 is 0 * 256 + 0 * 128 + 64. The same eight values appear again at index 67 in this
    ' bank and at index 320, which is 256 + 64. Its complement at 192 is likewise duplicated at
    ' 195, so the +128 pairing holds for both copies: 64 pairs with 192 and 67 pairs with 195.
    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H0, &H0, &H0)
    byIndex += 1

    ' Index 65. The complement at 193 is &H8 to &HF7, &H1C to &HE3, &H3E to &HC1 and &H7F to &H80.
    ' The second bank's code 65, index 321, does not repeat this pattern; it holds the values of
    ' index 1 instead.
    m_oChars(byIndex) = New CCharacter(&H8, &H1C, &H3E, &H7F, &H7F, &H1C, &H3E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H8, &H1C, &H3E, &H7F, &H7F, &H1C, &H3E, &H0)
    byIndex += 1

    ' Index 66, with eight equal values. The same values are stored at index 93 and at index 349,
    ' which is 256 + 93. Its complement at 194 is eight &HE7 values, and so is 221, the partner of
    ' 93. The second bank's code 66, index 322, holds the pattern of index 2.
    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H18, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H18, &H18, &H18, &H18)
    byIndex += 1

    ' Index 67 holds the same values as index 64, yet it is its own slot with its own New
    ' instance, so a change to code 64 leaves code 67 as it was. In the second bank, code 67 is
    ' index 323, which holds index 3's pattern rather than this one.
    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &HFF, &HFF, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &HFF, &HFF, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &HFF, &HFF, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &HFF, &HFF, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HFF, &HFF, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HFF, &HFF, &H0, &H0)
    byIndex += 1

    ' Index 71. Its reversed partner is 71 + 128 = 199, and the second bank's matching normal slot
    ' would be 256 + 71 = 327. Both sums are worth checking when editing in this region, because
    ' the blocks carry no labels.
    m_oChars(byIndex) = New CCharacter(&H30, &H30, &H30, &H30, &H30, &H30, &H30, &H30)
    m_oOrigChars(byIndex) = New CCharacter(&H30, &H30, &H30, &H30, &H30, &H30, &H30, &H30)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC, &HC, &HC, &HC, &HC, &HC, &HC, &HC)
    m_oOrigChars(byIndex) = New CCharacter(&HC, &HC, &HC, &HC, &HC, &HC, &HC, &HC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HE0, &HF0, &H38, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HE0, &HF0, &H38, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H1C, &HF, &H7, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H1C, &HF, &H7, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H38, &HF0, &HE0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H38, &HF0, &HE0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC0, &HE0, &H70, &H38, &H1C, &HE, &H7, &H3)
    m_oOrigChars(byIndex) = New CCharacter(&HC0, &HE0, &H70, &H38, &H1C, &HE, &H7, &H3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3, &H7, &HE, &H1C, &H38, &H70, &HE0, &HC0)
    m_oOrigChars(byIndex) = New CCharacter(&H3, &H7, &HE, &H1C, &H38, &H70, &HE0, &HC0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    byIndex += 1

    ' Index 80. This is the 81st block of the method, counting index 0, so after it byIndex reads
    ' 81. A miscount of one block anywhere before here would put this pattern at code 79 or 81
    ' instead.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H3, &H3, &H3, &H3, &H3, &H3)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H3, &H3, &H3, &H3, &H3, &H3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H3C, &H7E, &H7E, &H7E, &H7E, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H3C, &H7E, &H7E, &H7E, &H7E, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &HFF, &HFF, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &HFF, &HFF, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H36, &H7F, &H7F, &H7F, &H3E, &H1C, &H8, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H36, &H7F, &H7F, &H7F, &H3E, &H1C, &H8, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H60, &H60, &H60, &H60, &H60, &H60, &H60, &H60)
    m_oOrigChars(byIndex) = New CCharacter(&H60, &H60, &H60, &H60, &H60, &H60, &H60, &H60)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H7, &HF, &H1C, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H7, &HF, &H1C, &H18, &H18)
    byIndex += 1

    ' Index 86. Its complement at 214 is &HC3 to &H3C, &HE7 to &H18 and &H7E to &H81, so the
    ' reversed entry begins &H3C, &H18. Reversed entries therefore cannot be recognised by mostly
    ' high values. Only the index being 128 or more within a bank marks one.
    m_oChars(byIndex) = New CCharacter(&HC3, &HE7, &H7E, &H3C, &H3C, &H7E, &HE7, &HC3)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &HE7, &H7E, &H3C, &H3C, &H7E, &HE7, &HC3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H3C, &H7E, &H66, &H66, &H7E, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H3C, &H7E, &H66, &H66, &H7E, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H66, &H66, &H18, &H18, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H66, &H66, &H18, &H18, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H6, &H6, &H6, &H6, &H6, &H6, &H6, &H6)
    m_oOrigChars(byIndex) = New CCharacter(&H6, &H6, &H6, &H6, &H6, &H6, &H6, &H6)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H8, &H1C, &H3E, &H7F, &H3E, &H1C, &H8, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H8, &H1C, &H3E, &H7F, &H3E, &H1C, &H8, &H0)
    byIndex += 1

    ' Index 91. The same values sit at 347, which is 256 + 91, so the second bank keeps it at the
    ' same code. The complement, &HE7, &HE7, &HE7, &H0, &H0, &HE7, &HE7, &HE7, is stored at 219
    ' and again at 475, which is 256 + 128 + 91.
    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HFF, &HFF, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HFF, &HFF, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC0, &HC0, &H30, &H30, &HC0, &HC0, &H30, &H30)
    m_oOrigChars(byIndex) = New CCharacter(&HC0, &HC0, &H30, &H30, &HC0, &HC0, &H30, &H30)
    byIndex += 1

    ' Index 93, the same values as index 66. In the second bank, only code 93, index 349, repeats
    ' this pattern. Code 66 there holds a different one, so the two first-bank duplicates do not
    ' stay paired across banks.
    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H18, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H18, &H18, &H18, &H18)
    byIndex += 1

    ' Index 94. Its complement at 222 turns &H3 into &HFC, &H3E into &HC1, &H76 into &H89 and &H36
    ' into &HC9. The second bank's code 94, index 350, holds a different pattern, so this is one
    ' of the codes where the banks disagree.
    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3, &H3E, &H76, &H36, &H36, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3, &H3E, &H76, &H36, &H36, &H0)
    byIndex += 1

    ' Index 95. Each value is the one before shifted right by one bit: &HFF, &H7F, &H3F and so on
    ' down to &H1. The complement at 223 runs the other way, from &H0 through &H80 and &HC0 up to
    ' &HFE. The second bank's code 95, index 351, holds a different pattern.
    m_oChars(byIndex) = New CCharacter(&HFF, &H7F, &H3F, &H1F, &HF, &H7, &H3, &H1)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H7F, &H3F, &H1F, &HF, &H7, &H3, &H1)
    byIndex += 1

    ' Index 96, the second all-zero entry in this bank after index 32. Its reversed partner at 224
    ' is all &HFF, the same values as 160, the partner of 32. Second bank code 96, index 352, is
    ' all zero as well.
    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    ' Index 97, eight values of &HF0. The second bank stores the same values at 353, which is 256
    ' + 97, and this bank's complement at 225 is therefore eight &HF values.
    m_oChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HF0, &HF0, &HF0, &HF0)
    m_oOrigChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HF0, &HF0, &HF0, &HF0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &HFF)
    byIndex += 1

    ' Index 101, eight values of &HC0. The same pattern recurs at 116 in this bank and at 357 and
    ' 372 in the second bank, which are 256 + 101 and 256 + 116. Both duplicates keep their codes
    ' across the banks.
    m_oChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    m_oOrigChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    byIndex += 1

    ' Index 102. The same eight values are stored at 358, which is 256 + 102. Its complement at
    ' 230 swaps every &HCC for &H33 and every &H33 for &HCC, because &HCC Xor &HFF = &H33.
    m_oChars(byIndex) = New CCharacter(&HCC, &HCC, &H33, &H33, &HCC, &HCC, &H33, &H33)
    m_oOrigChars(byIndex) = New CCharacter(&HCC, &HCC, &H33, &H33, &HCC, &HCC, &H33, &H33)
    byIndex += 1

    ' Index 103, eight values of &H3, repeated exactly at index 106. Both complements, at 231 and
    ' 234, are eight &HFC values. Changing one of the pair without the other makes the two codes
    ' differ where they used to match.
    m_oChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &H3, &H3)
    m_oOrigChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &H3, &H3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HCC, &HCC, &H33, &H33)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HCC, &HCC, &H33, &H33)
    byIndex += 1

    ' Index 105. Each value is the one before shifted left by one bit with the overflow dropped:
    ' &HFF, &HFE, &HFC down to &H80. The complement at 233 climbs &H0, &H1, &H3 up to &H7F. The
    ' second bank's code 105, index 361, holds a different pattern.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFE, &HFC, &HF8, &HF0, &HE0, &HC0, &H80)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFE, &HFC, &HF8, &HF0, &HE0, &HC0, &H80)
    byIndex += 1

    ' Index 106, a repeat of index 103's values. The second bank's code 106, index 362, holds
    ' these same eight &H3 values, so this pattern appears at four normal slots in all: 103, 106,
    ' 359 and 362.
    m_oChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &H3, &H3)
    m_oOrigChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &H3, &H3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H1F, &H1F, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H1F, &H1F, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HF, &HF, &HF, &HF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HF, &HF, &HF, &HF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H1F, &H1F, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H1F, &H1F, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HF8, &HF8, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HF8, &HF8, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H1F, &H1F, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H1F, &H1F, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HFF, &HFF, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HFF, &HFF, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HF8, &HF8, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HF8, &HF8, &H18, &H18, &H18)
    byIndex += 1

    ' Index 116, the same values as index 101. Its complement, eight values of &H3F, sits at 244,
    ' which is also the value the complement of 101 holds at 229.
    m_oChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    m_oOrigChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE0, &HE0, &HE0, &HE0, &HE0, &HE0, &HE0, &HE0)
    m_oOrigChars(byIndex) = New CCharacter(&HE0, &HE0, &HE0, &HE0, &HE0, &HE0, &HE0, &HE0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7, &H7, &H7, &H7, &H7, &H7, &H7, &H7)
    m_oOrigChars(byIndex) = New CCharacter(&H7, &H7, &H7, &H7, &H7, &H7, &H7, &H7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H0, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H0, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &HFF, &HFF, &HFF)
    byIndex += 1

    ' Index 122. The second bank's code 122, index 378, holds a different pattern, one of the few
    ' late codes where the banks disagree. The complement here, at 250, is &HFC for six entries
    ' followed by &H0, &H0.
    m_oChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HF0, &HF0, &HF0, &HF0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HF0, &HF0, &HF0, &HF0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HF8, &HF8, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HF8, &HF8, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &H0, &H0, &H0, &H0)
    byIndex += 1

    ' Index 127, the last normal code of the first bank. Its complement at 255 swaps the two
    ' halves, &HF to &HF0 and back. The second bank stores these same values at 383, its own last
    ' normal code.
    m_oChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HF, &HF, &HF, &HF)
    m_oOrigChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HF, &HF, &HF, &HF)
    ' After this increment, byIndex is 128, exactly 0 * 256 + 1 * 128 + 0. The next block
    ' therefore writes the reversed form of index 0 without any explicit jump in the counter.
    byIndex += 1

    ' Index 128 starts the reversed half of the first bank. Each entry here sits exactly 128
    ' places after its normal counterpart, so a glyph's reversed form is found by adding 128 to
    ' its index.
    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H91, &H91, &H9F, &H99, &HC3, &HFF)
    ' The pristine copy of index 128. Its values are index 0's values Xor &HFF: &H3C gives &HC3,
    ' &H62 gives &H9D and the trailing &H0 gives &HFF. Keeping this equal to the working copy is
    ' what lets the two arrays start out identical for the reversed half too.
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H91, &H91, &H9F, &H99, &HC3, &HFF)
    ' byIndex becomes 129, which is 128 + 1. From here on, the normal partner of any slot in this
    ' half is byIndex - 128 at the moment the block runs.
    byIndex += 1

    ' Index 129 is 0 * 256 + 1 * 128 + 1, the complement of index 1. The same values are stored at
    ' 449, which is 256 + 128 + 65. That follows from the second bank keeping index 1's pattern at
    ' code 65, index 321, whose reversed partner is 321 + 128.
    m_oChars(byIndex) = New CCharacter(&HE7, &HC3, &H99, &H81, &H99, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HC3, &H99, &H81, &H99, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H99, &H99, &H83, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H99, &H99, &H83, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H9F, &H9F, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H9F, &H9F, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H87, &H93, &H99, &H99, &H99, &H93, &H87, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H87, &H93, &H99, &H99, &H99, &H93, &H87, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &H9F, &H9F, &H87, &H9F, &H9F, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &H9F, &H9F, &H87, &H9F, &H9F, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &H9F, &H9F, &H87, &H9F, &H9F, &H9F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &H9F, &H9F, &H87, &H9F, &H9F, &H9F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H91, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H91, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    ' Index 136 is 128 + 8, holding the complement of index 8. Every value here has the pattern's
    ' zero bits as ones, so a value of &H99 marks exactly the bits that are clear in &H66.
    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H81, &H99, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H81, &H99, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &HE7, &HE7, &HE7, &HE7, &HE7, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &HE7, &HE7, &HE7, &HE7, &HE7, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE1, &HF3, &HF3, &HF3, &HF3, &H93, &HC7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE1, &HF3, &HF3, &HF3, &HF3, &H93, &HC7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H93, &H87, &H8F, &H87, &H93, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H93, &H87, &H8F, &H87, &H93, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9F, &H9F, &H9F, &H9F, &H9F, &H9F, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H9F, &H9F, &H9F, &H9F, &H9F, &H9F, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9C, &H88, &H80, &H94, &H9C, &H9C, &H9C, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H9C, &H88, &H80, &H94, &H9C, &H9C, &H9C, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H89, &H81, &H81, &H91, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H89, &H81, &H81, &H91, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &H99, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &H99, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H9F, &H9F, &H9F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H9F, &H9F, &H9F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &H99, &H99, &HC3, &HF1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &H99, &H99, &HC3, &HF1, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H87, &H93, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H87, &H93, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &HC3, &HF9, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &HC3, &HF9, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H99, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H99, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H99, &H99, &HC3, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H99, &H99, &HC3, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9C, &H9C, &H9C, &H94, &H80, &H88, &H9C, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H9C, &H9C, &H9C, &H94, &H80, &H88, &H9C, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &HC3, &HE7, &HC3, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &HC3, &HE7, &HC3, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &HC3, &HE7, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &HC3, &HE7, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &HF9, &HF3, &HE7, &HCF, &H9F, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &HF9, &HF3, &HE7, &HCF, &H9F, &H81, &HFF)
    byIndex += 1

    ' Index 155 is 128 + 27. It holds the complement of index 27, and its second bank twin is 256
    ' + 128 + 27 = 411. Each &H30 becomes &HCF and each &H3C becomes &HC3.
    m_oChars(byIndex) = New CCharacter(&HC3, &HCF, &HCF, &HCF, &HCF, &HCF, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &HCF, &HCF, &HCF, &HCF, &HCF, &HC3, &HFF)
    byIndex += 1

    ' Index 156 is 128 + 28. &HFC Xor &HFF = &H3 shows why the complement of a mostly set value
    ' comes out small, and &H0 Xor &HFF = &HFF fills the last entry.
    m_oChars(byIndex) = New CCharacter(&HF3, &HED, &HCF, &H83, &HCF, &H9D, &H3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF3, &HED, &HCF, &H83, &HCF, &H9D, &H3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &HF3, &HF3, &HF3, &HF3, &HF3, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &HF3, &HF3, &HF3, &HF3, &HF3, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HE7, &HC3, &H81, &HE7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HE7, &HC3, &H81, &HE7, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HEF, &HCF, &H80, &H80, &HCF, &HEF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HEF, &HCF, &H80, &H80, &HCF, &HEF, &HFF)
    byIndex += 1

    ' Index 160, all &HFF, the complement of the all-zero index 32. The same all-&HFF pattern sits
    ' at 224, at 416 (256 + 128 + 32) and at 480 (256 + 128 + 96). Each is a separate instance.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HFF, &HFF, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HFF, &HFF, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H0, &H99, &H0, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H0, &H99, &H0, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HC1, &H9F, &HC3, &HF9, &H83, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HC1, &H9F, &HC3, &HF9, &H83, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9D, &H99, &HF3, &HE7, &HCF, &H99, &HB9, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H9D, &H99, &HF3, &HE7, &HCF, &H99, &HB9, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &HC3, &HC7, &H98, &H99, &HC0, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &HC3, &HC7, &H98, &H99, &HC0, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF9, &HF3, &HE7, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF9, &HF3, &HE7, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF3, &HE7, &HCF, &HCF, &HCF, &HE7, &HF3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF3, &HE7, &HCF, &HCF, &HCF, &HE7, &HF3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HCF, &HE7, &HF3, &HF3, &HF3, &HE7, &HCF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HCF, &HE7, &HF3, &HF3, &HF3, &HE7, &HCF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &H99, &HC3, &H0, &HC3, &H99, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H99, &HC3, &H0, &HC3, &H99, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HE7, &HE7, &H81, &HE7, &HE7, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HE7, &HE7, &H81, &HE7, &HE7, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HE7, &HE7, &HCF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HE7, &HE7, &HCF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H81, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H81, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFC, &HF9, &HF3, &HE7, &HCF, &H9F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFC, &HF9, &HF3, &HE7, &HCF, &H9F, &HFF)
    byIndex += 1

    ' Index 176 is 128 + 48. It holds the complement of index 48, and the same values are stored
    ' again at 432, which is 256 + 128 + 48. &H6E Xor &HFF = &H91 and &H76 Xor &HFF = &H89.
    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H91, &H89, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H91, &H89, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HC7, &HE7, &HE7, &HE7, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HC7, &HE7, &HE7, &HE7, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HF3, &HCF, &H9F, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HF3, &HCF, &H9F, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HE3, &HF9, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HE3, &HF9, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF9, &HF1, &HE1, &H99, &H80, &HF9, &HF9, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF9, &HF1, &HE1, &H99, &H80, &HF9, &HF9, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &H9F, &H83, &HF9, &HF9, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &H9F, &H83, &HF9, &HF9, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H83, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H83, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &H99, &HF3, &HE7, &HE7, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &H99, &HF3, &HE7, &HE7, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &HC3, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &HC3, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &HC1, &HF9, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &HC1, &HF9, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HE7, &HFF, &HFF, &HE7, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HE7, &HFF, &HFF, &HE7, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HE7, &HFF, &HFF, &HE7, &HE7, &HCF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HE7, &HFF, &HFF, &HE7, &HE7, &HCF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF1, &HE7, &HCF, &H9F, &HCF, &HE7, &HF1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF1, &HE7, &HCF, &H9F, &HCF, &HE7, &HF1, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H81, &HFF, &H81, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H81, &HFF, &H81, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H8F, &HE7, &HF3, &HF9, &HF3, &HE7, &H8F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H8F, &HE7, &HF3, &HF9, &HF3, &HE7, &H8F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HF3, &HE7, &HFF, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HF3, &HE7, &HFF, &HE7, &HFF)
    byIndex += 1

    ' Index 192 is 128 + 64. Like its normal partner, it is duplicated within this half, at 195.
    ' The two reversed copies must stay in step with 64 and 67 if those are changed together.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HFF, &HFF, &HFF)
    byIndex += 1

    ' Index 193 is 128 + 65, the complement of index 65. &H7F becomes &H80 and &H3E becomes &HC1.
    ' The second bank's reversed code 65, index 449, holds a different pattern, the complement of
    ' index 1.
    m_oChars(byIndex) = New CCharacter(&HF7, &HE3, &HC1, &H80, &H80, &HE3, &HC1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF7, &HE3, &HC1, &H80, &H80, &HE3, &HC1, &HFF)
    byIndex += 1

    ' Index 194 is 128 + 66, eight &HE7 values because &H18 Xor &HFF = &HE7. The same eight values
    ' are stored at 221, the partner of 93.
    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7)
    byIndex += 1

    ' Index 195 is 128 + 67, the same values as 192. After this block, byIndex is 196.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H0, &H0, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H0, &H0, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H0, &H0, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H0, &H0, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HCF, &HCF, &HCF, &HCF, &HCF, &HCF, &HCF, &HCF)
    m_oOrigChars(byIndex) = New CCharacter(&HCF, &HCF, &HCF, &HCF, &HCF, &HCF, &HCF, &HCF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF3, &HF3, &HF3, &HF3, &HF3, &HF3, &HF3, &HF3)
    m_oOrigChars(byIndex) = New CCharacter(&HF3, &HF3, &HF3, &HF3, &HF3, &HF3, &HF3, &HF3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H1F, &HF, &HC7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H1F, &HF, &HC7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE3, &HF0, &HF8, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE3, &HF0, &HF8, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HC7, &HF, &H1F, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HC7, &HF, &H1F, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3F, &H1F, &H8F, &HC7, &HE3, &HF1, &HF8, &HFC)
    m_oOrigChars(byIndex) = New CCharacter(&H3F, &H1F, &H8F, &HC7, &HE3, &HF1, &HF8, &HFC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFC, &HF8, &HF1, &HE3, &HC7, &H8F, &H1F, &H3F)
    m_oOrigChars(byIndex) = New CCharacter(&HFC, &HF8, &HF1, &HE3, &HC7, &H8F, &H1F, &H3F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HC3, &H81, &H81, &H81, &H81, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HC3, &H81, &H81, &H81, &H81, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC9, &H80, &H80, &H80, &HC1, &HE3, &HF7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC9, &H80, &H80, &H80, &HC1, &HE3, &HF7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9F, &H9F, &H9F, &H9F, &H9F, &H9F, &H9F, &H9F)
    m_oOrigChars(byIndex) = New CCharacter(&H9F, &H9F, &H9F, &H9F, &H9F, &H9F, &H9F, &H9F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HF8, &HF0, &HE3, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HF8, &HF0, &HE3, &HE7, &HE7)
    byIndex += 1

    ' Index 214 is 128 + 86, the complement of index 86. It starts &H3C, &H18, &H81, showing that
    ' a reversed entry can hold low values wherever its normal partner had high ones.
    m_oChars(byIndex) = New CCharacter(&H3C, &H18, &H81, &HC3, &HC3, &H81, &H18, &H3C)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H18, &H81, &HC3, &HC3, &H81, &H18, &H3C)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HC3, &H81, &H99, &H99, &H81, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HC3, &H81, &H99, &H99, &H81, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &H99, &H99, &HE7, &HE7, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &H99, &H99, &HE7, &HE7, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF9, &HF9, &HF9, &HF9, &HF9, &HF9, &HF9, &HF9)
    m_oOrigChars(byIndex) = New CCharacter(&HF9, &HF9, &HF9, &HF9, &HF9, &HF9, &HF9, &HF9)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF7, &HE3, &HC1, &H80, &HC1, &HE3, &HF7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF7, &HE3, &HC1, &H80, &HC1, &HE3, &HF7, &HFF)
    byIndex += 1

    ' Index 219 is 128 + 91, the complement of index 91. The second bank keeps this pattern at the
    ' same reversed code, index 475.
    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H0, &H0, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H0, &H0, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3F, &H3F, &HCF, &HCF, &H3F, &H3F, &HCF, &HCF)
    m_oOrigChars(byIndex) = New CCharacter(&H3F, &H3F, &HCF, &HCF, &H3F, &H3F, &HCF, &HCF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7)
    byIndex += 1

    ' Index 222 is 128 + 94. &H3 gives &HFC, &H76 gives &H89 and &H36 gives &HC9. Because the
    ' second bank's code 94 differs, its reversed code 94 at 478 differs from this entry too.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFC, &HC1, &H89, &HC9, &HC9, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFC, &HC1, &H89, &HC9, &HC9, &HFF)
    byIndex += 1

    ' Index 223 is 128 + 95, values rising from &H0 to &HFE, each the one before shifted right
    ' with its top bit set. It is the complement of the falling sequence at index 95.
    m_oChars(byIndex) = New CCharacter(&H0, &H80, &HC0, &HE0, &HF0, &HF8, &HFC, &HFE)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H80, &HC0, &HE0, &HF0, &HF8, &HFC, &HFE)
    byIndex += 1

    ' Index 224 is 128 + 96, all &HFF, matching index 160 because 96 and 32 are both all zero.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HF, &HF, &HF, &HF)
    m_oOrigChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HF, &HF, &HF, &HF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    m_oOrigChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H33, &H33, &HCC, &HCC, &H33, &H33, &HCC, &HCC)
    m_oOrigChars(byIndex) = New CCharacter(&H33, &H33, &HCC, &HCC, &H33, &H33, &HCC, &HCC)
    byIndex += 1

    ' Index 231 is 128 + 103, eight &HFC values. The same values are at 234, mirroring the
    ' duplicate normal pair at 103 and 106.
    m_oChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    m_oOrigChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H33, &H33, &HCC, &HCC)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H33, &H33, &HCC, &HCC)
    byIndex += 1

    ' Index 233 is 128 + 105. The values climb &H0, &H1, &H3, &H7 up to &H7F, each the one before
    ' shifted left with a one bit added, the complement of index 105's falling sequence.
    m_oChars(byIndex) = New CCharacter(&H0, &H1, &H3, &H7, &HF, &H1F, &H3F, &H7F)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H1, &H3, &H7, &HF, &H1F, &H3F, &H7F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    m_oOrigChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE0, &HE0, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE0, &HE0, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HF0, &HF0, &HF0, &HF0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HF0, &HF0, &HF0, &HF0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE0, &HE0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE0, &HE0, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H7, &H7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H7, &H7, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HE0, &HE0, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HE0, &HE0, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H0, &H0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H0, &H0, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H7, &H7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H7, &H7, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    m_oOrigChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H1F, &H1F, &H1F, &H1F, &H1F, &H1F, &H1F, &H1F)
    m_oOrigChars(byIndex) = New CCharacter(&H1F, &H1F, &H1F, &H1F, &H1F, &H1F, &H1F, &H1F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF8, &HF8, &HF8, &HF8, &HF8, &HF8, &HF8, &HF8)
    m_oOrigChars(byIndex) = New CCharacter(&HF8, &HF8, &HF8, &HF8, &HF8, &HF8, &HF8, &HF8)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0, &H0)
    byIndex += 1

    ' Index 250 is 128 + 122, the complement of index 122. The second bank's reversed code 122, at
    ' 506, holds a different complement, because the normal code 122 differs between the banks.
    m_oChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HF, &HF, &HF, &HF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HF, &HF, &HF, &HF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H7, &H7, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H7, &H7, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    ' Index 255 is 0 * 256 + 1 * 128 + 127, the last slot of the first bank. Its values are the
    ' complement of index 127, and the same values appear again at 511, the very last slot.
    m_oChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HF0, &HF0, &HF0, &HF0)
    m_oOrigChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HF0, &HF0, &HF0, &HF0)
    ' This increment takes byIndex from 255 to 256, the step at which a Byte counter could go no
    ' further. It also lands exactly on 1 * 256 + 0 * 128 + 0, the first slot of the second bank.
    byIndex += 1

    ' Index 256 starts the second bank. Its first 128 entries are its normal patterns and the
    ' next 128 its reversed ones, the same layout as the first bank. Some patterns repeat those
    ' of the first bank, but they are separate entries and must stay in place.
    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6E, &H6E, &H60, &H62, &H3C, &H0)
    ' The pristine copy of index 256, which has the same values as index 0 but a separate New
    ' instance. If either array has only 256 slots, the write just before this one throws, and
    ' nothing of the second bank reaches either array.
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6E, &H6E, &H60, &H62, &H3C, &H0)
    ' byIndex becomes 257. From here on, a slot's code within its bank is byIndex - 256 for the
    ' normal half.
    byIndex += 1

    ' Index 257 is 1 * 256 + 0 * 128 + 1. Its values differ from index 1. The pattern of index 1
    ' is instead placed at 321, code 65 of this bank. Codes 1 to 26 here, 257 to 282, all hold
    ' patterns that differ from codes 1 to 26 of the first bank.
    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3C, &H6, &H3E, &H66, &H3E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3C, &H6, &H3E, &H66, &H3E, &H0)
    byIndex += 1

    ' Index 258 is 256 + 2. Its complement is stored at 386, which is 256 + 128 + 2. Index 2's
    ' pattern is found in this bank at 322, not here.
    m_oChars(byIndex) = New CCharacter(&H0, &H60, &H60, &H7C, &H66, &H66, &H7C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H60, &H60, &H7C, &H66, &H66, &H7C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3C, &H60, &H60, &H60, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3C, &H60, &H60, &H60, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H6, &H6, &H3E, &H66, &H66, &H3E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H6, &H6, &H3E, &H66, &H66, &H3E, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3C, &H66, &H7E, &H60, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3C, &H66, &H7E, &H60, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &HE, &H18, &H3E, &H18, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &HE, &H18, &H3E, &H18, &H18, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3E, &H66, &H66, &H3E, &H6, &H7C)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3E, &H66, &H66, &H3E, &H6, &H7C)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H60, &H60, &H7C, &H66, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H60, &H60, &H7C, &H66, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H18, &H0, &H38, &H18, &H18, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H18, &H0, &H38, &H18, &H18, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H6, &H0, &H6, &H6, &H6, &H6, &H3C)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H6, &H0, &H6, &H6, &H6, &H6, &H3C)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H60, &H60, &H6C, &H78, &H6C, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H60, &H60, &H6C, &H78, &H6C, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H38, &H18, &H18, &H18, &H18, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H38, &H18, &H18, &H18, &H18, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H7F, &H7F, &H6B, &H63, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H7F, &H7F, &H6B, &H63, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H7C, &H66, &H66, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H7C, &H66, &H66, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3C, &H66, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3C, &H66, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H7C, &H66, &H66, &H7C, &H60, &H60)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H7C, &H66, &H66, &H7C, &H60, &H60)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3E, &H66, &H66, &H3E, &H6, &H6)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3E, &H66, &H66, &H3E, &H6, &H6)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H7C, &H66, &H60, &H60, &H60, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H7C, &H66, &H60, &H60, &H60, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H3E, &H60, &H3C, &H6, &H7C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H3E, &H60, &H3C, &H6, &H7C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H18, &H7E, &H18, &H18, &H18, &HE, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H18, &H7E, &H18, &H18, &H18, &HE, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H66, &H66, &H66, &H3E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H66, &H66, &H66, &H3E, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H66, &H66, &H3C, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H66, &H66, &H3C, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H63, &H6B, &H7F, &H3E, &H36, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H63, &H6B, &H7F, &H3E, &H36, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H3C, &H18, &H3C, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H3C, &H18, &H3C, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H66, &H66, &H3E, &HC, &H78)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H66, &H66, &H66, &H3E, &HC, &H78)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H7E, &HC, &H18, &H30, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H7E, &HC, &H18, &H30, &H7E, &H0)
    byIndex += 1

    ' Index 283 is 256 + 27, the same values as index 27. This starts the run where the first
    ' bank's patterns keep their codes, as at 304 matching 48 and 319 matching 63.
    m_oChars(byIndex) = New CCharacter(&H3C, &H30, &H30, &H30, &H30, &H30, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H30, &H30, &H30, &H30, &H30, &H3C, &H0)
    byIndex += 1

    ' Index 284 is 256 + 28, the same values as index 28, with its complement at 412. Each copy is
    ' independent, so a change to index 28 does not reach this slot.
    m_oChars(byIndex) = New CCharacter(&HC, &H12, &H30, &H7C, &H30, &H62, &HFC, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HC, &H12, &H30, &H7C, &H30, &H62, &HFC, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &HC, &HC, &HC, &HC, &HC, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &HC, &HC, &HC, &HC, &HC, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H18, &H3C, &H7E, &H18, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H18, &H3C, &H7E, &H18, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H10, &H30, &H7F, &H7F, &H30, &H10, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H10, &H30, &H7F, &H7F, &H30, &H10, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H0, &H0, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H0, &H0, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &HFF, &H66, &HFF, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &HFF, &H66, &HFF, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H3E, &H60, &H3C, &H6, &H7C, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H3E, &H60, &H3C, &H6, &H7C, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H62, &H66, &HC, &H18, &H30, &H66, &H46, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H62, &H66, &HC, &H18, &H30, &H66, &H46, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H3C, &H38, &H67, &H66, &H3F, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H3C, &H38, &H67, &H66, &H3F, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H6, &HC, &H18, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H6, &HC, &H18, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC, &H18, &H30, &H30, &H30, &H18, &HC, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HC, &H18, &H30, &H30, &H30, &H18, &HC, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H30, &H18, &HC, &HC, &HC, &H18, &H30, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H30, &H18, &HC, &HC, &HC, &H18, &H30, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H66, &H3C, &HFF, &H3C, &H66, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H66, &H3C, &HFF, &H3C, &H66, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H18, &H18, &H7E, &H18, &H18, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H18, &H18, &H7E, &H18, &H18, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H18, &H18, &H30)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H18, &H18, &H30)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H7E, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H7E, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H18, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H3, &H6, &HC, &H18, &H30, &H60, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H3, &H6, &HC, &H18, &H30, &H60, &H0)
    byIndex += 1

    ' Index 304 is 256 + 48, the same values as index 48. Its reversed partner at 432 is the same
    ' as 176.
    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6E, &H76, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6E, &H76, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H38, &H18, &H18, &H18, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H38, &H18, &H18, &H18, &H7E, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &HC, &H30, &H60, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &HC, &H30, &H60, &H7E, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &H1C, &H6, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &H1C, &H6, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H6, &HE, &H1E, &H66, &H7F, &H6, &H6, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H6, &HE, &H1E, &H66, &H7F, &H6, &H6, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H60, &H7C, &H6, &H6, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H60, &H7C, &H6, &H6, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H7C, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H7C, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H66, &HC, &H18, &H18, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H66, &HC, &H18, &H18, &H18, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H3C, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H3C, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H3E, &H6, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H3E, &H6, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H18, &H0, &H0, &H18, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H18, &H0, &H0, &H18, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H18, &H0, &H0, &H18, &H18, &H30)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H18, &H0, &H0, &H18, &H18, &H30)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE, &H18, &H30, &H60, &H30, &H18, &HE, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HE, &H18, &H30, &H60, &H30, &H18, &HE, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H7E, &H0, &H7E, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H7E, &H0, &H7E, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H70, &H18, &HC, &H6, &HC, &H18, &H70, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H70, &H18, &HC, &H6, &HC, &H18, &H70, &H0)
    byIndex += 1

    ' Index 319 is 256 + 63, the same values as index 63. After this block, byIndex is 320, the
    ' first slot where this bank takes patterns from a different code in the first bank.
    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &HC, &H18, &H0, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H6, &HC, &H18, &H0, &H18, &H0)
    byIndex += 1

    ' Index 320 is 256 + 64, the same values as index 64. Unlike the first bank, this bank does
    ' not repeat them at code 67, index 323.
    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H0, &H0, &H0)
    byIndex += 1

    ' Index 321 is 256 + 65, carrying index 1's pattern. That is 1 + 320, the start of the block
    ' of 26 patterns moved up from the first bank's codes 1 to 26.
    m_oChars(byIndex) = New CCharacter(&H18, &H3C, &H66, &H7E, &H66, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H3C, &H66, &H7E, &H66, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H66, &H66, &H7C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H66, &H66, &H7C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H60, &H60, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H60, &H60, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H78, &H6C, &H66, &H66, &H66, &H6C, &H78, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H78, &H6C, &H66, &H66, &H66, &H6C, &H78, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H60, &H60, &H78, &H60, &H60, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H60, &H60, &H78, &H60, &H60, &H7E, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H60, &H60, &H78, &H60, &H60, &H60, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H60, &H60, &H78, &H60, &H60, &H60, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H6E, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H6E, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H7E, &H66, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H7E, &H66, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H18, &H18, &H18, &H18, &H18, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H18, &H18, &H18, &H18, &H18, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H1E, &HC, &HC, &HC, &HC, &H6C, &H38, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H1E, &HC, &HC, &HC, &HC, &H6C, &H38, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H6C, &H78, &H70, &H78, &H6C, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H6C, &H78, &H70, &H78, &H6C, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H60, &H60, &H60, &H60, &H60, &H60, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H60, &H60, &H60, &H60, &H60, &H60, &H7E, &H0)
    byIndex += 1

    ' Index 333 is 256 + 77, matching index 13, which is 333 - 320. The reversed partner at 461
    ' therefore matches 141 (13 + 128).
    m_oChars(byIndex) = New CCharacter(&H63, &H77, &H7F, &H6B, &H63, &H63, &H63, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H63, &H77, &H7F, &H6B, &H63, &H63, &H63, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H76, &H7E, &H7E, &H6E, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H76, &H7E, &H7E, &H6E, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H66, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H66, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H60, &H60, &H60, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H60, &H60, &H60, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H66, &H66, &H3C, &HE, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H66, &H66, &H66, &H3C, &HE, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H78, &H6C, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7C, &H66, &H66, &H7C, &H78, &H6C, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H3C, &H6, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H3C, &H66, &H60, &H3C, &H6, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7E, &H18, &H18, &H18, &H18, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H18, &H18, &H18, &H18, &H18, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H66, &H66, &H66, &H3C, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H66, &H66, &H66, &H3C, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H66, &H66, &H3C, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H66, &H66, &H3C, &H18, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H63, &H63, &H63, &H6B, &H7F, &H77, &H63, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H63, &H63, &H63, &H6B, &H7F, &H77, &H63, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H3C, &H18, &H3C, &H66, &H66, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H3C, &H18, &H3C, &H66, &H66, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H3C, &H18, &H18, &H18, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H66, &H66, &H66, &H3C, &H18, &H18, &H18, &H0)
    byIndex += 1

    ' Index 346 is 256 + 90, the last of the 26 moved patterns, matching index 26, which is 346 -
    ' 320. Index 347 after it returns to matching the first bank at the same code.
    m_oChars(byIndex) = New CCharacter(&H7E, &H6, &HC, &H18, &H30, &H60, &H7E, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H7E, &H6, &HC, &H18, &H30, &H60, &H7E, &H0)
    byIndex += 1

    ' Index 347 is 256 + 91, the same values as index 91. Its complement is at 475, which is 347 +
    ' 128.
    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HFF, &HFF, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HFF, &HFF, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC0, &HC0, &H30, &H30, &HC0, &HC0, &H30, &H30)
    m_oOrigChars(byIndex) = New CCharacter(&HC0, &HC0, &H30, &H30, &HC0, &HC0, &H30, &H30)
    byIndex += 1

    ' Index 349 is 256 + 93, eight &H18 values, the same as index 93 and index 66 of the first
    ' bank. Only one copy exists in this bank, because code 66 here, index 322, holds another
    ' pattern.
    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H18, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H18, &H18, &H18, &H18, &H18)
    byIndex += 1

    ' Index 350 is 256 + 94. It holds a pattern that differs from index 94, in which pairs of &H33
    ' and &HCC alternate. Its complement at 478 swaps them.
    m_oChars(byIndex) = New CCharacter(&H33, &H33, &HCC, &HCC, &H33, &H33, &HCC, &HCC)
    m_oOrigChars(byIndex) = New CCharacter(&H33, &H33, &HCC, &HCC, &H33, &H33, &HCC, &HCC)
    byIndex += 1

    ' Index 351 is 256 + 95, also different from index 95. The four values &H33, &H99, &HCC and
    ' &H66 repeat twice. Each is Xor'd with &HFF at 479, giving &HCC, &H66, &H33 and &H99.
    m_oChars(byIndex) = New CCharacter(&H33, &H99, &HCC, &H66, &H33, &H99, &HCC, &H66)
    m_oOrigChars(byIndex) = New CCharacter(&H33, &H99, &HCC, &H66, &H33, &H99, &HCC, &H66)
    byIndex += 1

    ' Index 352 is 256 + 96, all zero like index 96 and index 32. It is a third independent
    ' all-zero slot.
    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    ' Index 353 is 256 + 97, eight &HF0 values, the same as index 97. Its complement at 481 is
    ' eight &HF values.
    m_oChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HF0, &HF0, &HF0, &HF0)
    m_oOrigChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HF0, &HF0, &HF0, &HF0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H0, &H0, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &H0, &HFF)
    byIndex += 1

    ' Index 357 is 256 + 101, eight &HC0 values. This bank repeats them at 372, which is 256 +
    ' 116, just as the first bank repeats them at 101 and 116.
    m_oChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    m_oOrigChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HCC, &HCC, &H33, &H33, &HCC, &HCC, &H33, &H33)
    m_oOrigChars(byIndex) = New CCharacter(&HCC, &HCC, &H33, &H33, &HCC, &HCC, &H33, &H33)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &H3, &H3)
    m_oOrigChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &H3, &H3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HCC, &HCC, &H33, &H33)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HCC, &HCC, &H33, &H33)
    byIndex += 1

    ' Index 361 is 256 + 105, a different pattern from index 105. The values &HCC, &H99, &H33 and
    ' &H66 repeat twice. The complement at 489 is &H33, &H66, &HCC and &H99.
    m_oChars(byIndex) = New CCharacter(&HCC, &H99, &H33, &H66, &HCC, &H99, &H33, &H66)
    m_oOrigChars(byIndex) = New CCharacter(&HCC, &H99, &H33, &H66, &HCC, &H99, &H33, &H66)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &H3, &H3)
    m_oOrigChars(byIndex) = New CCharacter(&H3, &H3, &H3, &H3, &H3, &H3, &H3, &H3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H1F, &H1F, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H1F, &H1F, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HF, &HF, &HF, &HF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HF, &HF, &HF, &HF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H1F, &H1F, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &H1F, &H1F, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HF8, &HF8, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HF8, &HF8, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &H0, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H1F, &H1F, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H1F, &H1F, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HFF, &HFF, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HFF, &HFF, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HF8, &HF8, &H18, &H18, &H18)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HF8, &HF8, &H18, &H18, &H18)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    m_oOrigChars(byIndex) = New CCharacter(&HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0, &HC0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE0, &HE0, &HE0, &HE0, &HE0, &HE0, &HE0, &HE0)
    m_oOrigChars(byIndex) = New CCharacter(&HE0, &HE0, &HE0, &HE0, &HE0, &HE0, &HE0, &HE0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H7, &H7, &H7, &H7, &H7, &H7, &H7, &H7)
    m_oOrigChars(byIndex) = New CCharacter(&H7, &H7, &H7, &H7, &H7, &H7, &H7, &H7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H0, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H0, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &H0, &HFF, &HFF, &HFF)
    byIndex += 1

    ' Index 378 is 256 + 122, which differs from index 122. Its complement at 506 comes from &H1
    ' to &HFE, &H6C to &H93 and &H78 to &H87.
    m_oChars(byIndex) = New CCharacter(&H1, &H3, &H6, &H6C, &H78, &H70, &H60, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H1, &H3, &H6, &H6C, &H78, &H70, &H60, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HF0, &HF0, &HF0, &HF0)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &H0, &HF0, &HF0, &HF0, &HF0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HF8, &HF8, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&H18, &H18, &H18, &HF8, &HF8, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &H0, &H0, &H0, &H0)
    byIndex += 1

    ' Index 383 is 256 + 127, the last normal slot of the second bank. It has the same values as
    ' index 127, and its complement at 511 matches 255.
    m_oChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HF, &HF, &HF, &HF)
    m_oOrigChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HF, &HF, &HF, &HF)
    ' byIndex becomes 384, which is 1 * 256 + 1 * 128 + 0, the first reversed slot of the second
    ' bank.
    byIndex += 1

    ' Index 384 starts the reversed half of the second bank, at 256 + 128. The matching normal
    ' glyph of the second bank is at this index minus 128.
    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H91, &H91, &H9F, &H99, &HC3, &HFF)
    ' The pristine copy of index 384. Its values equal those of index 128, since index 256 repeats
    ' index 0. A mismatch with the working copy written just before would show up only when the
    ' two arrays are compared.
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H91, &H91, &H9F, &H99, &HC3, &HFF)
    ' byIndex becomes 385. For the rest of the method, a slot's code within its bank is byIndex -
    ' 384.
    byIndex += 1

    ' Index 385 is 256 + 128 + 1, the complement of index 257. &H3C gives &HC3, &H6 gives &HF9 and
    ' &H3E gives &HC1, with &HFF where 257 has &H0.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HC3, &HF9, &HC1, &H99, &HC1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HC3, &HF9, &HC1, &H99, &HC1, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &H9F, &H9F, &H83, &H99, &H99, &H83, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H9F, &H9F, &H83, &H99, &H99, &H83, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HC3, &H9F, &H9F, &H9F, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HC3, &H9F, &H9F, &H9F, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HF9, &HF9, &HC1, &H99, &H99, &HC1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HF9, &HF9, &HC1, &H99, &H99, &HC1, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HC3, &H99, &H81, &H9F, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HC3, &H99, &H81, &H9F, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HF1, &HE7, &HC1, &HE7, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HF1, &HE7, &HC1, &HE7, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HC1, &H99, &H99, &HC1, &HF9, &H83)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HC1, &H99, &H99, &HC1, &HF9, &H83)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &H9F, &H9F, &H83, &H99, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H9F, &H9F, &H83, &H99, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HE7, &HFF, &HC7, &HE7, &HE7, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HE7, &HFF, &HC7, &HE7, &HE7, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HF9, &HFF, &HF9, &HF9, &HF9, &HF9, &HC3)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HF9, &HFF, &HF9, &HF9, &HF9, &HF9, &HC3)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &H9F, &H9F, &H93, &H87, &H93, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H9F, &H9F, &H93, &H87, &H93, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HC7, &HE7, &HE7, &HE7, &HE7, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HC7, &HE7, &HE7, &HE7, &HE7, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &H80, &H80, &H94, &H9C, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &H80, &H80, &H94, &H9C, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H83, &H99, &H99, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H83, &H99, &H99, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HC3, &H99, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HC3, &H99, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H83, &H99, &H99, &H83, &H9F, &H9F)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H83, &H99, &H99, &H83, &H9F, &H9F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HC1, &H99, &H99, &HC1, &HF9, &HF9)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HC1, &H99, &H99, &HC1, &HF9, &HF9)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H83, &H99, &H9F, &H9F, &H9F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H83, &H99, &H9F, &H9F, &H9F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HC1, &H9F, &HC3, &HF9, &H83, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HC1, &H9F, &HC3, &HF9, &H83, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HE7, &H81, &HE7, &HE7, &HE7, &HF1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HE7, &H81, &HE7, &HE7, &HE7, &HF1, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &H99, &H99, &H99, &HC1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &H99, &H99, &H99, &HC1, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &H99, &H99, &HC3, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &H99, &H99, &HC3, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H9C, &H94, &H80, &HC1, &HC9, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H9C, &H94, &H80, &HC1, &HC9, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &HC3, &HE7, &HC3, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &HC3, &HE7, &HC3, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &H99, &H99, &HC1, &HF3, &H87)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H99, &H99, &H99, &HC1, &HF3, &H87)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H81, &HF3, &HE7, &HCF, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H81, &HF3, &HE7, &HCF, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &HCF, &HCF, &HCF, &HCF, &HCF, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &HCF, &HCF, &HCF, &HCF, &HCF, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF3, &HED, &HCF, &H83, &HCF, &H9D, &H3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF3, &HED, &HCF, &H83, &HCF, &H9D, &H3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &HF3, &HF3, &HF3, &HF3, &HF3, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &HF3, &HF3, &HF3, &HF3, &HF3, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HE7, &HC3, &H81, &HE7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HE7, &HC3, &H81, &HE7, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HEF, &HCF, &H80, &H80, &HCF, &HEF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HEF, &HCF, &H80, &H80, &HCF, &HEF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HFF, &HFF, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HFF, &HFF, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H0, &H99, &H0, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H0, &H99, &H0, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HC1, &H9F, &HC3, &HF9, &H83, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HC1, &H9F, &HC3, &HF9, &H83, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9D, &H99, &HF3, &HE7, &HCF, &H99, &HB9, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H9D, &H99, &HF3, &HE7, &HCF, &H99, &HB9, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &HC3, &HC7, &H98, &H99, &HC0, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &HC3, &HC7, &H98, &H99, &HC0, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF9, &HF3, &HE7, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF9, &HF3, &HE7, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF3, &HE7, &HCF, &HCF, &HCF, &HE7, &HF3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF3, &HE7, &HCF, &HCF, &HCF, &HE7, &HF3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HCF, &HE7, &HF3, &HF3, &HF3, &HE7, &HCF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HCF, &HE7, &HF3, &HF3, &HF3, &HE7, &HCF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &H99, &HC3, &H0, &HC3, &H99, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &H99, &HC3, &H0, &HC3, &H99, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HE7, &HE7, &H81, &HE7, &HE7, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HE7, &HE7, &H81, &HE7, &HE7, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HE7, &HE7, &HCF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HE7, &HE7, &HCF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H81, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H81, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFC, &HF9, &HF3, &HE7, &HCF, &H9F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFC, &HF9, &HF3, &HE7, &HCF, &H9F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H91, &H89, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H91, &H89, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HC7, &HE7, &HE7, &HE7, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HC7, &HE7, &HE7, &HE7, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HF3, &HCF, &H9F, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HF3, &HCF, &H9F, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HE3, &HF9, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HE3, &HF9, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF9, &HF1, &HE1, &H99, &H80, &HF9, &HF9, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF9, &HF1, &HE1, &H99, &H80, &HF9, &HF9, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &H9F, &H83, &HF9, &HF9, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &H9F, &H83, &HF9, &HF9, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H83, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H83, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &H99, &HF3, &HE7, &HE7, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &H99, &HF3, &HE7, &HE7, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &HC3, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &HC3, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &HC1, &HF9, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &HC1, &HF9, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HE7, &HFF, &HFF, &HE7, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HE7, &HFF, &HFF, &HE7, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HE7, &HFF, &HFF, &HE7, &HE7, &HCF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HE7, &HFF, &HFF, &HE7, &HE7, &HCF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF1, &HE7, &HCF, &H9F, &HCF, &HE7, &HF1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF1, &HE7, &HCF, &H9F, &HCF, &HE7, &HF1, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &H81, &HFF, &H81, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &H81, &HFF, &H81, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H8F, &HE7, &HF3, &HF9, &HF3, &HE7, &H8F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H8F, &HE7, &HF3, &HF9, &HF3, &HE7, &H8F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HF3, &HE7, &HFF, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &HF9, &HF3, &HE7, &HFF, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HFF, &HFF, &HFF)
    byIndex += 1

    ' Index 449 is 256 + 128 + 65, the complement of index 321. Because 321 repeats index 1, this
    ' slot also repeats index 129's values.
    m_oChars(byIndex) = New CCharacter(&HE7, &HC3, &H99, &H81, &H99, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HC3, &H99, &H81, &H99, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H99, &H99, &H83, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H99, &H99, &H83, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H9F, &H9F, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H9F, &H9F, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H87, &H93, &H99, &H99, &H99, &H93, &H87, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H87, &H93, &H99, &H99, &H99, &H93, &H87, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &H9F, &H9F, &H87, &H9F, &H9F, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &H9F, &H9F, &H87, &H9F, &H9F, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &H9F, &H9F, &H87, &H9F, &H9F, &H9F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &H9F, &H9F, &H87, &H9F, &H9F, &H9F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H91, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &H91, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H81, &H99, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H81, &H99, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &HE7, &HE7, &HE7, &HE7, &HE7, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &HE7, &HE7, &HE7, &HE7, &HE7, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE1, &HF3, &HF3, &HF3, &HF3, &H93, &HC7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE1, &HF3, &HF3, &HF3, &HF3, &H93, &HC7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H93, &H87, &H8F, &H87, &H93, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H93, &H87, &H8F, &H87, &H93, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9F, &H9F, &H9F, &H9F, &H9F, &H9F, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H9F, &H9F, &H9F, &H9F, &H9F, &H9F, &H81, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9C, &H88, &H80, &H94, &H9C, &H9C, &H9C, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H9C, &H88, &H80, &H94, &H9C, &H9C, &H9C, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H89, &H81, &H81, &H91, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H89, &H81, &H81, &H91, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &H99, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &H99, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H9F, &H9F, &H9F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H9F, &H9F, &H9F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &H99, &H99, &HC3, &HF1, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H99, &H99, &H99, &HC3, &HF1, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H87, &H93, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H83, &H99, &H99, &H83, &H87, &H93, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &HC3, &HF9, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HC3, &H99, &H9F, &HC3, &HF9, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H99, &H99, &H99, &HC3, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H99, &H99, &H99, &HC3, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H99, &H99, &HC3, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &H99, &H99, &HC3, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H9C, &H9C, &H9C, &H94, &H80, &H88, &H9C, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H9C, &H9C, &H9C, &H94, &H80, &H88, &H9C, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &HC3, &HE7, &HC3, &H99, &H99, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &HC3, &HE7, &HC3, &H99, &H99, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H99, &H99, &H99, &HC3, &HE7, &HE7, &HE7, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H99, &H99, &H99, &HC3, &HE7, &HE7, &HE7, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H81, &HF9, &HF3, &HE7, &HCF, &H9F, &H81, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H81, &HF9, &HF3, &HE7, &HCF, &H9F, &H81, &HFF)
    byIndex += 1

    ' Index 475 is 256 + 128 + 91. It holds the complement of 347, the same values as 219. &HFF
    ' becomes &H0 in the two middle entries.
    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H0, &H0, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H0, &H0, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3F, &H3F, &HCF, &HCF, &H3F, &H3F, &HCF, &HCF)
    m_oOrigChars(byIndex) = New CCharacter(&H3F, &H3F, &HCF, &HCF, &H3F, &H3F, &HCF, &HCF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7, &HE7)
    byIndex += 1

    ' Index 478 is 256 + 128 + 94, the complement of 350. It swaps &H33 and &HCC, so it differs
    ' from 222, the first bank's reversed code 94.
    m_oChars(byIndex) = New CCharacter(&HCC, &HCC, &H33, &H33, &HCC, &HCC, &H33, &H33)
    m_oOrigChars(byIndex) = New CCharacter(&HCC, &HCC, &H33, &H33, &HCC, &HCC, &H33, &H33)
    byIndex += 1

    ' Index 479 is 256 + 128 + 95, the complement of 351, which differs from 223.
    m_oChars(byIndex) = New CCharacter(&HCC, &H66, &H33, &H99, &HCC, &H66, &H33, &H99)
    m_oOrigChars(byIndex) = New CCharacter(&HCC, &H66, &H33, &H99, &HCC, &H66, &H33, &H99)
    byIndex += 1

    ' Index 480 is 256 + 128 + 96, all &HFF, the complement of the all-zero 352. It is the fourth
    ' all-&HFF slot, after 160, 224 and 416.
    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HF, &HF, &HF, &HF)
    m_oOrigChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HF, &HF, &HF, &HF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H0, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H0, &H0, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    m_oOrigChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H33, &H33, &HCC, &HCC, &H33, &H33, &HCC, &HCC)
    m_oOrigChars(byIndex) = New CCharacter(&H33, &H33, &HCC, &HCC, &H33, &H33, &HCC, &HCC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    m_oOrigChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H33, &H33, &HCC, &HCC)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &H33, &H33, &HCC, &HCC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H33, &H66, &HCC, &H99, &H33, &H66, &HCC, &H99)
    m_oOrigChars(byIndex) = New CCharacter(&H33, &H66, &HCC, &H99, &H33, &H66, &HCC, &H99)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    m_oOrigChars(byIndex) = New CCharacter(&HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC, &HFC)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE0, &HE0, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE0, &HE0, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HF0, &HF0, &HF0, &HF0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HF0, &HF0, &HF0, &HF0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE0, &HE0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &HE0, &HE0, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H7, &H7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H7, &H7, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HE0, &HE0, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HE0, &HE0, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H0, &H0, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H0, &H0, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &H0, &H0, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H7, &H7, &HE7, &HE7, &HE7)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H7, &H7, &HE7, &HE7, &HE7)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    m_oOrigChars(byIndex) = New CCharacter(&H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F, &H3F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H1F, &H1F, &H1F, &H1F, &H1F, &H1F, &H1F, &H1F)
    m_oOrigChars(byIndex) = New CCharacter(&H1F, &H1F, &H1F, &H1F, &H1F, &H1F, &H1F, &H1F)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF8, &HF8, &HF8, &HF8, &HF8, &HF8, &HF8, &HF8)
    m_oOrigChars(byIndex) = New CCharacter(&HF8, &HF8, &HF8, &HF8, &HF8, &HF8, &HF8, &HF8)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&H0, &H0, &H0, &HFF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0, &H0)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HFF, &H0, &H0, &H0)
    byIndex += 1

    ' Index 506 is 256 + 128 + 122, the complement of 378. &H1 gives &HFE, &H6 gives &HF9 and &H60
    ' gives &H9F. It differs from 250 because the two banks' normal code 122 differ.
    m_oChars(byIndex) = New CCharacter(&HFE, &HFC, &HF9, &H93, &H87, &H8F, &H9F, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HFE, &HFC, &HF9, &H93, &H87, &H8F, &H9F, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HF, &HF, &HF, &HF)
    m_oOrigChars(byIndex) = New CCharacter(&HFF, &HFF, &HFF, &HFF, &HF, &HF, &HF, &HF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF0, &HF0, &HF0, &HF0, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H7, &H7, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HE7, &HE7, &HE7, &H7, &H7, &HFF, &HFF, &HFF)
    byIndex += 1

    m_oChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HFF, &HFF, &HFF, &HFF)
    m_oOrigChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HFF, &HFF, &HFF, &HFF)
    byIndex += 1

    ' Index 511 is 1 * 256 + 1 * 128 + 127, the highest slot written. Both arrays need at least
    ' 512 slots, indexes 0 to 511, for the load to finish. The values repeat those of 255 and are
    ' the complement of 383.
    m_oChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HF0, &HF0, &HF0, &HF0)
    m_oOrigChars(byIndex) = New CCharacter(&HF, &HF, &HF, &HF, &HF0, &HF0, &HF0, &HF0)
    ' byIndex ends at 512, the number of glyphs written to each array, with one increment for each
    ' of the 512 blocks.
    byIndex += 1
  End Sub

End Class
