' Stands in for WeifenLuo.WinFormsUI.Docking (the DockPanel docking library): the DockPanel and its
' panes. Written for this project because the library can't be had here. The panel holds four tab
' panes: left, right and bottom for tool windows (each with a splitter to size it) and the documents
' in the middle; an empty pane is hidden and the panel's DockBackColor shows through. A floating
' content is a window of its own, owned by the panel's form.
Imports System.Collections.ObjectModel

Namespace WeifenLuo.WinFormsUI.Docking

    Public Class DockPane
        Inherits TabControl

        Friend ReadOnly m_nState As DockState
        Friend m_splitter As Splitter
        ' Set once the pane has been given a size, by its first showing or by a loaded layout.
        Friend m_bSized As Boolean

        Friend Sub New(ByVal nState As DockState)
            m_nState = nState
            Visible = False
        End Sub

        ''' <summary>
        ''' The contents in tab order, read afresh on each call.
        ''' </summary>
        Public ReadOnly Property Contents As ReadOnlyCollection(Of IDockContent)
            Get
                Return TabPages.Cast(Of TabPage)().Select(Function(p) DirectCast(p.Tag, IDockContent)).ToList().AsReadOnly()
            End Get
        End Property

        ''' <summary>
        ''' The content of the selected tab.
        ''' </summary>
        Public ReadOnly Property ActiveContent As IDockContent
            Get
                If SelectedTab Is Nothing Then Return Nothing
                Return DirectCast(SelectedTab.Tag, IDockContent)
            End Get
        End Property

        Public Sub CloseActiveContent()
            ActiveContent.DockHandler.Close()
        End Sub

    End Class

    Public Class DockPanel
        Inherits Panel

        Private ReadOnly m_paneDocument As New DockPane(DockState.Document)
        Private ReadOnly m_paneLeft As New DockPane(DockState.DockLeft)
        Private ReadOnly m_paneRight As New DockPane(DockState.DockRight)
        Private ReadOnly m_paneBottom As New DockPane(DockState.DockBottom)
        ' Every content shown in this panel, docked, floating or hidden.
        Private ReadOnly m_lstContents As New List(Of DockContentHandler)
        Private m_activeContent As IDockContent
        Private m_activeDocument As IDockContent

        Public Event ActiveContentChanged As EventHandler
        Public Event ActiveDocumentChanged As EventHandler

        Public Property Skin As DockPanelSkin
        ' The panel has no auto-hide strips, so this only keeps what is set.
        Public Property ActiveAutoHideContent As IDockContent

        Public Sub New()
            m_paneDocument.Dock = DockStyle.Fill
            m_paneLeft.Dock = DockStyle.Left
            m_paneRight.Dock = DockStyle.Right
            m_paneBottom.Dock = DockStyle.Bottom
            m_paneLeft.m_splitter = New Splitter With {.Dock = DockStyle.Left, .Visible = False}
            m_paneRight.m_splitter = New Splitter With {.Dock = DockStyle.Right, .Visible = False}
            m_paneBottom.m_splitter = New Splitter With {.Dock = DockStyle.Bottom, .Visible = False}

            ' Docking lays out the last added control first: the side panes take the full height,
            ' the bottom pane the width between them, the documents the rest.
            Controls.Add(m_paneDocument)
            Controls.Add(m_paneBottom.m_splitter)
            Controls.Add(m_paneBottom)
            Controls.Add(m_paneRight.m_splitter)
            Controls.Add(m_paneRight)
            Controls.Add(m_paneLeft.m_splitter)
            Controls.Add(m_paneLeft)

            For Each pane As DockPane In Panes()
                AddHandler pane.SelectedIndexChanged, AddressOf Pane_SelectedIndexChanged
                AddHandler pane.Enter, AddressOf Pane_SelectedIndexChanged
            Next
        End Sub

        Private Function Panes() As DockPane()
            Return New DockPane() {m_paneDocument, m_paneLeft, m_paneRight, m_paneBottom}
        End Function

        Private Function PaneOf(ByVal nState As DockState) As DockPane
            Return Panes().First(Function(p) p.m_nState = nState)
        End Function

        Public Property DockBackColor As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        Public ReadOnly Property ActiveContent As IDockContent
            Get
                Return m_activeContent
            End Get
        End Property

        ''' <summary>
        ''' The pane of the active content; Nothing when it floats or nothing is active.
        ''' </summary>
        Public ReadOnly Property ActivePane As DockPane
            Get
                If m_activeContent Is Nothing Then Return Nothing
                Return m_activeContent.DockHandler.m_pane
            End Get
        End Property

        Public ReadOnly Property ActiveDocumentPane As DockPane
            Get
                Return m_paneDocument
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As IDockContent
            Get
                Return m_activeDocument
            End Get
        End Property

        Public ReadOnly Property Documents As IEnumerable(Of IDockContent)
            Get
                Return m_paneDocument.Contents
            End Get
        End Property

        ''' <summary>
        ''' Shows the content at the given state and makes it active. A content already shown there
        ''' is only brought forward.
        ''' </summary>
        Friend Sub Place(ByVal h As DockContentHandler, ByVal nState As DockState)
            Dim c As DockContent = h.Content
            If Not m_lstContents.Contains(h) Then
                m_lstContents.Add(h)
                AddHandler c.TextChanged, AddressOf Content_TextChanged
                AddHandler c.Activated, AddressOf Content_Activated
                AddHandler c.Disposed, AddressOf Content_Disposed
            End If
            If Not h.m_bBorderSaved Then
                h.m_nBorderStyle = c.FormBorderStyle
                h.m_bBorderSaved = True
            End If

            If h.DockState <> nState OrElse (h.m_pane Is Nothing AndAlso Not (nState = DockState.Float AndAlso c.Visible)) Then
                Detach(h)
                h.m_bMoving = True
                If nState = DockState.Float Then
                    c.TopLevel = True
                    c.Dock = DockStyle.None
                    c.FormBorderStyle = h.m_nBorderStyle
                    c.Owner = FindForm()
                    c.Show()
                Else
                    Dim pane As DockPane = PaneOf(nState)
                    c.TopLevel = False
                    c.FormBorderStyle = FormBorderStyle.None
                    c.Dock = DockStyle.Fill
                    Dim page As New TabPage(c.Text) With {.Tag = c}
                    page.Controls.Add(c)
                    pane.TabPages.Add(page)
                    h.m_pane = pane
                    h.m_tabPage = page
                    ShowPane(pane)
                    c.Show()
                End If
                h.SetDockState(nState)
                h.m_bMoving = False
            End If
            Activate(h)
        End Sub

        Private Sub ShowPane(ByVal pane As DockPane)
            If Not pane.m_bSized Then
                If pane.m_nState = DockState.DockBottom Then
                    pane.Height = Height \ 4
                ElseIf pane.m_nState <> DockState.Document Then
                    pane.Width = Width \ 5
                End If
                pane.m_bSized = True
            End If
            pane.Visible = True
            If pane.m_splitter IsNot Nothing Then pane.m_splitter.Visible = True
        End Sub

        Private Sub Activate(ByVal h As DockContentHandler)
            If h.m_pane IsNot Nothing Then
                h.m_pane.SelectedTab = h.m_tabPage
            Else
                h.Content.Activate()
            End If
            SetActiveContent(h.Content)
            UpdateActiveDocument()
        End Sub

        ''' <summary>
        ''' Takes the content out of its pane, or hides its floating window; it stays in the panel.
        ''' </summary>
        Friend Sub Detach(ByVal h As DockContentHandler)
            Dim c As DockContent = h.Content
            h.m_bMoving = True
            If h.m_pane IsNot Nothing Then
                Dim pane As DockPane = h.m_pane
                h.m_tabPage.Controls.Remove(c)
                pane.TabPages.Remove(h.m_tabPage)
                h.m_tabPage.Dispose()
                h.m_pane = Nothing
                h.m_tabPage = Nothing
                If pane.TabPages.Count = 0 Then
                    pane.Visible = False
                    If pane.m_splitter IsNot Nothing Then pane.m_splitter.Visible = False
                End If
            ElseIf h.DockState = DockState.Float AndAlso Not c.IsDisposed Then
                c.Hide()
                c.Owner = Nothing
            End If
            h.m_bMoving = False
            If m_activeContent Is c Then SetActiveContent(m_paneDocument.ActiveContent)
            UpdateActiveDocument()
        End Sub

        Friend Sub Remove(ByVal h As DockContentHandler)
            If Not m_lstContents.Contains(h) Then Return
            Detach(h)
            m_lstContents.Remove(h)
            RemoveHandler h.Content.TextChanged, AddressOf Content_TextChanged
            RemoveHandler h.Content.Activated, AddressOf Content_Activated
            RemoveHandler h.Content.Disposed, AddressOf Content_Disposed
        End Sub

        Private Sub SetActiveContent(ByVal c As IDockContent)
            If c Is m_activeContent Then Return
            m_activeContent = c
            RaiseEvent ActiveContentChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub UpdateActiveDocument()
            Dim c As IDockContent = m_paneDocument.ActiveContent
            If c Is m_activeDocument Then Return
            m_activeDocument = c
            RaiseEvent ActiveDocumentChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub Pane_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim pane As DockPane = DirectCast(sender, DockPane)
            If pane.ActiveContent IsNot Nothing Then SetActiveContent(pane.ActiveContent)
            If pane Is m_paneDocument Then UpdateActiveDocument()
        End Sub

        Private Sub Content_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim h As DockContentHandler = DirectCast(sender, IDockContent).DockHandler
            If h.m_tabPage IsNot Nothing Then h.m_tabPage.Text = h.Content.Text
        End Sub

        Private Sub Content_Activated(ByVal sender As Object, ByVal e As EventArgs)
            SetActiveContent(DirectCast(sender, IDockContent))
        End Sub

        Private Sub Content_Disposed(ByVal sender As Object, ByVal e As EventArgs)
            Remove(DirectCast(sender, IDockContent).DockHandler)
        End Sub

        ''' <summary>
        ''' Writes which contents are shown where: the sizes of the side panes, then each docked
        ''' content in tab order with its state and whether its tab is selected, then each floating
        ''' window with its bounds.
        ''' </summary>
        Public Sub SaveAsXml(ByVal fileName As String)
            Dim xRoot As New XElement("DockPanel",
                New XAttribute("LeftWidth", m_paneLeft.Width),
                New XAttribute("RightWidth", m_paneRight.Width),
                New XAttribute("BottomHeight", m_paneBottom.Height))
            For Each pane As DockPane In Panes()
                For Each page As TabPage In pane.TabPages
                    Dim c As IDockContent = DirectCast(page.Tag, IDockContent)
                    xRoot.Add(New XElement("Content",
                        New XAttribute("PersistString", c.DockHandler.PersistString),
                        New XAttribute("DockState", pane.m_nState.ToString()),
                        New XAttribute("Active", page Is pane.SelectedTab)))
                Next
            Next
            For Each h As DockContentHandler In m_lstContents
                If h.DockState = DockState.Float AndAlso h.Content.Visible Then
                    Dim r As Rectangle = h.Content.Bounds
                    xRoot.Add(New XElement("Content",
                        New XAttribute("PersistString", h.PersistString),
                        New XAttribute("DockState", DockState.Float.ToString()),
                        New XAttribute("Active", h.Content Is m_activeContent),
                        New XAttribute("Bounds", String.Format("{0},{1},{2},{3}", r.X, r.Y, r.Width, r.Height))))
                End If
            Next
            xRoot.Save(fileName)
        End Sub

        ''' <summary>
        ''' Shows again what SaveAsXml wrote: the callback gives the content for each persist string.
        ''' Contents that the file does not name stay as they are.
        ''' </summary>
        Public Sub LoadFromXml(ByVal fileName As String, ByVal deserializeContent As DeserializeDockContent)
            Dim xRoot As XElement = XElement.Load(fileName)
            m_paneLeft.Width = CInt(xRoot.@LeftWidth)
            m_paneRight.Width = CInt(xRoot.@RightWidth)
            m_paneBottom.Height = CInt(xRoot.@BottomHeight)
            m_paneLeft.m_bSized = True
            m_paneRight.m_bSized = True
            m_paneBottom.m_bSized = True

            Dim lstActive As New List(Of DockContentHandler)
            For Each xContent As XElement In xRoot.<Content>
                Dim c As IDockContent = deserializeContent(xContent.@PersistString)
                If c Is Nothing Then Continue For
                Dim nState As DockState = CType([Enum].Parse(GetType(DockState), xContent.@DockState), DockState)
                c.DockHandler.ShowAt(Me, nState)
                If nState = DockState.Float Then
                    Dim n() As String = xContent.@Bounds.Split(","c)
                    c.DockHandler.Content.Bounds = New Rectangle(CInt(n(0)), CInt(n(1)), CInt(n(2)), CInt(n(3)))
                End If
                If CBool(xContent.@Active) Then lstActive.Add(c.DockHandler)
            Next
            For Each h As DockContentHandler In lstActive
                Activate(h)
            Next
        End Sub

    End Class

End Namespace
