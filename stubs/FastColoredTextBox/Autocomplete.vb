' Stand-in written for this project for the outside FastColoredTextBox editor control, which is
' not served here. It holds only the members that CBMPrgGen calls, written from those callers.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' One entry the autocomplete popup offers; choosing it puts its text in place of the word
    ''' typed so far.
    ''' </summary>
    Public Class AutocompleteItem
        Friend ReadOnly m_szText As String

        Public Sub New(ByVal szText As String)
            m_szText = szText
        End Sub

        Public Overrides Function ToString() As String
            Return m_szText
        End Function
    End Class

    ''' <summary>
    ''' The editor's autocomplete popup. After each typed character it lists the items that begin
    ''' with the word before the caret once that word is MinFragmentLength long. Up and Down
    ''' choose, Enter (and Tab with AllowTabKey) or a click inserts, Escape or any other key
    ''' closes it.
    ''' </summary>
    Public Class AutocompleteMenu
        Private ReadOnly m_oTB As FastColoredTextBox
        Private ReadOnly m_oItems As AutocompleteListView
        Private m_pFragment As Place

        Public Property MinFragmentLength As Integer = 2
        Public Property AllowTabKey As Boolean

        Public Sub New(ByVal tb As FastColoredTextBox)
            m_oTB = tb
            m_oItems = New AutocompleteListView(Me) With {.Visible = False, .TabStop = False, .IntegralHeight = False}
            tb.Controls.Add(m_oItems)
            tb.m_oAutocomplete = Me
        End Sub

        ''' <summary>The popup list: its size and the items it may offer.</summary>
        Public ReadOnly Property Items As AutocompleteListView
            Get
                Return m_oItems
            End Get
        End Property

        Friend Sub ShowFor()
            Dim pCaret As Place = m_oTB.Selection.Start
            Dim szLine As String = m_oTB(pCaret.iLine).m_szText
            Dim n As Integer = pCaret.iChar
            Do While n > 0 AndAlso (FastColoredTextBox.IsWordChar(szLine(n - 1)) OrElse "#$".IndexOf(szLine(n - 1)) >= 0)
                n -= 1
            Loop
            Dim szFragment As String = szLine.Substring(n, pCaret.iChar - n)
            m_oItems.BeginUpdate()
            m_oItems.Items.Clear()
            If szFragment.Length >= MinFragmentLength Then
                For Each oItem As AutocompleteItem In m_oItems.m_lItems
                    If oItem.m_szText.StartsWith(szFragment, StringComparison.OrdinalIgnoreCase) Then m_oItems.Items.Add(oItem)
                Next
            End If
            m_oItems.EndUpdate()
            If m_oItems.Items.Count = 0 Then
                Hide()
                Return
            End If
            m_pFragment = New Place(n, pCaret.iLine)
            Dim ptCaret As Point = m_oTB.PlaceToPoint(pCaret)
            m_oItems.SelectedIndex = 0
            m_oItems.Height = m_oItems.Items.Count * m_oItems.ItemHeight + 4
            m_oItems.Location = New Point(ptCaret.X, ptCaret.Y + m_oTB.CharHeight)
            m_oItems.Visible = True
        End Sub

        Friend Sub Hide()
            m_oItems.Visible = False
        End Sub

        ' Keys that reach the editor while the popup is open; False lets the editor handle them.
        Friend Function ProcessKey(ByVal keyData As Keys) As Boolean
            If Not m_oItems.Visible Then Return False
            Select Case keyData
                Case Keys.Up
                    m_oItems.SelectedIndex = Math.Max(0, m_oItems.SelectedIndex - 1)
                    Return True
                Case Keys.Down
                    m_oItems.SelectedIndex = Math.Min(m_oItems.Items.Count - 1, m_oItems.SelectedIndex + 1)
                    Return True
                Case Keys.Enter
                    DoAutocomplete()
                    Return True
                Case Keys.Tab
                    If AllowTabKey Then
                        DoAutocomplete()
                        Return True
                    End If
                Case Keys.Escape
                    Hide()
                    Return True
            End Select
            Hide()
            Return False
        End Function

        Friend Sub DoAutocomplete()
            Dim oItem As AutocompleteItem = TryCast(m_oItems.SelectedItem, AutocompleteItem)
            Hide()
            If oItem Is Nothing Then Return
            m_oTB.Selection.SetPlaces(m_oTB.Selection.Start, m_pFragment)
            m_oTB.InsertText(oItem.m_szText)
            m_oTB.Focus()
        End Sub
    End Class

    ''' <summary>
    ''' The list shown by AutocompleteMenu, drawn inside the editor below the caret.
    ''' </summary>
    Public Class AutocompleteListView
        Inherits ListBox

        Private ReadOnly m_oMenu As AutocompleteMenu
        Friend m_lItems As New List(Of AutocompleteItem)

        Friend Sub New(ByVal oMenu As AutocompleteMenu)
            m_oMenu = oMenu
        End Sub

        Public Sub SetAutocompleteItems(ByVal oItems As IEnumerable(Of AutocompleteItem))
            m_lItems = New List(Of AutocompleteItem)(oItems)
        End Sub

        Public Sub SetAutocompleteItems(ByVal aszItems As IEnumerable(Of String))
            m_lItems = aszItems.Select(Function(sz) New AutocompleteItem(sz)).ToList()
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            m_oMenu.DoAutocomplete()
        End Sub
    End Class

End Namespace
