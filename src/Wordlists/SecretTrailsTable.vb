' Builds and draws a square letter grid in which a given word is laid along a trail of adjacent
' cells and every other cell gets a random filler letter. Build picks a neighbor table for the
' grid size and diagonal setting, then tries a random walk: PlaceFirstLetter chooses a start cell,
' PlaceNextLetter steps to an unvisited neighbor for each further letter, and on success PlaceWord
' marks the walked cells as key cells in word order before AddFillLetters fills the rest. Refresh
' must run next to give cells their size, font, colors and displayed Text; SetLocationLeft and
' SetLocationTop then position columns, rows and cells. Draw renders grid lines, the optional
' trail line through key cell centers, the letters and the right and bottom border, all scaled by
' zoom and shifted by the offsets.
Imports System.Collections.Generic
Imports System.Drawing.Drawing2D
Imports ZallaLor.VocabularyWF5.Wordlists.SecretTrailsItem
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists

    ''' <summary>
    ''' Owns one grid's columns, rows and cells, stored in row-major order so a cell's index is
    ''' rowIndex times the column count plus columnIndex; in a 6x6 grid, row 2 column 3 is cell 15.
    ''' Neighbor tables, key cells and the walk path all refer to cells by this index.
    ''' </summary>
    Public Class SecretTrailsTable

        ''' <summary>
        ''' One entry per vertical grid line; each Column draws the line at its own Left, so the
        ''' count also fixes how many cells a row holds.
        ''' </summary>
        Private m_columns As New TCollection(Of Column)
        ''' <summary>
        ''' One entry per horizontal grid line; each Row draws the line at its own Top.
        ''' </summary>
        Private m_rows As New TCollection(Of Row)
        ''' <summary>
        ''' Every cell of the grid in row-major order, so m_cells(i).Index equals i for cells
        ''' created by the builders.
        ''' </summary>
        Private m_cells As New TCollection(Of Cell)
        ''' <summary>
        ''' Cells of the hidden word in the order the word is spelled; Draw joins consecutive
        ''' entries with the trail line, so this order must match the walk.
        ''' </summary>
        Private m_keyCells As New TCollection(Of Cell)
        ''' <summary>
        ''' Side length of a square cell, set by Refresh and used by SetLocationLeft to space the
        ''' columns; it is zero until Refresh has run.
        ''' </summary>
        Private m_cellWidth As Integer
        Private m_currentColumn As Integer
        Private m_currentRow As Integer
        Private m_currentDirection As SecretTrailDirectionEnumeration
        Private m_previousDirection As SecretTrailDirectionEnumeration
        Private m_currentKeyCellIndex As Integer
        Private m_keyLineWidth As Integer
        Private m_keyColor As Color
        Private m_gridLineColor As Color
        Private m_gridLineWidth As Integer
        ''' <summary>
        ''' Cell indexes visited by the current placement attempt, one Integer per letter placed so
        ''' far; Build clears it before each attempt and PlaceWord reads it by letter position.
        ''' </summary>
        Private m_currentCellPath As New ArrayList
        ''' <summary>
        ''' Last cell added to the walk; PlaceNextLetter searches only among this cell's neighbors.
        ''' </summary>
        Private m_currentCell As Cell

        ''' <summary>
        ''' Width and Height are set by Refresh as the cell size times the column and row counts,
        ''' and Left and Top by the location methods; DrawBorder uses all four to place the outer
        ''' edges.
        ''' </summary>
        Public Property Width() As Integer
        Public Property Height() As Integer
        Public Property Left() As Integer
        Public Property Top() As Integer

        ''' <summary>
        ''' Builds a fresh grid for the word: one of the four grid builders creates the cells with
        ''' their neighbor lists, then up to 101 random walks are tried until every letter lands on
        ''' an unused adjacent cell. An empty word makes word.Substring(0, 1) throw before any walk
        ''' starts.
        ''' </summary>
        Friend Sub Build(ByVal word As String, ByVal allowDiagonal As Boolean, ByVal gridSize As String)
            ' All four collections are emptied first because the builders only append; calling
            ' Build twice without this would stack a second grid onto the first.
            m_columns.Clear()
            m_rows.Clear()
            m_cells.Clear()
            m_keyCells.Clear()

            ' Only "5x5" and "6x6" are matched; any other value runs no builder and leaves the
            ' collections empty.
            Select Case gridSize
                Case "5x5"
                    If allowDiagonal Then
                        Build5x5Maze()
                    Else
                        Build5x5MazeNoDiagonal()
                    End If
                Case "6x6"
                    If allowDiagonal Then
                        Build6x6Maze()
                    Else
                        Build6x6MazeNoDiagonal()
                    End If
            End Select

            ' attemptCount counts finished attempts; with Loop Until attemptCount > 100 the walk
            ' is tried at most 101 times, for attemptCount values 0 through 100.
            Dim attemptCount As Integer = 0
            Dim errorFlag As Boolean
            Do
                errorFlag = False
                ' Each attempt starts a new walk from scratch, so the path left by a failed
                ' attempt must not block cells in the next one.
                m_currentCellPath.Clear()
                ' The first letter decides the start cell; if no start is found the attempt counts
                ' as failed without trying the rest of the word.
                If Not PlaceFirstLetter(word.Substring(0, 1)) Then
                    errorFlag = True
                Else
                    ' Letters after the first are placed one step at a time from m_currentCell; a
                    ' failed letter sets errorFlag and the loop goes on with the next letter from
                    ' the same current cell.
                    For j As Integer = 1 To word.Length - 1
                        If Not PlaceNextLetter(word.Substring(j, 1)) Then
                            errorFlag = True
                        End If
                    Next
                    ' Only a walk in which every letter found a cell is written into the grid; on
                    ' a word of length n the path then holds exactly n indexes, one per letter.
                    If Not errorFlag Then
                        ' Exit Do leaves the retry loop right after the word is stored, so later
                        ' attempts cannot overwrite a successful walk.
                        PlaceWord(word)
                        Exit Do
                    End If
                End If
                attemptCount += 1
            Loop Until attemptCount > 100
            ' Runs whether or not a walk succeeded; when all attempts fail no cell is marked as a
            ' key, so every cell receives a filler letter.
            AddFillLetters()
        End Sub

        ''' <summary>
        ''' Creates a 4x4 grid with diagonal moves: 16 cells, where corners have 3 neighbors, edge
        ''' cells 5 and inner cells 8. Cell 5 (row 1, column 1) lists 0, 1, 2, 4, 6, 8, 9 and 10,
        ''' which are all cells one step away in any direction.
        ''' </summary>
        Private Sub Build4x4Maze()
            Dim column As Column
            Dim row As Row
            Dim columnsCount As Integer = 4
            Dim rowsCount As Integer = 4
            ' Columns and rows are created before the cells because the cell loop takes its bounds
            ' from m_rows.Count and m_columns.Count.
            For i As Integer = 0 To columnsCount - 1
                column = New Column
                m_columns.Add(column)
            Next
            For i As Integer = 0 To rowsCount - 1
                row = New Row
                m_rows.Add(row)
            Next
            Dim index As Integer
            Dim cell As Cell
            ' Rows form the outer loop and columns the inner one, which yields the row-major
            ' numbering that every neighbor table below assumes.
            For rowIndex As Integer = 0 To m_rows.Count - 1
                For columnIndex As Integer = 0 To m_columns.Count - 1
                    cell = New Cell
                    cell.RowIndex = rowIndex
                    cell.ColumnIndex = columnIndex
                    cell.Index = index
                    ' The neighbor table is fixed per index; the order of entries inside a list
                    ' does not matter to the walk, since PlaceNextLetter shuffles the positions
                    ' before trying them.
                    Select Case index
                        Case 0
                            cell.Neighbors.AddRange(New Integer() {1, 4, 5})
                        Case 1
                            cell.Neighbors.AddRange(New Integer() {0, 4, 5, 6, 2})
                        Case 2
                            cell.Neighbors.AddRange(New Integer() {1, 5, 6, 7, 3})
                        Case 3
                            cell.Neighbors.AddRange(New Integer() {2, 6, 7})
                        Case 4
                            cell.Neighbors.AddRange(New Integer() {0, 1, 5, 9, 8})
                        Case 5
                            cell.Neighbors.AddRange(New Integer() {0, 4, 8, 9, 10, 6, 2, 1})
                        Case 6
                            cell.Neighbors.AddRange(New Integer() {1, 5, 9, 10, 11, 7, 3, 2})
                        Case 7
                            cell.Neighbors.AddRange(New Integer() {3, 2, 6, 10, 11})
                        Case 8
                            cell.Neighbors.AddRange(New Integer() {4, 5, 9, 13, 12})
                        Case 9
                            cell.Neighbors.AddRange(New Integer() {4, 8, 12, 13, 14, 10, 6, 5})
                        Case 10
                            cell.Neighbors.AddRange(New Integer() {5, 9, 13, 14, 15, 11, 7, 6})
                        Case 11
                            cell.Neighbors.AddRange(New Integer() {7, 6, 10, 14, 15})
                        Case 12
                            cell.Neighbors.AddRange(New Integer() {8, 9, 13})
                        Case 13
                            cell.Neighbors.AddRange(New Integer() {12, 8, 9, 10, 14})
                        Case 14
                            cell.Neighbors.AddRange(New Integer() {13, 9, 10, 11, 15})
                        Case 15
                            cell.Neighbors.AddRange(New Integer() {14, 10, 11})

                    End Select
                    m_cells.Add(cell)
                    index += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' Creates a 4x4 grid with only horizontal and vertical moves: each cell lists the cells
        ''' directly left, right, above and below that exist. Cell 6 (row 1, column 2) lists 5, 7, 2
        ''' and 10; corner cell 0 lists only 1 and 4.
        ''' </summary>
        Private Sub Build4x4MazeNoDiagonal()
            Dim column As Column
            Dim row As Row
            Dim columnsCount As Integer = 4
            Dim rowsCount As Integer = 4
            For i As Integer = 0 To columnsCount - 1
                column = New Column
                m_columns.Add(column)
            Next
            For i As Integer = 0 To rowsCount - 1
                row = New Row
                m_rows.Add(row)
            Next
            Dim index As Integer
            Dim cell As Cell
            ' Same row-major loop as the other builders, so index = rowIndex * 4 + columnIndex;
            ' cell 9 is row 2, column 1.
            For rowIndex As Integer = 0 To m_rows.Count - 1
                For columnIndex As Integer = 0 To m_columns.Count - 1
                    cell = New Cell
                    cell.RowIndex = rowIndex
                    cell.ColumnIndex = columnIndex
                    cell.Index = index
                    Select Case index
                        Case 0
                            cell.Neighbors.AddRange(New Integer() {1, 4})
                        Case 1
                            cell.Neighbors.AddRange(New Integer() {0, 5, 2})
                        Case 2
                            cell.Neighbors.AddRange(New Integer() {1, 6, 3})
                        Case 3
                            cell.Neighbors.AddRange(New Integer() {2, 7})
                        Case 4
                            cell.Neighbors.AddRange(New Integer() {0, 5, 8})
                        Case 5
                            cell.Neighbors.AddRange(New Integer() {4, 9, 6, 1})
                        Case 6
                            cell.Neighbors.AddRange(New Integer() {5, 10, 7, 2})
                        Case 7
                            cell.Neighbors.AddRange(New Integer() {3, 6, 11})
                        Case 8
                            cell.Neighbors.AddRange(New Integer() {4, 9, 12})
                        Case 9
                            cell.Neighbors.AddRange(New Integer() {8, 13, 10, 5})
                        Case 10
                            cell.Neighbors.AddRange(New Integer() {9, 14, 11, 6})
                        Case 11
                            cell.Neighbors.AddRange(New Integer() {7, 10, 15})
                        Case 12
                            cell.Neighbors.AddRange(New Integer() {8, 13})
                        Case 13
                            cell.Neighbors.AddRange(New Integer() {12, 9, 14})
                        Case 14
                            cell.Neighbors.AddRange(New Integer() {13, 10, 15})
                        Case 15
                            cell.Neighbors.AddRange(New Integer() {14, 11})

                    End Select
                    m_cells.Add(cell)
                    index += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' Creates a 5x5 grid without diagonal moves: corners have 2 neighbors, edge cells 3 and
        ''' inner cells 4. Cell 12 sits in the middle at row 2, column 2 and lists 7 above, 17
        ''' below, 11 to the left and 13 to the right.
        ''' </summary>
        Private Sub Build5x5MazeNoDiagonal()
            Dim column As Column
            Dim row As Row
            Dim columnsCount As Integer = 5
            Dim rowsCount As Integer = 5
            For i As Integer = 0 To columnsCount - 1
                column = New Column
                m_columns.Add(column)
            Next
            For i As Integer = 0 To rowsCount - 1
                row = New Row
                m_rows.Add(row)
            Next
            Dim index As Integer
            Dim cell As Cell
            ' With five columns, moving one row down adds 5 to the index and one column right adds
            ' 1, which is how each listed neighbor is reached.
            For rowIndex As Integer = 0 To m_rows.Count - 1
                For columnIndex As Integer = 0 To m_columns.Count - 1
                    cell = New Cell
                    cell.RowIndex = rowIndex
                    cell.ColumnIndex = columnIndex
                    cell.Index = index
                    ' Edge checks are written out per index rather than computed; cell 10 starts
                    ' row 2, so it lists 5, 15 and 11 but nothing to its left.
                    Select Case index
                        Case 0
                            cell.Neighbors.AddRange(New Integer() {1, 5})
                        Case 1
                            cell.Neighbors.AddRange(New Integer() {0, 6, 2})
                        Case 2
                            cell.Neighbors.AddRange(New Integer() {1, 7, 3})
                        Case 3
                            cell.Neighbors.AddRange(New Integer() {2, 8, 4})
                        Case 4
                            cell.Neighbors.AddRange(New Integer() {3, 9})
                        Case 5
                            cell.Neighbors.AddRange(New Integer() {0, 6, 10})
                        Case 6
                            cell.Neighbors.AddRange(New Integer() {1, 5, 7, 11})
                        Case 7
                            cell.Neighbors.AddRange(New Integer() {2, 6, 8, 12})
                        Case 8
                            cell.Neighbors.AddRange(New Integer() {3, 7, 9, 13})
                        Case 9
                            cell.Neighbors.AddRange(New Integer() {4, 8, 14})
                        Case 10
                            cell.Neighbors.AddRange(New Integer() {5, 11, 15})
                        Case 11
                            cell.Neighbors.AddRange(New Integer() {6, 10, 12, 16})
                        Case 12
                            cell.Neighbors.AddRange(New Integer() {7, 11, 13, 17})
                        Case 13
                            cell.Neighbors.AddRange(New Integer() {8, 12, 14, 18})
                        Case 14
                            cell.Neighbors.AddRange(New Integer() {9, 13, 19})
                        Case 15
                            cell.Neighbors.AddRange(New Integer() {10, 16, 20})
                        Case 16
                            cell.Neighbors.AddRange(New Integer() {11, 15, 17, 21})
                        Case 17
                            cell.Neighbors.AddRange(New Integer() {12, 16, 18, 22})
                        Case 18
                            cell.Neighbors.AddRange(New Integer() {13, 17, 19, 23})
                        Case 19
                            cell.Neighbors.AddRange(New Integer() {14, 18, 24})
                        Case 20
                            cell.Neighbors.AddRange(New Integer() {15, 21})
                        Case 21
                            cell.Neighbors.AddRange(New Integer() {20, 16, 22})
                        Case 22
                            cell.Neighbors.AddRange(New Integer() {21, 17, 23})
                        Case 23
                            cell.Neighbors.AddRange(New Integer() {22, 18, 24})
                        Case 24
                            cell.Neighbors.AddRange(New Integer() {19, 23})

                    End Select
                    m_cells.Add(cell)
                    index += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' Creates a 5x5 grid that also allows diagonal moves: corners have 3 neighbors, edge cells
        ''' 5 and inner cells 8. Cell 12 lists 7, 11, 13 and 17 straight across plus 6, 8, 16 and 18
        ''' diagonally.
        ''' </summary>
        Private Sub Build5x5Maze()
            Dim column As Column
            Dim row As Row
            Dim columnsCount As Integer = 5
            Dim rowsCount As Integer = 5
            For i As Integer = 0 To columnsCount - 1
                column = New Column
                m_columns.Add(column)
            Next
            For i As Integer = 0 To rowsCount - 1
                row = New Row
                m_rows.Add(row)
            Next
            Dim index As Integer
            Dim cell As Cell
            For rowIndex As Integer = 0 To m_rows.Count - 1
                For columnIndex As Integer = 0 To m_columns.Count - 1
                    cell = New Cell
                    cell.RowIndex = rowIndex
                    cell.ColumnIndex = columnIndex
                    cell.Index = index
                    ' Each list here names the straight neighbors first and the diagonal ones
                    ' after; cell 0 lists 1 and 5, then 6, its only diagonal.
                    Select Case index
                        Case 0
                            cell.Neighbors.AddRange(New Integer() {1, 5, 6})
                        Case 1
                            cell.Neighbors.AddRange(New Integer() {0, 6, 2, 5, 7})
                        Case 2
                            cell.Neighbors.AddRange(New Integer() {1, 7, 3, 6, 8})
                        Case 3
                            cell.Neighbors.AddRange(New Integer() {2, 8, 4, 7, 9})
                        Case 4
                            cell.Neighbors.AddRange(New Integer() {3, 9, 8})
                        Case 5
                            cell.Neighbors.AddRange(New Integer() {0, 1, 6, 10, 11})
                        Case 6
                            cell.Neighbors.AddRange(New Integer() {1, 5, 7, 11, 0, 2, 10, 12})
                        Case 7
                            cell.Neighbors.AddRange(New Integer() {2, 6, 8, 12, 1, 3, 11, 13})
                        Case 8
                            cell.Neighbors.AddRange(New Integer() {3, 7, 9, 13, 2, 4, 12, 14})
                        Case 9
                            cell.Neighbors.AddRange(New Integer() {4, 8, 14, 3, 13})
                        Case 10
                            cell.Neighbors.AddRange(New Integer() {5, 11, 15, 6, 16})
                        Case 11
                            cell.Neighbors.AddRange(New Integer() {6, 10, 12, 16, 5, 7, 15, 17})
                        Case 12
                            cell.Neighbors.AddRange(New Integer() {7, 11, 13, 17, 6, 8, 16, 18})
                        Case 13
                            cell.Neighbors.AddRange(New Integer() {8, 12, 14, 18, 7, 9, 17, 19})
                        Case 14
                            cell.Neighbors.AddRange(New Integer() {9, 13, 19, 8, 18})
                        Case 15
                            cell.Neighbors.AddRange(New Integer() {10, 16, 20, 11, 21})
                        Case 16
                            cell.Neighbors.AddRange(New Integer() {11, 15, 17, 21, 10, 12, 20, 22})
                        Case 17
                            cell.Neighbors.AddRange(New Integer() {12, 16, 18, 22, 11, 13, 21, 23})
                        Case 18
                            cell.Neighbors.AddRange(New Integer() {13, 17, 19, 23, 12, 14, 22, 24})
                        Case 19
                            cell.Neighbors.AddRange(New Integer() {14, 18, 24, 13, 23})
                        Case 20
                            cell.Neighbors.AddRange(New Integer() {15, 21, 16})
                        Case 21
                            cell.Neighbors.AddRange(New Integer() {20, 16, 22, 15, 17})
                        Case 22
                            cell.Neighbors.AddRange(New Integer() {21, 17, 23, 16, 18})
                        Case 23
                            cell.Neighbors.AddRange(New Integer() {22, 18, 24, 17, 19})
                        Case 24
                            cell.Neighbors.AddRange(New Integer() {19, 23, 18})

                    End Select
                    m_cells.Add(cell)
                    index += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' Creates a 6x6 grid with diagonal moves, 36 cells numbered row-major so a step down adds
        ''' 6. Inner cell 14 (row 2, column 2) lists 7, 8, 9, 13, 15, 19, 20 and 21.
        ''' </summary>
        Private Sub Build6x6Maze()
            Dim column As Column
            Dim row As Row
            Dim columnsCount As Integer = 6
            Dim rowsCount As Integer = 6
            For i As Integer = 0 To columnsCount - 1
                column = New Column
                m_columns.Add(column)
            Next
            For i As Integer = 0 To rowsCount - 1
                row = New Row
                m_rows.Add(row)
            Next
            Dim index As Integer
            Dim cell As Cell
            ' The 6x6 tables assume six columns; the cell loop produces indexes 0 through 35 in
            ' the same order the Select Case expects.
            For rowIndex As Integer = 0 To m_rows.Count - 1
                For columnIndex As Integer = 0 To m_columns.Count - 1
                    cell = New Cell
                    cell.RowIndex = rowIndex
                    cell.ColumnIndex = columnIndex
                    cell.Index = index
                    ' Corner cell 35 (row 5, column 5) lists 28, 29 and 34, the three cells
                    ' touching it above, to the left and diagonally.
                    Select Case index
                        Case 0
                            cell.Neighbors.AddRange(New Integer() {1, 6, 7})
                        Case 1
                            cell.Neighbors.AddRange(New Integer() {0, 6, 7, 8, 2})
                        Case 2
                            cell.Neighbors.AddRange(New Integer() {1, 7, 8, 9, 3})
                        Case 3
                            cell.Neighbors.AddRange(New Integer() {2, 8, 9, 10, 4})
                        Case 4
                            cell.Neighbors.AddRange(New Integer() {3, 9, 10, 11, 5})
                        Case 5
                            cell.Neighbors.AddRange(New Integer() {4, 10, 11})
                        Case 6
                            cell.Neighbors.AddRange(New Integer() {0, 1, 7, 13, 12})
                        Case 7
                            cell.Neighbors.AddRange(New Integer() {0, 6, 12, 13, 14, 8, 2, 1})
                        Case 8
                            cell.Neighbors.AddRange(New Integer() {1, 7, 13, 14, 15, 9, 3, 2})
                        Case 9
                            cell.Neighbors.AddRange(New Integer() {2, 8, 14, 15, 16, 10, 4, 3})
                        Case 10
                            cell.Neighbors.AddRange(New Integer() {3, 9, 15, 16, 17, 11, 5, 4})
                        Case 11
                            cell.Neighbors.AddRange(New Integer() {5, 4, 10, 16, 17})
                        Case 12
                            cell.Neighbors.AddRange(New Integer() {6, 7, 13, 19, 18})
                        Case 13
                            cell.Neighbors.AddRange(New Integer() {6, 12, 18, 19, 20, 14, 8, 7})
                        Case 14
                            cell.Neighbors.AddRange(New Integer() {7, 13, 19, 20, 21, 15, 9, 8})
                        Case 15
                            cell.Neighbors.AddRange(New Integer() {8, 14, 20, 21, 22, 16, 10, 9})
                        Case 16
                            cell.Neighbors.AddRange(New Integer() {9, 15, 21, 22, 23, 17, 11, 10})
                        Case 17
                            cell.Neighbors.AddRange(New Integer() {11, 10, 16, 22, 23})
                        Case 18
                            cell.Neighbors.AddRange(New Integer() {12, 13, 19, 25, 24})
                        Case 19
                            cell.Neighbors.AddRange(New Integer() {12, 18, 24, 25, 26, 20, 14, 13})
                        Case 20
                            cell.Neighbors.AddRange(New Integer() {13, 19, 25, 26, 27, 21, 15, 14})
                        Case 21
                            cell.Neighbors.AddRange(New Integer() {14, 20, 26, 27, 28, 22, 16, 15})
                        Case 22
                            cell.Neighbors.AddRange(New Integer() {15, 21, 27, 28, 29, 23, 17, 16})
                        Case 23
                            cell.Neighbors.AddRange(New Integer() {17, 16, 22, 28, 29})
                        Case 24
                            cell.Neighbors.AddRange(New Integer() {18, 19, 25, 31, 30})
                        Case 25
                            cell.Neighbors.AddRange(New Integer() {18, 24, 30, 31, 32, 26, 20, 19})
                        Case 26
                            cell.Neighbors.AddRange(New Integer() {19, 25, 31, 32, 33, 27, 21, 20})
                        Case 27
                            cell.Neighbors.AddRange(New Integer() {20, 26, 32, 33, 34, 28, 22, 21})
                        Case 28
                            cell.Neighbors.AddRange(New Integer() {21, 27, 33, 34, 35, 29, 23, 22})
                        Case 29
                            cell.Neighbors.AddRange(New Integer() {23, 22, 28, 34, 35})
                        Case 30
                            cell.Neighbors.AddRange(New Integer() {24, 25, 31})
                        Case 31
                            cell.Neighbors.AddRange(New Integer() {30, 24, 25, 26, 32})
                        Case 32
                            cell.Neighbors.AddRange(New Integer() {31, 25, 26, 27, 33})
                        Case 33
                            cell.Neighbors.AddRange(New Integer() {32, 26, 27, 28, 34})
                        Case 34
                            cell.Neighbors.AddRange(New Integer() {33, 27, 28, 29, 35})
                        Case 35
                            cell.Neighbors.AddRange(New Integer() {29, 28, 34})
                    End Select
                    m_cells.Add(cell)
                    index += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' Creates a 6x6 grid with only horizontal and vertical moves: corners have 2 neighbors,
        ''' edge cells 3 and inner cells 4. Cell 21 (row 3, column 3) lists 20 and 22 beside it and
        ''' 15 and 27 above and below.
        ''' </summary>
        Private Sub Build6x6MazeNoDiagonal()
            Dim column As Column
            Dim row As Row
            Dim columnsCount As Integer = 6
            Dim rowsCount As Integer = 6
            For i As Integer = 0 To columnsCount - 1
                column = New Column
                m_columns.Add(column)
            Next
            For i As Integer = 0 To rowsCount - 1
                row = New Row
                m_rows.Add(row)
            Next
            Dim index As Integer
            Dim cell As Cell
            For rowIndex As Integer = 0 To m_rows.Count - 1
                For columnIndex As Integer = 0 To m_columns.Count - 1
                    cell = New Cell
                    cell.RowIndex = rowIndex
                    cell.ColumnIndex = columnIndex
                    cell.Index = index
                    ' Right-edge cells such as 11 list 5, 10 and 17 and no cell to their right,
                    ' since index 12 already begins the next row.
                    Select Case index
                        Case 0
                            cell.Neighbors.AddRange(New Integer() {1, 6})
                        Case 1
                            cell.Neighbors.AddRange(New Integer() {0, 7, 2})
                        Case 2
                            cell.Neighbors.AddRange(New Integer() {1, 8, 3})
                        Case 3
                            cell.Neighbors.AddRange(New Integer() {2, 9, 4})
                        Case 4
                            cell.Neighbors.AddRange(New Integer() {3, 10, 5})
                        Case 5
                            cell.Neighbors.AddRange(New Integer() {4, 11})
                        Case 6
                            cell.Neighbors.AddRange(New Integer() {0, 7, 12})
                        Case 7
                            cell.Neighbors.AddRange(New Integer() {6, 13, 8, 1})
                        Case 8
                            cell.Neighbors.AddRange(New Integer() {7, 14, 9, 2})
                        Case 9
                            cell.Neighbors.AddRange(New Integer() {8, 15, 10, 3})
                        Case 10
                            cell.Neighbors.AddRange(New Integer() {9, 16, 11, 4})
                        Case 11
                            cell.Neighbors.AddRange(New Integer() {5, 10, 17})
                        Case 12
                            cell.Neighbors.AddRange(New Integer() {6, 13, 18})
                        Case 13
                            cell.Neighbors.AddRange(New Integer() {12, 19, 14, 7})
                        Case 14
                            cell.Neighbors.AddRange(New Integer() {13, 20, 15, 8})
                        Case 15
                            cell.Neighbors.AddRange(New Integer() {14, 21, 16, 9})
                        Case 16
                            cell.Neighbors.AddRange(New Integer() {15, 22, 17, 10})
                        Case 17
                            cell.Neighbors.AddRange(New Integer() {11, 16, 23})
                        Case 18
                            cell.Neighbors.AddRange(New Integer() {12, 19, 24})
                        Case 19
                            cell.Neighbors.AddRange(New Integer() {18, 25, 20, 13})
                        Case 20
                            cell.Neighbors.AddRange(New Integer() {19, 26, 21, 14})
                        Case 21
                            cell.Neighbors.AddRange(New Integer() {20, 27, 22, 15})
                        Case 22
                            cell.Neighbors.AddRange(New Integer() {21, 28, 23, 16})
                        Case 23
                            cell.Neighbors.AddRange(New Integer() {17, 22, 29})
                        Case 24
                            cell.Neighbors.AddRange(New Integer() {18, 25, 30})
                        Case 25
                            cell.Neighbors.AddRange(New Integer() {24, 31, 26, 19})
                        Case 26
                            cell.Neighbors.AddRange(New Integer() {25, 32, 27, 20})
                        Case 27
                            cell.Neighbors.AddRange(New Integer() {26, 33, 28, 21})
                        Case 28
                            cell.Neighbors.AddRange(New Integer() {27, 34, 29, 22})
                        Case 29
                            cell.Neighbors.AddRange(New Integer() {23, 28, 35})
                        Case 30
                            cell.Neighbors.AddRange(New Integer() {24, 31})
                        Case 31
                            cell.Neighbors.AddRange(New Integer() {30, 25, 32})
                        Case 32
                            cell.Neighbors.AddRange(New Integer() {31, 26, 33})
                        Case 33
                            cell.Neighbors.AddRange(New Integer() {32, 27, 34})
                        Case 34
                            cell.Neighbors.AddRange(New Integer() {33, 28, 35})
                        Case 35
                            cell.Neighbors.AddRange(New Integer() {29, 34})
                    End Select
                    m_cells.Add(cell)
                    index += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' Chooses the start of the walk from a random order of 16 integers and takes the first
        ''' candidate whose Text is empty or already equals the letter. It records that cell as the
        ''' first path entry and as m_currentCell, and returns False only if no candidate qualifies.
        ''' </summary>
        Private Function PlaceFirstLetter(ByVal character As String) As Boolean
            Dim result As Boolean
            Dim cellIndex As Integer
            ' The random order is taken from Utilities.GetRandomizedIntegers, and the loop below
            ' reads exactly its first 16 entries as cell indexes.
            Dim cellIndexRandomized As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(16)
            For i As Integer = 0 To 15
                cellIndex = cellIndexRandomized(i)
                ' During Build the cells are freshly created and only OriginalText is written, so
                ' Text is still empty here and the first candidate tried is accepted.
                If m_cells(cellIndex).Text = String.Empty OrElse m_cells(cellIndex).Text = character Then
                    m_currentCellPath.Add(cellIndex)
                    m_currentCell = m_cells(cellIndex)
                    result = True
                    Exit For
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' Extends the walk by one letter: it tries the current cell's neighbors in random order,
        ''' skips any cell already on the path and takes the first whose Text is empty or equals the
        ''' letter. It returns False when every neighbor is already on the path, leaving the path
        ''' and m_currentCell unchanged.
        ''' </summary>
        Private Function PlaceNextLetter(ByVal character As String) As Boolean
            Dim result As Boolean
            Dim cellIndex As Integer
            ' The shuffle covers positions within the Neighbors list, not cell indexes; with
            ' Neighbors {1, 5, 6} and an order of {2, 0, 1}, the cells tried are 6, then 1, then
            ' 5.
            Dim cellIndexRandomized As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(m_currentCell.Neighbors.Count)
            For i As Integer = 0 To m_currentCell.Neighbors.Count - 1
                cellIndex = CInt(m_currentCell.Neighbors(cellIndexRandomized(i)))
                ' Skipping visited cells keeps the trail from crossing itself, so each cell holds
                ' at most one letter of the word and the key line visits each cell once.
                If Not IsCellUsed(cellIndex) Then
                    If m_cells(cellIndex).Text = String.Empty OrElse m_cells(cellIndex).Text = character Then
                        m_currentCellPath.Add(cellIndex)
                        m_currentCell = m_cells(cellIndex)
                        result = True
                        Exit For
                    End If
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' Linear scan of the current path; a walk holds at most one entry per letter, so the cost
        ''' grows with word length, not grid size.
        ''' </summary>
        Private Function IsCellUsed(ByVal cellIndex As Integer) As Boolean
            For j As Integer = 0 To m_currentCellPath.Count - 1
                If CInt(m_currentCellPath(j)) = cellIndex Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Writes a successful walk into the grid: letter i goes into the cell at path position i,
        ''' which is marked as a key and appended to m_keyCells. The path must hold at least as many
        ''' entries as the word has letters, which Build guarantees by calling this only after every
        ''' letter was placed.
        ''' </summary>
        Private Sub PlaceWord(ByVal word As String)
            For i As Integer = 0 To word.Length - 1
                If i = 0 Then
                    ' Only the cell at path position 0 gets IsFirstLetter, which Cell.Draw uses to
                    ' circle the start of the trail when ShowFirstLetter is on.
                    m_cells(CInt(m_currentCellPath(i))).IsFirstLetter = True
                End If
                ' Letters go into OriginalText rather than Text; Refresh later derives the
                ' displayed Text from it with the chosen letter case.
                m_cells(CInt(m_currentCellPath(i))).OriginalText = word.Substring(i, 1)
                m_cells(CInt(m_currentCellPath(i))).IsKey = True
                ' Appending in path order keeps m_keyCells in spelling order, which Draw relies on
                ' when it joins cell i to cell i + 1.
                m_keyCells.Add(m_cells(CInt(m_currentCellPath(i))))
                m_currentKeyCellIndex += 1
            Next
        End Sub

        ''' <summary>
        ''' Gives every cell that is not part of the word one random filler letter from the allowed
        ''' alphabet, writing it to OriginalText so Refresh can apply the letter case later.
        ''' </summary>
        Private Sub AddFillLetters()
            Dim allowedLetters As Char()
            ' A language script longer than 10 characters replaces the default alphabet; it is
            ' lowercased with the current culture so fillers match the lowercase default before
            ' Refresh changes the case.
            If FormWorkspace.AppSettings.LangScript.Length > 10 Then
                allowedLetters = FormWorkspace.AppSettings.LangScript.ToLower(System.Globalization.CultureInfo.CurrentCulture).ToCharArray
            Else
                allowedLetters = "abcdefghijklmnopqrstuvwxyz".ToCharArray
            End If
            Dim index As Integer
            For i As Integer = 0 To m_cells.Count - 1
                If Not m_cells(i).IsKey Then
                    ' The random value is used directly as an index into allowedLetters, so it has
                    ' to fall between 0 and allowedLetters.Length - 1.
                    index = Utilities.GetNewRandom(allowedLetters.Length)
                    m_cells(i).OriginalText = CStr(allowedLetters(index))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Applies layout and style to the whole grid: it stores the key and grid line settings for
        ''' Draw, sizes the table from squareSize and pushes sizes, grid line style, font, colors
        ''' and text case to every column, row and cell. It must run after Build, because it reads
        ''' OriginalText, and before the location methods, which rely on m_cellWidth and Height.
        ''' </summary>
        Public Sub Refresh(ByVal myFont As Font, ByVal color As Color, ByVal keyColor As Color, ByVal squareSize As Integer, ByVal textCase As Integer, ByVal keylineWidth As Integer, ByVal showFirstLetter As Boolean, ByVal gridLineColor As Color, ByVal gridLineWidth As Integer)
            m_keyColor = keyColor
            m_keyLineWidth = keylineWidth
            m_gridLineColor = gridLineColor
            m_gridLineWidth = gridLineWidth
            m_cellWidth = squareSize
            ' Height and Width follow from the cell size and counts; with squareSize 40 on a 5x5
            ' grid both come out at 200.
            Height = m_cellWidth * m_rows.Count
            Width = m_cellWidth * m_columns.Count
            ' Each column line spans the full table height and each row line the full width, so
            ' the grid lines reach the outer border.
            For Each column As Column In m_columns
                column.Height = Height
                column.GridLineColor = gridLineColor
                column.GridLineWidth = gridLineWidth
            Next
            For Each row As Row In m_rows
                row.Width = Width
                row.GridLineColor = gridLineColor
                row.GridLineWidth = gridLineWidth
            Next
            For Each cell As Cell In m_cells
                cell.Width = m_cellWidth
                cell.Height = m_cellWidth
                ' Font and colors are stored on each cell; Cell.Draw builds its zoomed font from
                ' this Font, so it must be set before any Draw call.
                cell.Refresh(myFont, color, keyColor)
                ' Text is rebuilt from OriginalText each time, so changing the case and calling
                ' Refresh again does not lose the original letters.
                cell.Text = StringUtilities.ChangeTextCase(cell.OriginalText, textCase)
                cell.ShowFirstLetter = showFirstLetter
            Next
        End Sub

        ''' <summary>
        ''' Counts straight lines of the grid whose letters read as an unwanted word: each column is
        ''' read top to bottom and each row left to right, and each joined string goes to
        ''' Utilities.IsBadWord. It reads the displayed Text, so it gives meaningful results only
        ''' after Refresh has filled it in.
        ''' </summary>
        Public Function BadWordCheck() As Integer
            Dim word As String = String.Empty
            Dim badWordCount As Integer
            Dim index As Integer
            ' check vertical
            For i As Integer = 0 To m_columns.Count - 1
                word = String.Empty
                For j As Integer = 0 To m_rows.Count - 1
                    ' Row-major lookup for column i, row j; on a 5x5 grid, column 2 of row 3 is
                    ' cell 5 * 3 + 2 = 17.
                    index = (m_columns.Count * j) + i
                    word &= m_cells(index).Text
                Next
                ' An empty string, as when all cells in the line still have empty Text, is not
                ' passed on for checking.
                If word <> String.Empty Then
                    If Utilities.IsBadWord(word, True) Then
                        badWordCount += 1
                    End If
                End If
            Next
            ' check horizontal
            For i As Integer = 0 To m_rows.Count - 1
                word = String.Empty
                For j As Integer = 0 To m_columns.Count - 1
                    ' Row i occupies the indexes from m_columns.Count * i upward; on a 5x5 grid
                    ' row 3 reads cells 15 to 19.
                    index = (m_columns.Count * i) + j
                    word &= m_cells(index).Text
                Next
                If word <> String.Empty Then
                    If Utilities.IsBadWord(word, True) Then
                        badWordCount += 1
                    End If
                End If
            Next
            ' The result is a count of offending rows and columns, not of individual words; zero
            ' means none matched.
            Return badWordCount
        End Function

        ''' <summary>
        ''' Updates only the stored key color on each cell; the change shows on the next Draw, and
        ''' the trail line keeps using m_keyColor, which only Refresh sets.
        ''' </summary>
        Public Sub RefreshKeyColor(ByVal keyColor As Color)
            For Each cell As Cell In m_cells
                cell.RefreshKeyColor(keyColor)
            Next
        End Sub

        ''' <summary>
        ''' Places the table at a new left edge: column k goes to left + k * m_cellWidth, every row
        ''' starts at the table's left edge and each cell takes the Left of its own column. With
        ''' left 100 and cells 40 wide, columns sit at 100, 140, 180 and so on; before Refresh
        ''' m_cellWidth is 0 and all columns share one left edge.
        ''' </summary>
        Public Sub SetLocationLeft(ByVal left As Integer)
            Me.Left = left
            Dim newLeft As Integer = Me.Left
            For Each column As Column In m_columns
                column.SetLocationLeft(newLeft)
                newLeft = newLeft + m_cellWidth
            Next
            For Each row As Row In m_rows
                row.SetLocationLeft(Me.Left)
            Next
            ' Cells are placed after the columns because each cell copies its column's freshly set
            ' Left.
            For Each cell As Cell In m_cells
                cell.SetLocationLeft(m_columns(cell.ColumnIndex).Left)
            Next
        End Sub

        ''' <summary>
        ''' Places the table at a new top edge: every column starts at the table's top, row k goes
        ''' to top + k * cell height, and each cell takes the Top of its own row.
        ''' </summary>
        Public Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            For Each column As Column In m_columns
                column.SetLocationTop(Me.Top)
            Next
            Dim squareHeight As Integer
            ' Integer division by zero raises DivideByZeroException; with no rows squareHeight
            ' stays 0 and, since the row and cell loops then have nothing to visit, nothing else
            ' is placed.
            Try
                squareHeight = Height \ m_rows.Count
            Catch ex As DivideByZeroException
            End Try
            ' With Height 200 and 5 rows the step is 40, so rows sit at top, top + 40, top + 80
            ' and so on.
            Dim newTop As Integer = Me.Top
            For Each row As Row In m_rows
                row.SetLocationTop(newTop)
                newTop = newTop + squareHeight
            Next
            For Each cell As Cell In m_cells
                cell.SetLocationTop(m_rows(cell.RowIndex).Top)
            Next
        End Sub

        ''' <summary>
        ''' Moves the whole table sideways by the same amount for the table, every column, row and
        ''' cell, keeping their relative spacing; unlike SetLocationLeft it does not use
        ''' m_cellWidth.
        ''' </summary>
        Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
            For Each column As Column In m_columns
                column.AdjustLocationLeft(leftAdjustment)
            Next
            For Each row As Row In m_rows
                row.AdjustLocationLeft(leftAdjustment)
            Next
            For Each cell As Cell In m_cells
                cell.AdjustLocationLeft(leftAdjustment)
            Next
        End Sub

        ''' <summary>
        ''' Moves the table, every column, row and cell down by the same amount, so the grid keeps
        ''' its shape and only its vertical position changes.
        ''' </summary>
        Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
            For Each column As Column In m_columns
                column.AdjustLocationTop(topAdjustment)
            Next
            For Each row As Row In m_rows
                row.AdjustLocationTop(topAdjustment)
            Next
            For Each cell As Cell In m_cells
                cell.AdjustLocationTop(topAdjustment)
            Next
        End Sub

        ''' <summary>
        ''' Changes only the normal letter color; key letters drawn with drawKey set use KeyColor
        ''' instead, and the new color shows on the next Draw.
        ''' </summary>
        Public Sub ApplyFontColorChange(ByVal newColor As Color)
            For Each cell As Cell In m_cells
                cell.Color = newColor
            Next
        End Sub

        ''' <summary>
        ''' Draws the grid on a Graphics surface in a fixed order: column lines, row lines, the
        ''' trail line when drawKey is set, the letters and finally the right and bottom border.
        ''' Every coordinate is scaled by zoom and then shifted by the offsets, so the same table
        ''' can be drawn at any size and scroll position.
        ''' </summary>
        Friend Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            For Each column As Column In m_columns
                column.Draw(graphics, offsetLeft, offsetTop, zoom)
            Next

            For Each row As Row In m_rows
                row.Draw(graphics, offsetLeft, offsetTop, zoom)
            Next

            ' The trail is drawn before the letters, so letters are painted on top of the line
            ' where they overlap.
            If drawKey Then
                Dim PenKey As Pen = Nothing
                Try
                    Dim x1 As Single
                    Dim x2 As Single
                    Dim y1 As Single
                    Dim y2 As Single
                    ' The key line width scales with zoom so the trail keeps its proportion to the
                    ' cells; width 3 at zoom 2 gives a 6-unit pen.
                    Dim lineWidth As Single = m_keyLineWidth * zoom
                    PenKey = New Pen(m_keyColor, lineWidth)
                    ' A one-letter word has no second cell to join, so a short horizontal dash 12
                    ' units long in table units is drawn through its center; a center at x 60
                    ' gives a dash from 54 to 66 before zoom.
                    If m_keyCells.Count = 1 Then
                        x1 = (m_cells(m_keyCells(0).Index).GetCenterX - 6) * zoom - offsetLeft
                        y1 = (m_cells(m_keyCells(0).Index).GetCenterY * zoom - offsetTop)
                        x2 = (m_cells(m_keyCells(0).Index).GetCenterX + 6) * zoom - offsetLeft
                        y2 = (m_cells(m_keyCells(0).Index).GetCenterY * zoom - offsetTop)
                        graphics.DrawLine(PenKey, x1, y1, x2, y2)
                    Else
                        ' Each pass joins the centers of two consecutive key cells, so a word of n
                        ' letters produces n - 1 segments following the walk.
                        For i As Integer = 0 To m_keyCells.Count - 2
                            x1 = m_cells(m_keyCells(i).Index).GetCenterX * zoom - offsetLeft
                            y1 = (m_cells(m_keyCells(i).Index).GetCenterY * zoom - offsetTop)
                            x2 = m_cells(m_keyCells(i + 1).Index).GetCenterX * zoom - offsetLeft
                            y2 = (m_cells(m_keyCells(i + 1).Index).GetCenterY * zoom - offsetTop)
                            graphics.DrawLine(PenKey, x1, y1, x2, y2)
                        Next
                    End If
                Finally
                    ' The pen is released in Finally, so a failure while drawing does not leave
                    ' the pen undisposed.
                    If PenKey IsNot Nothing Then PenKey.Dispose()
                End Try
            End If

            ' Passing drawKey on lets each cell choose between its normal and its key color.
            For Each cell As Cell In m_cells
                cell.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next

            ' Only the right and bottom edges are drawn here; the left and top edges come from the
            ' first column line and the first row line.
            DrawBorder(graphics, offsetLeft, offsetTop, zoom)
        End Sub

        ''' <summary>
        ''' Draws the outer right edge from Top to Top + Height and the bottom edge from Left to
        ''' Left + Width, using the grid line color and width scaled by zoom. Rounded caps make the
        ''' two lines meet neatly at the bottom-right corner.
        ''' </summary>
        Friend Sub DrawBorder(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
            Dim pen As Pen = Nothing
            Try
                Dim x1, x2, y1, y2 As Single
                Dim myWidth As Single = m_gridLineWidth * zoom
                pen = New Pen(m_gridLineColor, myWidth)
                pen.EndCap = LineCap.Round
                pen.StartCap = LineCap.Round
                ' x1 and x2 are equal, so this first line is vertical along the table's right
                ' edge.
                x1 = ((Left + Width) * zoom) - offsetLeft
                x2 = ((Left + Width) * zoom) - offsetLeft
                y1 = (Top * zoom) - offsetTop
                y2 = ((Top + Height) * zoom) - offsetTop
                graphics.DrawLine(pen, x1, y1, x2, y2)

                x1 = (Left * zoom) - offsetLeft
                x2 = ((Left + Width) * zoom) - offsetLeft
                ' y1 and y2 are equal, so this second line is horizontal along the table's bottom
                ' edge.
                y1 = ((Top + Height) * zoom) - offsetTop
                y2 = ((Top + Height) * zoom) - offsetTop
                graphics.DrawLine(pen, x1, y1, x2, y2)
            Finally
                If pen IsNot Nothing Then pen.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Copies the table with MemberwiseClone and replaces its four collections with the results
        ''' of their own Clone. Fields not replaced here, such as m_currentCellPath and
        ''' m_currentCell, are copied as references, so the copy and the original share those
        ''' objects.
        ''' </summary>
        Public Function Clone() As Object
            Dim myTable As SecretTrailsTable = DirectCast(MemberwiseClone(), SecretTrailsTable)
            myTable.m_columns = DirectCast(m_columns.Clone, TCollection(Of Column))
            myTable.m_rows = DirectCast(m_rows.Clone, TCollection(Of Row))
            myTable.m_cells = DirectCast(m_cells.Clone, TCollection(Of Cell))
            myTable.m_keyCells = DirectCast(m_keyCells.Clone, TCollection(Of Cell))
            Return myTable
        End Function

        ''' <summary>
        ''' One vertical grid line of the table, placed at its Left and running from Top for Height
        ''' units.
        ''' </summary>
        Friend Class Column
            Implements ICloneable
            Public Property Height() As Integer
            Public Property Left() As Integer
            Public Property Top() As Integer
            Public Property GridLineColor() As Color
            Public Property GridLineWidth() As Integer
            Public Sub SetLocationLeft(ByVal left As Integer)
                Me.Left = left
            End Sub
            Public Sub SetLocationTop(ByVal top As Integer)
                Me.Top = top
            End Sub
            Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
                Me.Left += leftAdjustment
            End Sub

            Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
                Me.Top += topAdjustment
            End Sub

            ''' <summary>
            ''' Draws a single vertical line at Left, scaled by zoom and shifted by the offsets,
            ''' with rounded ends and a pen width that grows with zoom.
            ''' </summary>
            Friend Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
                Dim pen As Pen = Nothing
                Try
                    Dim x1, x2, y1, y2 As Single
                    Dim myWidth As Single = GridLineWidth * zoom
                    pen = New Pen(GridLineColor, myWidth)
                    pen.EndCap = LineCap.Round
                    pen.StartCap = LineCap.Round
                    x1 = (Left * zoom) - offsetLeft
                    x2 = (Left * zoom) - offsetLeft
                    y1 = (Top * zoom) - offsetTop
                    y2 = ((Top + Height) * zoom) - offsetTop
                    graphics.DrawLine(pen, x1, y1, x2, y2)
                Finally
                    If pen IsNot Nothing Then pen.Dispose()
                End Try
            End Sub

            ''' <summary>
            ''' MemberwiseClone is enough here because every field is a value type: integers and
            ''' colors.
            ''' </summary>
            Public Function Clone() As Object Implements ICloneable.Clone
                Dim myColumn As Column = DirectCast(MemberwiseClone(), Column)
                Return myColumn
            End Function
        End Class

        ''' <summary>
        ''' One horizontal grid line of the table, placed at its Top and running from Left for Width
        ''' units.
        ''' </summary>
        Friend Class Row
            Implements ICloneable
            Public Property Width() As Integer
            Public Property Left() As Integer
            Public Property Top() As Integer
            Public Property GridLineColor() As Color
            Public Property GridLineWidth() As Integer
            Public Sub SetLocationLeft(ByVal left As Integer)
                Me.Left = left
            End Sub
            Public Sub SetLocationTop(ByVal top As Integer)
                Me.Top = top
            End Sub
            Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
                Me.Left += leftAdjustment
            End Sub

            Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
                Me.Top += topAdjustment
            End Sub

            ''' <summary>
            ''' Draws a single horizontal line at Top from Left to Left + Width, scaled and shifted
            ''' the same way as the column lines.
            ''' </summary>
            Friend Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
                Dim pen As Pen = Nothing
                Try
                    Dim x1, x2, y1, y2 As Single
                    Dim myWidth As Single = GridLineWidth * zoom
                    pen = New Pen(GridLineColor, myWidth)
                    pen.EndCap = LineCap.Round
                    pen.StartCap = LineCap.Round
                    x1 = (Left * zoom) - offsetLeft
                    x2 = ((Left + Width) * zoom) - offsetLeft
                    y1 = (Top * zoom) - offsetTop
                    y2 = (Top * zoom) - offsetTop
                    graphics.DrawLine(pen, x1, y1, x2, y2)
                Finally
                    If pen IsNot Nothing Then pen.Dispose()
                End Try
            End Sub

            ''' <summary>
            ''' A shallow copy is complete for Row since all its properties are integers and colors.
            ''' </summary>
            Public Function Clone() As Object Implements ICloneable.Clone
                Dim myRow As Row = DirectCast(MemberwiseClone(), Row)
                Return myRow
            End Function
        End Class

        ''' <summary>
        ''' One letter square of the grid: its position in the grid, its pixel bounds, the stored
        ''' and displayed letter, its drawing style, whether it belongs to the hidden word and which
        ''' cells it may step to during a walk.
        ''' </summary>
        Friend Class Cell
            Implements ICloneable
            Public Property Index() As Integer
            Public Property ColumnIndex() As Integer
            Public Property RowIndex() As Integer
            Public Property Width() As Integer
            Public Property Height() As Integer
            Public Property Left() As Integer
            Public Property Top() As Integer
            Public Property Text() As String
            Public Property OriginalText() As String
            Public Property Font() As Font
            Public Property Color() As Color
            Public Property KeyColor() As Color
            ''' <summary>
            ''' Indexes into the table's m_cells of the cells a walk may step to from here; the
            ''' builders fill it once per cell and PlaceNextLetter reads it.
            ''' </summary>
            Public Neighbors As ArrayList
            Public Property IsKey() As Boolean
            Public Property IsFirstLetter() As Boolean
            Public Property ShowFirstLetter() As Boolean

            ''' <summary>
            ''' Both texts start empty, which lets PlaceFirstLetter and PlaceNextLetter treat the
            ''' cell as free, and Neighbors starts as an empty list the builders fill.
            ''' </summary>
            Sub New()
                Text = String.Empty
                OriginalText = String.Empty
                Neighbors = New ArrayList
            End Sub

            Public Sub SetLocationLeft(ByVal left As Integer)
                Me.Left = left
            End Sub
            Public Sub SetLocationTop(ByVal top As Integer)
                Me.Top = top
            End Sub
            Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
                Me.Left += leftAdjustment
            End Sub
            Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
                Me.Top += topAdjustment
            End Sub

            ''' <summary>
            ''' Stores font, normal color and key color together; Draw depends on Font being set,
            ''' since it builds the zoomed font from it.
            ''' </summary>
            Public Sub Refresh(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color)
                Me.Font = font
                Me.Color = color
                Me.KeyColor = keyColor
            End Sub

            Public Sub RefreshKeyColor(ByVal keyColor As Color)
                Me.KeyColor = keyColor
            End Sub

            ''' <summary>
            ''' Uses integer division for half the width before adding Left; a cell at Left 40 with
            ''' Width 25 has its center at 40 + 12 = 52.
            ''' </summary>
            Public Function GetCenterX() As Single
                Return Me.Left + (Me.Width \ 2)
            End Function

            ''' <summary>
            ''' Same rule vertically; Top 80 with Height 40 gives a center at 100.
            ''' </summary>
            Public Function GetCenterY() As Single
                Return Me.Top + (Me.Height \ 2)
            End Function

            ''' <summary>
            ''' Draws the cell's letter centered in its scaled and shifted square, choosing the key
            ''' brush for key cells when drawKey is set, then circles the first letter of the word
            ''' when both IsFirstLetter and ShowFirstLetter are on.
            ''' </summary>
            Friend Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, _
                            ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
                Dim brush As SolidBrush = Nothing
                Dim keyBrush As SolidBrush = Nothing
                Dim zoomedFont As Font = Nothing
                Try
                    brush = New SolidBrush(Me.Color)
                    keyBrush = New SolidBrush(Me.KeyColor)
                    ' A new font is built at Font.Size * zoom so letters scale with the grid; a
                    ' 12-point font at zoom 1.5 is drawn at 18 points.
                    zoomedFont = New Font(Me.Font.Name, Me.Font.Size * zoom, Me.Font.Style)
                    Dim drawingLayout As RectangleF
                    Dim layoutX As Single = (Me.Left * zoom) - offsetLeft
                    Dim layoutY As Single = (Me.Top * zoom) - offsetTop
                    Dim layoutWidth As Single = (Me.Width * zoom)
                    Dim layoutHeight As Single = (Me.Height * zoom)
                    drawingLayout.X = layoutX
                    drawingLayout.Y = layoutY
                    drawingLayout.Width = layoutWidth
                    drawingLayout.Height = layoutHeight
                    ' The caller's StringFormat is cloned so setting centered alignment here does
                    ' not change the format shared by the other cells.
                    Dim customStringFormat As StringFormat = DirectCast(myStringFormat.Clone, StringFormat)
                    customStringFormat.Alignment = StringAlignment.Center
                    customStringFormat.LineAlignment = StringAlignment.Center
                    ' A key letter is drawn in the key color when drawKey is set.
                    If Me.IsKey AndAlso drawKey Then
                        graphics.DrawString(Text, zoomedFont, keyBrush, drawingLayout, customStringFormat)
                    Else
                        graphics.DrawString(Text, zoomedFont, brush, drawingLayout, customStringFormat)
                    End If
                    customStringFormat.Dispose()
                    ' The circle is inset by 1 unit on each side, so a 40-unit square at zoom 1
                    ' gets a 38-unit circle that stays inside the grid lines.
                    If Me.IsFirstLetter AndAlso Me.ShowFirstLetter Then
                        drawingLayout.X = layoutX + 1
                        drawingLayout.Y = layoutY + 1
                        drawingLayout.Width = layoutWidth - 2
                        drawingLayout.Height = layoutHeight - 2
                        graphics.DrawEllipse(Pens.Black, drawingLayout)
                    End If
                Finally
                    If brush IsNot Nothing Then brush.Dispose()
                    If keyBrush IsNot Nothing Then keyBrush.Dispose()
                    If zoomedFont IsNot Nothing Then zoomedFont.Dispose()
                End Try
            End Sub

            ''' <summary>
            ''' MemberwiseClone copies references, so a cloned cell shares its Neighbors list and
            ''' Font object with the original.
            ''' </summary>
            Public Function Clone() As Object Implements ICloneable.Clone
                Dim newCell As Cell = DirectCast(MemberwiseClone(), Cell)
                Return newCell
            End Function
        End Class
    End Class
End Namespace
