Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
    ''' <summary>
    ''' The printed magic square: n by n cells in row order (3 by 3 or 4 by 4). Each cell shows its
    ''' letter in the top left corner; the clue number that belongs in it shows, centred and in the
    ''' key colour, on the key only.
    ''' </summary>
    Public Class MagicSquareTable
        Inherits Items.Item

#Region "Member Variables"
        ''' <summary>
        ''' Cells in row order. Build sets each cell's RowIndex and ColumnIndex once, and
        ''' SetLocationLeft and SetLocationTop use them to place the cell.
        ''' </summary>
        Private m_cells As New TCollection(Of Cell)
        ''' <summary>
        ''' Side of the square in cells, derived in Build from the number of entries.
        ''' </summary>
        Private m_size As Integer
        ''' <summary>
        ''' Side of one cell in pixels, used for both width and height. Refresh sets it, and the
        ''' Format methods use it as the step between rows and columns, so Refresh must run before
        ''' the square is placed.
        ''' </summary>
        Private m_cellWidth As Integer
        ''' <summary>
        ''' Offset that centres the square in its column, set by Refresh. Only SetLocationLeft adds
        ''' it.
        ''' </summary>
        Private m_leftAdjustment As Integer
#End Region

#Region "Build and Refresh"
        ''' <summary>
        ''' letterValues and numberValues are "|" lists with one entry per cell, in row order. The
        ''' square side is the root of the entry count: 9 entries give 3, 16 give 4.
        ''' </summary>
        Public Sub Build(ByVal letterValues As String, ByVal numberValues As String)
            m_cells.Clear()
            ' Split of an empty string gives one empty entry, so missing lists yield a 1 by 1
            ' square with blank text.
            Dim letters() As String = Split(If(letterValues, String.Empty), "|")
            Dim numbers() As String = Split(If(numberValues, String.Empty), "|")
            ' Only entries that have both a letter and a number count; for example, 10 letters and
            ' 9 numbers give 9.
            Dim count As Integer = Math.Min(letters.Length, numbers.Length)
            m_size = CInt(Math.Floor(Math.Sqrt(count)))
            ' Guards against the root rounding up. A count that is not a square drops its extra
            ' entries: 10 gives Floor(3.16) = 3, so the tenth entry is ignored.
            If m_size * m_size > count Then m_size -= 1

            Dim myCell As Cell
            ' Only the first m_size squared entries become cells, so i never runs past the end of
            ' either array.
            For i As Integer = 0 To m_size * m_size - 1
                myCell = New Cell
                myCell.RowIndex = i \ m_size
                myCell.ColumnIndex = i Mod m_size
                myCell.LetterLabel.Text = letters(i)
                myCell.NumberLabel.Text = numbers(i)
                m_cells.Add(myCell)
            Next
        End Sub

        ''' <summary>
        ''' Cells are three lines of text high and wide, or less when the square would be wider
        ''' than the column. The square is centred in the column.
        ''' </summary>
        Public Sub Refresh(ByVal myFont As Font, ByVal color As Color, ByVal keyColor As Color, ByVal columnWidth As Integer, _
                           ByVal gridLineColor As Color, ByVal gridLineWidth As Integer)
            ' The cell side is three lines of "M". A 20-pixel line height gives 60-pixel cells.
            m_cellWidth = StringUtilities.GetSingleLineStringHeight("M", myFont) * 3
            ' m_size is 0 until Build has run; the test keeps the division below from dividing by
            ' zero.
            If m_size > 0 AndAlso m_size * m_cellWidth > columnWidth Then
                ' Integer division shrinks the cells to fit. A 4 by 4 square of 60-pixel cells in
                ' a 200-pixel column is 240 wide, so the cells become 50 and the square 200.
                m_cellWidth = columnWidth \ m_size
            End If

            Me.Width = m_cellWidth * m_size
            Me.Height = m_cellWidth * m_size

            ' For example, a 180-pixel square in a 200-pixel column leaves 20, giving an offset of
            ' 10. A spare of 1 or less adds no offset.
            Dim spare As Integer = columnWidth - Me.Width
            If spare > 1 Then
                m_leftAdjustment = spare \ 2
            Else
                m_leftAdjustment = 0
            End If

            ' Every cell draws all four of its borders, so each inner line is drawn by both
            ' neighbouring cells.
            For Each myCell As Cell In m_cells
                myCell.Width = m_cellWidth
                myCell.Height = m_cellWidth
                myCell.Borders.Top = True
                myCell.Borders.Bottom = True
                myCell.Borders.Left = True
                myCell.Borders.Right = True
                myCell.Borders.Color = gridLineColor
                myCell.Borders.Width = gridLineWidth

                With myCell.LetterLabel
                    .Font = myFont
                    .Color = color
                    .Alignment = StringAlignment.Near
                    .LineAlignment = StringAlignment.Near
                    .DrawInRectangle = True
                    ' The label is 2 pixels narrower and 1 shorter than the cell, matching the 2
                    ' and 1 pixel offsets in Cell.SetLocationLeft and SetLocationTop, so the
                    ' letter stays inside the right and bottom edges.
                    .Width = m_cellWidth - 2
                    .Height = m_cellWidth - 1
                End With

                With myCell.NumberLabel
                    .Font = myFont
                    .Color = color
                    .KeyColor = keyColor
                    .TextOnKeyOnly = True
                    .Alignment = StringAlignment.Center
                    .LineAlignment = StringAlignment.Center
                    .DrawInRectangle = True
                    ' The number label covers the whole cell, so centring puts the number in the
                    ' middle of the square.
                    .Width = m_cellWidth
                    .Height = m_cellWidth
                End With
            Next
        End Sub
#End Region

#Region "Format"
        ''' <summary>
        ''' The left edge takes the centring offset from the last Refresh, and each column steps
        ''' m_cellWidth to the right.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left + m_leftAdjustment
            For Each myCell As Cell In m_cells
                myCell.SetLocationLeft(Me.Left + myCell.ColumnIndex * m_cellWidth)
            Next
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            For Each myCell As Cell In m_cells
                myCell.SetLocationTop(Me.Top + myCell.RowIndex * m_cellWidth)
            Next
        End Sub

        ''' <summary>
        ''' The delta is added to the current positions, which already include the centring offset,
        ''' so the offset is not added again.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
            For Each myCell As Cell In m_cells
                myCell.SetLocationLeft(myCell.Left + leftAdjustment)
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
            For Each myCell As Cell In m_cells
                myCell.SetLocationTop(myCell.Top + topAdjustment)
            Next
        End Sub
#End Region

#Region "Output"
        ''' <summary>
        ''' All grid lines are drawn before any text, so no cell's border is drawn over another
        ''' cell's letter or number.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            For Each myCell As Cell In m_cells
                myCell.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
            Next
            For Each myCell As Cell In m_cells
                myCell.LetterLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                myCell.NumberLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next
        End Sub
#End Region

#Region "Clone"
        Public Overrides Function Clone() As Object
            ' MemberwiseClone copies m_size, m_cellWidth and m_leftAdjustment; the copy gets its
            ' own cell collection.
            Dim myTable As MagicSquareTable = CType(Me.MemberwiseClone, MagicSquareTable)
            myTable.m_cells = CType(m_cells.Clone, TCollection(Of Cell))
            Return myTable
        End Function
#End Region

        ''' <summary>
        ''' One square of the grid: its row and column, its pixel box, its letter and number labels,
        ''' and its borders.
        ''' </summary>
        Friend Class Cell
            Implements ICloneable

            Public Property RowIndex As Integer
            Public Property ColumnIndex As Integer
            Public Property Left As Integer
            Public Property Top As Integer
            Public Property Width As Integer
            Public Property Height As Integer
            Public Property LetterLabel As New XLabel
            Public Property NumberLabel As New XLabel
            Public Property Borders As New Borders

            Public Sub SetLocationLeft(ByVal left As Integer)
                Me.Left = left
                LetterLabel.Left = left + 2
                NumberLabel.Left = left
            End Sub

            Public Sub SetLocationTop(ByVal top As Integer)
                Me.Top = top
                LetterLabel.Top = top + 1
                NumberLabel.Top = top
            End Sub

            Friend Sub DrawBorders(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
                ' The cell box is scaled by zoom and shifted by the offsets, the same inputs its
                ' labels receive in Draw.
                Borders.Draw(graphics, zoom, Me.Left * zoom - offsetLeft, Me.Top * zoom - offsetTop, Me.Width * zoom, Me.Height * zoom)
            End Sub

            Public Function Clone() As Object Implements ICloneable.Clone
                ' The labels and borders are cloned as well, so restyling the copy leaves the
                ' original cell unchanged.
                Dim myCell As Cell = CType(Me.MemberwiseClone, Cell)
                myCell.LetterLabel = CType(LetterLabel.Clone, XLabel)
                myCell.NumberLabel = CType(NumberLabel.Clone, XLabel)
                myCell.Borders = CType(Borders.Clone, Borders)
                Return myCell
            End Function
        End Class

    End Class
End Namespace
