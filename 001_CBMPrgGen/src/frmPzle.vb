''' <summary>
''' The Extras puzzle: fifteen numbered tiles and a gap on a 4 x 4 board. A tile next to the gap
''' slides into it when clicked; the puzzle is solved when the tiles read 1 to 15 in order.
''' </summary>
Public Class frmPzle
    Inherits System.Windows.Forms.Form

    Private Const BOARD_SIZE As Integer = 4
    Private Const TILE_SIZE As Integer = 56

    Private m_aTiles(BOARD_SIZE * BOARD_SIZE - 1) As Button
    ''' <summary>
    ''' The number on each place of the board, 0 for the gap.
    ''' </summary>
    Private m_anBoard(BOARD_SIZE * BOARD_SIZE - 1) As Integer
    Private m_nMoves As Integer
    Private WithEvents btnShuffle As New Button
    Private lblMoves As New Label
    Private m_oRandom As New Random

    Public Sub New()
        Text = "Puzzle"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(BOARD_SIZE * TILE_SIZE + 20, BOARD_SIZE * TILE_SIZE + 56)

        For nPlace As Integer = 0 To m_aTiles.Length - 1
            Dim btnTile As New Button
            btnTile.SetBounds(10 + (nPlace Mod BOARD_SIZE) * TILE_SIZE, 10 + (nPlace \ BOARD_SIZE) * TILE_SIZE, TILE_SIZE - 2, TILE_SIZE - 2)
            btnTile.Font = New Font(Font.FontFamily, 14, FontStyle.Bold)
            btnTile.Tag = nPlace
            AddHandler btnTile.Click, AddressOf Tile_Click
            m_aTiles(nPlace) = btnTile
            Controls.Add(btnTile)
        Next

        btnShuffle.Text = "Shuffle"
        btnShuffle.SetBounds(10, BOARD_SIZE * TILE_SIZE + 20, 75, 23)
        Controls.Add(btnShuffle)
        lblMoves.AutoSize = True
        lblMoves.Location = New Point(95, BOARD_SIZE * TILE_SIZE + 25)
        Controls.Add(lblMoves)
    End Sub

    Private Sub frmPzle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Shuffle()
    End Sub

    ''' <summary>
    ''' Starts from the solved board and makes random slides, so the board can always be solved.
    ''' </summary>
    Private Sub Shuffle()
        For nPlace As Integer = 0 To m_anBoard.Length - 1
            m_anBoard(nPlace) = (nPlace + 1) Mod m_anBoard.Length
        Next
        For nSlide As Integer = 1 To 300
            Dim nGap As Integer = Array.IndexOf(m_anBoard, 0)
            Dim lNeighbours As List(Of Integer) = Neighbours(nGap)
            Slide(lNeighbours(m_oRandom.Next(lNeighbours.Count)))
        Next
        m_nMoves = 0
        ShowBoard()
    End Sub

    Private Function Neighbours(ByVal nPlace As Integer) As List(Of Integer)
        Dim lPlaces As New List(Of Integer)
        If nPlace Mod BOARD_SIZE > 0 Then lPlaces.Add(nPlace - 1)
        If nPlace Mod BOARD_SIZE < BOARD_SIZE - 1 Then lPlaces.Add(nPlace + 1)
        If nPlace >= BOARD_SIZE Then lPlaces.Add(nPlace - BOARD_SIZE)
        If nPlace < BOARD_SIZE * (BOARD_SIZE - 1) Then lPlaces.Add(nPlace + BOARD_SIZE)
        Return lPlaces
    End Function

    ''' <summary>
    ''' Moves the tile at nPlace into the gap when they are next to each other.
    ''' </summary>
    Private Function Slide(ByVal nPlace As Integer) As Boolean
        Dim nGap As Integer = Array.IndexOf(m_anBoard, 0)
        If Not Neighbours(nGap).Contains(nPlace) Then Return False
        m_anBoard(nGap) = m_anBoard(nPlace)
        m_anBoard(nPlace) = 0
        Return True
    End Function

    Private Sub ShowBoard()
        For nPlace As Integer = 0 To m_aTiles.Length - 1
            m_aTiles(nPlace).Text = If(m_anBoard(nPlace) = 0, "", m_anBoard(nPlace).ToString)
            m_aTiles(nPlace).Visible = m_anBoard(nPlace) <> 0
        Next
        lblMoves.Text = "Moves: " & m_nMoves.ToString
    End Sub

    Private Function Solved() As Boolean
        For nPlace As Integer = 0 To m_anBoard.Length - 2
            If m_anBoard(nPlace) <> nPlace + 1 Then Return False
        Next
        Return True
    End Function

    Private Sub Tile_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Slide(CInt(CType(sender, Button).Tag)) Then
            m_nMoves += 1
            ShowBoard()
            If Solved() Then
                MessageBox.Show("Solved in " & m_nMoves.ToString & " moves.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub btnShuffle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShuffle.Click
        Shuffle()
    End Sub

End Class
