Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Items

Namespace Miscellaneous

    ''' <summary>
    ''' The printed Boggle board: a square grid of letter cells, centred in the width it is given.
    ''' The letters are drawn twice the size of the activity font; "Q" is printed "Qu".
    ''' </summary>
    Public Class BoggleTable
        Inherits Item

        ''' <summary>Space left below the grid, in 100ths of an inch.</summary>
        Private Const BottomSpacing As Integer = 20

        ''' <summary>
        ''' One label per cell in row-major order; PlaceParts puts label i in column i Mod m_size
        ''' and row i \ m_size, so for a 4 x 4 board label 6 lands in column 2, row 1.
        ''' </summary>
        Private m_letters As New List(Of XLabel)
        ''' <summary>
        ''' Filled in pairs by Refresh: even indexes are horizontal lines and odd indexes vertical
        ''' ones, one pair for each of the m_size + 1 cell boundaries.
        ''' </summary>
        Private m_lines As New List(Of XLine)
        ''' <summary>
        ''' Cells per side, the floor of the square root of the board length.
        ''' </summary>
        Private m_size As Integer
        Private m_cellSide As Integer
        ''' <summary>
        ''' Offset of the grid from the item's Left, which centres the grid in the width it was
        ''' given.
        ''' </summary>
        Private m_gridLeft As Integer

        Public Property Board() As String = String.Empty

        Public Sub New()
            ItemType = Enumerations.ItemTypeEnumeration.Activity
        End Sub

        ''' <summary>
        ''' Makes one letter cell per board letter. Refresh then gives them font, colour and size.
        ''' </summary>
        Public Sub Build(ByVal board As String)
            ' A Nothing board is handled as an empty one, which gives zero cells.
            Me.Board = If(board, String.Empty)
            ' Letters past the largest square are ignored: 16 or 20 letters both give a 4 x 4
            ' grid. The Substring below stays in range because i is always below m_size squared.
            m_size = CInt(Math.Floor(Math.Sqrt(Me.Board.Length)))
            m_letters.Clear()
            For i As Integer = 0 To m_size * m_size - 1
                Dim letter As String = Me.Board.Substring(i, 1).ToUpperInvariant
                Dim label As New XLabel
                label.Text = If(letter = "Q", "Qu", letter)
                label.Alignment = StringAlignment.Center
                label.LineAlignment = StringAlignment.Center
                label.DrawInRectangle = True
                m_letters.Add(label)
            Next
        End Sub

        ''' <summary>
        ''' Sizes the cells for the font (at most a quarter of the width each for a 4 x 4 board)
        ''' and gives the letters their font and colour. The grid lines take the text colour.
        ''' </summary>
        Public Sub Refresh(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal width As Integer)
            If font Is Nothing Then font = FontUtilities.GetFullStyleSansSerifFont(12)
            ' The letters are twice the given size, with Bold added to the font's own style.
            Dim letterFont As New Font(font.FontFamily, font.Size * 2, font.Style Or FontStyle.Bold)

            ' 1.6 times the line height at 100 dpi, so the side is in 100ths of an inch; a letter
            ' font 50 high gives cells of 80.
            m_cellSide = CInt(letterFont.GetHeight(100.0F) * 1.6F)
            ' A grid wider than the space is shrunk to fit: with width 300, four cells of 80 make
            ' 320, so each cell becomes 300 \ 4 = 75. The m_size check avoids dividing by zero on
            ' an empty board.
            If m_size > 0 AndAlso m_cellSide * m_size > width Then m_cellSide = Math.Max(1, width \ m_size)
            Me.Width = width
            ' Width 400 with a grid of 320 leaves 80, so the grid starts 40 in.
            m_gridLeft = (width - m_cellSide * m_size) \ 2
            Me.Height = m_cellSide * m_size + BottomSpacing

            For Each label As XLabel In m_letters
                label.Font = letterFont
                label.Color = color
                label.KeyColor = keyColor
                label.Width = m_cellSide
                label.Height = m_cellSide
            Next

            ' The lines are rebuilt on each Refresh, so their number follows the current m_size; a
            ' 4 x 4 board gets 10 lines.
            m_lines.Clear()
            For i As Integer = 0 To m_size
                Dim horizontal As New XLine(color)
                horizontal.Width = 2
                m_lines.Add(horizontal)
                Dim vertical As New XLine(color)
                vertical.Width = 2
                m_lines.Add(vertical)
            Next
            ' Placing comes last because the positions depend on m_cellSide set above.
            PlaceParts()
        End Sub

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left
            ' Recentres the grid in the column rather than in the width from Refresh; a grid wider
            ' than the column is clamped to the column's left edge.
            If columnWidth > 0 AndAlso m_size > 0 Then m_gridLeft = Math.Max(0, (columnWidth - m_cellSide * m_size) \ 2)
            PlaceParts()
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            PlaceParts()
        End Sub

        ''' <summary>
        ''' Every part is moved by the same amount and m_gridLeft is left unchanged, so the grid
        ''' keeps its place relative to the item.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
            For Each label As XLabel In m_letters
                label.Left += leftAdjustment
            Next
            For Each line As XLine In m_lines
                line.AdjustLocationLeft(leftAdjustment)
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
            For Each label As XLabel In m_letters
                label.Top += topAdjustment
            Next
            For Each line As XLine In m_lines
                line.AdjustLocationTop(topAdjustment)
            Next
        End Sub

        ''' <summary>
        ''' Puts the letter cells and the grid lines at the item's place.
        ''' </summary>
        Private Sub PlaceParts()
            ' Absolute left edge of the grid on the page.
            Dim gridLeft As Integer = Me.Left + m_gridLeft
            Dim gridSide As Integer = m_cellSide * m_size
            For i As Integer = 0 To m_letters.Count - 1
                m_letters(i).Left = gridLeft + (i Mod m_size) * m_cellSide
                m_letters(i).Top = Me.Top + (i \ m_size) * m_cellSide
            Next
            For i As Integer = 0 To m_size
                ' Before Refresh has built the lines, only the letters are placed.
                If m_lines.Count < (i + 1) * 2 Then Exit For
                Dim horizontal As XLine = m_lines(i * 2)
                horizontal.X1 = gridLeft
                horizontal.X2 = gridLeft + gridSide
                horizontal.Y1 = Me.Top + i * m_cellSide
                horizontal.Y2 = horizontal.Y1
                Dim vertical As XLine = m_lines(i * 2 + 1)
                vertical.X1 = gridLeft + i * m_cellSide
                vertical.X2 = vertical.X1
                vertical.Y1 = Me.Top
                vertical.Y2 = Me.Top + gridSide
            Next
        End Sub

        Public Overrides Function Clone() As Object
            ' MemberwiseClone would share the part lists, so the copy gets its own clones; laying
            ' out the copy then leaves the original's parts where they are.
            Dim table As BoggleTable = DirectCast(Me.MemberwiseClone(), BoggleTable)
            table.m_letters = New List(Of XLabel)
            For Each label As XLabel In m_letters
                table.m_letters.Add(DirectCast(label.Clone(), XLabel))
            Next
            table.m_lines = New List(Of XLine)
            For Each line As XLine In m_lines
                table.m_lines.Add(DirectCast(line.Clone(), XLine))
            Next
            Return table
        End Function

        Public Overrides Function Edit() As Boolean
            Return False
        End Function

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            ' The lines are drawn first, so the letters are painted on top of them.
            For Each line As XLine In m_lines
                line.Draw(graphics, offsetLeft, offsetTop, zoom)
            Next
            For Each label As XLabel In m_letters
                label.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next
        End Sub

    End Class

End Namespace
