' Builds a rectangular letter grid for a word maze, hides the joined active words in it as one
' continuous path of adjacent cells, fills every other cell with random letters, and then lays
' out, draws and saves the result. Build creates the columns, rows and row-major cells. PlaceWords
' then links each cell to its neighbours and makes random walks from random start cells, looking
' for a path long enough for the joined words. It drops words from the end of the list until a
' walk fits, writes the trail into the key cells and fills the rest. Refresh sizes the grid to a
' given width and sets fonts and displayed text, after which SetLocationLeft and SetLocationTop
' position columns, rows and cells, and Draw paints grid lines, the optional key line, the letters
' and the outer border. WriteTable and ReadTable store and restore per-cell letters and key flags,
' with ReadTable relying on Build having already made the same number of cells.
Imports System.Xml.XPath
Imports System.Xml
Imports System.Drawing.Drawing2D

Namespace Wordlists
    ''' <summary>
    ''' Holds the grid as three parallel collections: m_columns and m_rows carry only line geometry,
    ''' while m_cells holds one Cell per grid position in row-major order, so a cell's place in
    ''' m_cells equals its Index, which is row times column count plus column.
    ''' </summary>
    Public Class WordMazeTable
        Inherits Items.Item

#Region "Variables"
        Private m_columns As New MyCollections.TCollection(Of WordMazeTable.Column)
        Private m_rows As New MyCollections.TCollection(Of WordMazeTable.Row)
        ''' <summary>
        ''' Row-major: the cell at row r, column c sits at r * m_columns.Count + c;
        ''' ProcessCellNeighbors, BadWordCheck and the key-line drawing all depend on this.
        ''' </summary>
        Private m_cells As New MyCollections.TCollection(Of WordMazeTable.Cell)
        ''' <summary>
        ''' Key cells in trail order, first letter first; filled by PlaceWordTrail after placement
        ''' and by GetKeyCells after reading, and walked pairwise by Draw to trace the answer line.
        ''' </summary>
        Private m_keyCells As New MyCollections.TCollection(Of WordMazeTable.Cell)
        ''' <summary>
        ''' Side length of every square cell after Refresh has shrunk it, where needed, to fit the
        ''' available width.
        ''' </summary>
        Private m_cellWidth As Integer
        ''' <summary>
        ''' Half the spare width beside the grid, set by Refresh and added by SetLocationLeft to
        ''' centre the grid.
        ''' </summary>
        Private m_leftAdjustment As Integer
        Private m_currentColumn As Integer
        Private m_currentRow As Integer
        Private m_keyLineWidth As Integer
        Private m_keyColor As Color
        Private m_gridLineColor As Color
        Private m_gridLineWidth As Integer

        ''' <summary>
        ''' Cell indexes, as boxed Integers, of the walk being tried now, in letter order;
        ''' PlaceFirstLetter and PlaceNextLetter append to it.
        ''' </summary>
        Private m_currentCellPath As New ArrayList
        ''' <summary>
        ''' The complete path from the last successful walk, or else the longest partial walk seen
        ''' since PlaceWords began; PlaceWordTrail writes letters along it.
        ''' </summary>
        Private m_currentCellPathBest As New ArrayList
        ''' <summary>
        ''' The cell the current walk stands on; PlaceNextLetter looks only at its neighbours.
        ''' </summary>
        Private m_currentCell As Cell
#End Region

#Region "Properties"
        ''' <summary>
        ''' OriginalWord of each word PlaceWords had to drop, in the order dropped, which runs from
        ''' the end of the list backwards.
        ''' </summary>
        Public ReadOnly Property UnplacedWords() As ArrayList
            Get
                Return _unplacedWords
            End Get
        End Property
        Private _unplacedWords As New ArrayList

        ''' <summary>
        ''' Positions in the active word list of the words that made it into the trail. Because
        ''' words are only dropped from the end, this stays 0 up to the last kept position; five
        ''' words with two dropped leave 0, 1, 2.
        ''' </summary>
        Public ReadOnly Property PlacedWordIndexes() As ArrayList
            Get
                Return _placedWordIndexes
            End Get
        End Property
        Private _placedWordIndexes As New ArrayList
#End Region

        Public Sub New()
            MyBase.New()
        End Sub

#Region "Mutators"
        ''' <summary>
        ''' Clears and recreates the grid; the new cells have empty Neighbors lists and empty text,
        ''' so PlaceWords must follow to link and fill them.
        ''' </summary>
        Friend Sub Build( _
            ByVal columns As Integer, _
            ByVal rows As Integer)

            m_columns.Clear()
            m_rows.Clear()
            m_cells.Clear()

            Dim column As Column
            Dim row As Row
            Dim cell As Cell

            Dim cellIndex As Integer

            Dim i As Integer

            For i = 0 To columns - 1
                column = New Column
                m_columns.Add(column)
            Next

            For i = 0 To rows - 1
                row = New Row
                m_rows.Add(row)
            Next

            ' Row-major numbering: with 4 columns, row 1 column 2 gets Index 6, which is exactly
            ' its position in m_cells.
            For rowIndex As Integer = 0 To m_rows.Count - 1
                For columnIndex As Integer = 0 To m_columns.Count - 1
                    cell = New Cell
                    cell.RowIndex = rowIndex
                    cell.ColumnIndex = columnIndex
                    cell.Index = cellIndex
                    m_cells.Add(cell)
                    cellIndex += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' Joins the active words, in list order, into one trail and tries to lay it as a walk of
        ''' adjacent unused cells, one letter per cell. Each outer pass makes up to 501 walk
        ''' attempts; a pass that fails drops words from the end, and the next pass retries with the
        ''' shorter trail. With an empty word list no trail is laid and every cell gets a fill
        ''' letter.
        ''' </summary>
        Friend Sub PlaceWords( _
            ByVal activeWords As MyCollections.TCollection(Of WordItem), _
            ByVal allowDiagonal As Boolean)

            m_keyCells.Clear()
            m_currentCellPathBest.Clear()

            UnplacedWords.Clear()
            PlacedWordIndexes.Clear()

            ' Adjacency is computed before any walk, since PlaceNextLetter reads only Neighbors.
            ProcessCellNeighbors(allowDiagonal)

            ' Position of the last word still in the trail; it moves down as words are dropped and
            ' reaches -1 when none are left.
            Dim index As Integer = activeWords.Count - 1

            Dim trail As String = String.Empty
            Dim doBreak As Boolean

            Dim n As Integer

            ' Starts by counting every word as placed; drops remove entries from the end.
            For n = 0 To activeWords.Count - 1
                PlacedWordIndexes.Add(n)
            Next

            ' Count + 1 passes are enough to drop the words one at a time: with 3 words, passes 1,
            ' 2 and 3 leave index at 1, 0 and -1, and that last pass exits.
            For n = 0 To activeWords.Count
                ' doBreak is still True here only when the previous pass used all its attempts
                ' without laying the whole trail.
                If doBreak = True Then
                    Dim drops As Integer = 1
                    ' A shortfall of more than 100 letters between the trail and the longest path
                    ' found so far drops five words at once instead of one, or all that are left
                    ' when fewer remain. For example, a 180-letter trail whose best path reached 60
                    ' cells is 120 short, so five words go.
                    If trail.Length - m_currentCellPathBest.Count > 100 Then drops = Math.Min(5, index + 1)

                    ' Words leave from the end, so UnplacedWords receives the last word first and
                    ' PlacedWordIndexes loses its last entry each time.
                    For dropIndex As Integer = 0 To drops - 1
                        UnplacedWords.Add(activeWords(index).OriginalWord)
                        PlacedWordIndexes.RemoveAt(index)
                        index -= 1
                    Next
                End If

                trail = String.Empty
                doBreak = False

                Dim i As Integer
                ' The trail is rebuilt each pass from the words still kept; words CAT and DOG give
                ' the trail CATDOG, which needs a walk of 6 cells.
                For i = 0 To index
                    trail += activeWords(i).Word
                Next
                ' With every word dropped there is no trail left to lay.
                If index < 0 Then Exit For

                ' Up to 501 random attempts per trail; the first attempt that lays every letter
                ' ends the search.
                For i = 0 To 500
                    doBreak = False
                    ' Each attempt starts from an empty path, while m_currentCellPathBest is kept
                    ' across attempts and across passes.
                    m_currentCellPath.Clear()

                    If PlaceFirstLetter(trail.Substring(0, 1), m_columns.Count, m_rows.Count) = False Then
                        doBreak = True
                    Else
                        ' Once a step fails, the path and current cell stay the same, so every
                        ' later letter in this attempt fails in the same way and the attempt ends
                        ' with the path it had.
                        For x As Integer = 1 To trail.Length - 1
                            If PlaceNextLetter(trail.Substring(x, 1)) = False Then
                                doBreak = True
                            Else
                            End If
                        Next
                        ' On success the path has exactly one cell per trail letter, so it becomes
                        ' the best path outright.
                        If Not doBreak Then
                            m_currentCellPathBest = m_currentCellPath.Clone
                            Exit For
                        Else
                            ' A failed attempt is remembered only if it got further than any
                            ' earlier one, so PlaceWordTrail can still lay part of the trail when
                            ' nothing fits.
                            If m_currentCellPath.Count > m_currentCellPathBest.Count Then
                                m_currentCellPathBest = m_currentCellPath.Clone
                            End If
                        End If
                    End If
                Next
                ' A pass that laid the whole trail ends the word-dropping loop; otherwise doBreak
                ' carries into the next pass.
                If Not doBreak Then Exit For
            Next
            ' Lays the trail from the last pass along m_currentCellPathBest, as far as both the
            ' trail and that path reach.
            PlaceWordTrail(trail)
            ' Fill letters go only into cells not flagged as key, so this has to follow
            ' PlaceWordTrail.
            AddFillLetters()
        End Sub
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Adds to each cell's Neighbors the m_cells indexes of the cells next to it: up, then with
        ''' diagonals up-left and up-right, then down and its diagonals, then left and right, each
        ''' only when it stays inside the grid. With 4 columns and diagonals, cell 5 at row 1,
        ''' column 1 gets 1, 0, 2, 9, 8, 10, 4, 6; a corner cell gets 3, or 2 without diagonals.
        ''' </summary>
        Private Sub ProcessCellNeighbors(ByVal allowDiagonal As Boolean)
            Dim columnCount As Integer = m_columns.Count
            Dim rowCount As Integer = m_rows.Count
            ' Counts along with the enumeration, so it equals each cell's Index from Build's
            ' row-major order.
            Dim cellIndex As Integer
            For Each cell As Cell In m_cells
                If cell.RowIndex > 0 Then
                    cell.Neighbors.Add(cellIndex - columnCount)
                    If allowDiagonal Then
                        If cell.ColumnIndex > 0 Then cell.Neighbors.Add(cellIndex - columnCount - 1)
                        If cell.ColumnIndex < columnCount - 1 Then cell.Neighbors.Add(cellIndex - columnCount + 1)
                    End If
                End If
                If cell.RowIndex < rowCount - 1 Then
                    cell.Neighbors.Add(cellIndex + columnCount)
                    If allowDiagonal Then
                        If cell.ColumnIndex > 0 Then cell.Neighbors.Add(cellIndex + columnCount - 1)
                        If cell.ColumnIndex < columnCount - 1 Then cell.Neighbors.Add(cellIndex + columnCount + 1)
                    End If
                End If
                If cell.ColumnIndex > 0 Then cell.Neighbors.Add(cellIndex - 1)
                If cell.ColumnIndex < columnCount - 1 Then cell.Neighbors.Add(cellIndex + 1)
                cellIndex += 1
            Next
        End Sub

        ''' <summary>
        ''' Starts a walk on a random cell of the whole grid, recording its index as the first path
        ''' entry and making it the current cell; it returns True.
        ''' </summary>
        Private Function PlaceFirstLetter(ByVal character As String, _
            ByVal columns As Integer, _
            ByVal rows As Integer) As Boolean

            Dim cellIndex As Integer
            Dim unplaced As New MyCollections.TCollection(Of Integer)
            Dim r As New Random

            cellIndex = r.Next(m_cells.Count)
            m_currentCellPath.Add(cellIndex)
            m_currentCell = m_cells(cellIndex)
            Return True
        End Function

        ''' <summary>
        ''' Tries the current cell's neighbours in the order given by the integers from
        ''' Utilities.GetRandomizedIntegers, used as positions into Neighbors. It steps to the first
        ''' neighbour that is neither on this walk already nor holding Text, appends its index,
        ''' moves the current cell there and returns True. If none qualifies, it falls through and
        ''' returns False, the Visual Basic default for a Boolean function, leaving the walk where
        ''' it was.
        ''' </summary>
        Private Function PlaceNextLetter(ByVal character As String) As Boolean
            Dim cellIndex As Integer
            Dim neighbors As MyCollections.TCollection(Of Integer) = Utilities.GetRandomizedIntegers(m_currentCell.Neighbors.Count)

            For i As Integer = 0 To m_currentCell.Neighbors.Count - 1
                cellIndex = m_currentCell.Neighbors.Item(neighbors.Item(i))
                If Not IsCellUsed(cellIndex) Then
                    ' Build's cells start with empty Text, so on a fresh grid only the path check
                    ' matters; cells given Text by Refresh or ReadTable are never stepped on.
                    If m_cells.Item(cellIndex).Text = String.Empty Then
                        m_currentCellPath.Add(cellIndex)

                        m_currentCell = m_cells(cellIndex)

                        Return True
                    End If
                End If
            Next
        End Function

        ''' <summary>
        ''' Linear search of the walk in progress, so each check costs up to the path length; it
        ''' returns False by default when the index is absent.
        ''' </summary>
        Private Function IsCellUsed(ByVal cellIndex As Integer) As Boolean
            For i As Integer = 0 To m_currentCellPath.Count - 1
                If CInt(m_currentCellPath(i)) = cellIndex Then Return True
            Next
        End Function

        ''' <summary>
        ''' Writes one trail letter into each cell of the best path, marks the cell as key, numbers
        ''' it with KeyCellIndex from 0 and appends it to m_keyCells, so m_keyCells ends up in trail
        ''' order. It stops at whichever of trail and path is shorter: a 10-letter trail with a
        ''' 7-cell best path lays only its first 7 letters, and an empty trail lays none.
        ''' </summary>
        Private Sub PlaceWordTrail(ByVal trail As String)
            Dim index As Integer
            For i As Integer = 0 To Math.Min(trail.Length, m_currentCellPathBest.Count) - 1
                ' Only the first path cell is flagged, which makes Cell.Draw circle the start of
                ' the trail.
                If i = 0 Then m_cells(CInt(m_currentCellPathBest.Item(i))).IsFirstLetter = True
                m_cells(CInt(m_currentCellPathBest.Item(i))).OriginalText = trail.Substring(i, 1)
                m_cells(CInt(m_currentCellPathBest.Item(i))).IsKey = True
                m_cells(CInt(m_currentCellPathBest.Item(i))).KeyCellIndex = index
                m_keyCells.Add(m_cells(CInt(m_currentCellPathBest.Item(i))))
                index += 1
            Next
        End Sub

        ''' <summary>
        ''' Rebuilds m_keyCells in trail order from the IsKey flags and KeyCellIndex numbers read by
        ''' ReadTable. Each turn of the outer loop scans for the cell numbered with the next index,
        ''' so it expects the key cells to be numbered 0, 1, 2 and on in sequence. The list receives
        ''' clones; Draw finds their positions through Index in m_cells.
        ''' </summary>
        Private Sub GetKeyCells()
            Dim unsorted As New MyCollections.TCollection(Of WordMazeTable.Cell)
            Dim index As Integer

            For i As Integer = 0 To m_cells.Count - 1
                If m_cells(i).IsKey Then unsorted.Add(m_cells(i))
            Next

            Do While index < unsorted.Count
                For j As Integer = 0 To unsorted.Count - 1
                    If unsorted(j).KeyCellIndex = index Then
                        m_keyCells.Add(CType(unsorted(j).Clone, Cell))
                        index += 1
                        Exit For
                    End If
                Next
            Loop
        End Sub

        ''' <summary>
        ''' Gives every cell not flagged as key a random letter. The alphabet is the lowercased
        ''' characters of AppSettings.LangScript when that string is longer than 10 characters,
        ''' otherwise the 26 letters a to z, so a script of exactly 10 characters still gets a to z.
        ''' </summary>
        Private Sub AddFillLetters()
            Dim c() As Char
            If FormWorkspace.AppSettings.LangScript.Length > 10 Then
                c = FormWorkspace.AppSettings.LangScript.ToLower(Globalization.CultureInfo.CurrentCulture).ToCharArray
            Else
                c = "abcdefghijklmnopqrstuvwxyz".ToCharArray
            End If
            Dim letterIndex As Integer
            For i As Integer = 0 To m_cells.Count - 1
                If m_cells(i).IsKey = False Then
                    letterIndex = Utilities.GetNewRandom(c.Length)
                    m_cells(i).OriginalText = c(letterIndex)
                End If
            Next
        End Sub
#End Region

#Region " Inherited "
        ''' <summary>
        ''' Sizes the grid for a column of the given width, pushes font, colours, grid-line settings
        ''' and sizes down to columns, rows and cells, and derives each cell's displayed Text from
        ''' OriginalText. It must run before SetLocationLeft, which uses m_leftAdjustment and
        ''' m_cellWidth, and before Draw.
        ''' </summary>
        Public Sub Refresh( _
            ByVal myFont As Font, _
            ByVal color As Color, _
            ByVal keyColor As Color, _
            ByVal squareSize As Integer, _
            ByVal textCase As Integer, _
            ByVal keylineWidth As Integer, _
            ByVal gridLineColor As Color, _
            ByVal gridLineWidth As Integer, _
            ByVal columnWidth As Integer)

            m_keyColor = keyColor
            m_keyLineWidth = keylineWidth
            m_gridLineColor = gridLineColor
            m_gridLineWidth = gridLineWidth


            m_cellWidth = squareSize
            Dim columns As Integer = m_columns.Count
            Dim rows As Integer = m_rows.Count


            ' Shrinks squares only when the grid would overflow: 12 columns of 30 in a width of
            ' 300 need 360, so cells become CInt(300 / 12) = 25. CInt rounds, so a width of 310
            ' gives 26 and a 312-wide grid, slightly wider than the column.
            If columns * m_cellWidth > columnWidth Then
                m_cellWidth = CInt(columnWidth / columns)
            End If

            Height = m_cellWidth * m_rows.Count
            Width = m_cellWidth * m_columns.Count

            ' Centres a narrower grid: a width of 400 around a 300-wide grid leaves 100, so the
            ' grid moves 50 right; a spare of 1 or less, or an overflow, gives no shift.
            Dim leftBorderAdjustment As Integer = columnWidth - Width
            If leftBorderAdjustment > 1 Then
                m_leftAdjustment = leftBorderAdjustment \ 2
            Else
                m_leftAdjustment = 0
            End If

            For Each column As Column In m_columns
                With column
                    .Height = Me.Height
                    .GridLineColor = gridLineColor
                    .GridLineWidth = gridLineWidth
                End With
            Next

            For Each row As Row In m_rows
                With row
                    .Width = Me.Width
                    .GridLineColor = gridLineColor
                    .GridLineWidth = gridLineWidth
                End With
            Next

            For Each cell As Cell In m_cells
                With cell
                    .Width = m_cellWidth
                    .Height = m_cellWidth
                    .Refresh(myFont, color, keyColor)
                    ' Text is the displayed, case-changed form of OriginalText.
                    .Text = StringUtilities.ChangeTextCase(.OriginalText, textCase)
                End With
            Next
        End Sub

        ''' <summary>
        ''' Counts columns (read top to bottom) and rows (read left to right) whose joined text
        ''' IsBadWord flags, passing each line whole. It reads OriginalText, so it works right after
        ''' PlaceWords, before Refresh has set Text.
        ''' </summary>
        Public Function BadWordCheck() As Integer
            Dim trail As String = String.Empty

            Dim index, result As Integer

            For i As Integer = 0 To m_columns.Count - 1
                trail = String.Empty
                For j As Integer = 0 To m_rows.Count - 1
                    ' Row-major lookup for column i, row j: with 4 columns, column 1 of row 2 is
                    ' cell 9.
                    index = m_columns.Count * j + i
                    trail += m_cells(index).OriginalText
                Next
                ' Skips lines whose cells all have empty OriginalText, as on a grid never filled.
                If trail <> String.Empty Then
                    If Utilities.IsBadWord(trail, True) Then
                        result += 1
                    End If
                End If
            Next

            For i As Integer = 0 To m_rows.Count - 1
                trail = String.Empty
                For j As Integer = 0 To m_columns.Count - 1
                    index = m_columns.Count * i + j
                    trail += m_cells(index).OriginalText
                Next
                If trail <> String.Empty Then
                    If Utilities.IsBadWord(trail, True) Then
                        result += 1
                    End If
                End If
            Next

            Return result
        End Function

        ''' <summary>
        ''' Updates only the key colour each cell holds, leaving fonts, text colour and sizes as
        ''' Refresh set them.
        ''' </summary>
        Public Sub RefreshKeyColor( _
            ByVal keyColor As Color)

            For Each cell As Cell In m_cells
                cell.RefreshKeyColor(keyColor)
            Next
        End Sub

        ''' <summary>
        ''' Places the grid at left plus the centring offset from Refresh, puts column i at that
        ''' point plus i cell widths, and starts every row at the grid's left. Cells take the left
        ''' of their own column, so the columns must be placed before the cells, as done here.
        ''' </summary>
        Public Overrides Sub SetLocationLeft( _
            ByVal left As Integer, _
            ByVal columnWidth As Integer)

            Me.Left = left + m_leftAdjustment
            Dim l As Integer = Me.Left

            For Each column As Column In m_columns
                column.SetLocationLeft(l)
                l += m_cellWidth
            Next

            For Each row As Row In m_rows
                row.SetLocationLeft(Me.Left)
            Next

            For Each cell As Cell In m_cells
                cell.SetLocationLeft(m_columns(cell.ColumnIndex).Left)
            Next
        End Sub

        ''' <summary>
        ''' Puts every column at the grid's top and steps rows down by Height divided by the row
        ''' count, which equals the cell width after Refresh. Each cell then takes its row's top, so
        ''' the rows must be placed first.
        ''' </summary>
        Public Overrides Sub SetLocationTop( _
            ByVal top As Integer)

            Me.Top = top
            Dim rowHeight As Integer

            For Each column As Column In m_columns
                column.SetLocationTop(Me.Top)
            Next

            ' With no rows the integer division throws; the exception is swallowed, rowHeight
            ' stays 0 and the row loop below has nothing to do.
            Try
                rowHeight = Height \ m_rows.Count
            Catch ex As System.DivideByZeroException

            End Try

            Dim t As Integer = Me.Top

            For Each row As Row In m_rows
                row.SetLocationTop(t)
                t += rowHeight
            Next

            For Each cell As Cell In m_cells
                cell.SetLocationTop(m_rows(cell.RowIndex).Top)
            Next
        End Sub

        ''' <summary>
        ''' Shifts the grid and every column, row and cell by the same amount, keeping their
        ''' relative layout; unlike SetLocationLeft it applies no centring offset.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft( _
            ByVal leftAdjustment As Integer)

            Left += leftAdjustment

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
        ''' Vertical counterpart of AdjustLocationLeft: moves every part by the same amount so the
        ''' layout stays intact.
        ''' </summary>
        Public Overrides Sub AdjustLocationTop( _
            ByVal topAdjustment As Integer)

            Top += topAdjustment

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
        ''' Changes only the cell text colour; the next Refresh sets the colour again from its own
        ''' argument.
        ''' </summary>
        Public Sub ApplyFontColorChange( _
            ByVal newColor As Color)

            For Each cell As Cell In m_cells
                cell.Color = newColor
            Next
        End Sub

        ''' <summary>
        ''' Paints in layers: column and row lines first, then the key line through the trail when
        ''' drawKey is set, then the letters over it, and finally the right and bottom border that
        ''' the column and row lines leave open. Every coordinate is scaled by zoom and then shifted
        ''' by the offsets.
        ''' </summary>
        Friend Overrides Sub Draw( _
            ByVal graphics As Graphics, _
            ByVal offsetLeft As Integer, _
            ByVal offsetTop As Integer, _
            ByVal zoom As Single, _
            ByVal myStringFormat As StringFormat, _
            ByVal drawKey As Boolean)

            For Each column As Column In m_columns
                column.Draw(graphics, offsetLeft, offsetTop, zoom)
            Next

            For Each row As Row In m_rows
                row.Draw(graphics, offsetLeft, offsetTop, zoom)
            Next

            If drawKey Then
                Using keyPen As New Pen( _
                    m_keyColor, _
                    m_keyLineWidth * zoom)

                    Dim startX, startY, endX, endY As Single
                    ' A one-letter trail has no segment to join, so a horizontal dash 12 units
                    ' long before zoom is drawn through its centre; with no key cells, the loop
                    ' below draws nothing.
                    If m_keyCells.Count = 1 Then
                        startX = (m_cells(m_keyCells(0).Index).GetCenterX - 6) * zoom - offsetLeft
                        startY = (m_cells(m_keyCells(0).Index).GetCenterY) * zoom - offsetTop
                        endX = (m_cells(m_keyCells(0).Index).GetCenterX + 6) * zoom - offsetLeft
                        endY = (m_cells(m_keyCells(0).Index).GetCenterY) * zoom - offsetTop
                        graphics.DrawLine(keyPen, startX, startY, endX, endY)
                    Else
                        For i As Integer = 0 To m_keyCells.Count - 2
                            ' Positions come from the live cell in m_cells found by Index, not
                            ' from the m_keyCells entry, which after ReadTable is a clone; each
                            ' segment joins the centres of consecutive letters.
                            startX = m_cells(m_keyCells(i).Index).GetCenterX * zoom - offsetLeft
                            startY = (m_cells(m_keyCells(i).Index).GetCenterY) * zoom - offsetTop
                            endX = m_cells(m_keyCells(i + 1).Index).GetCenterX * zoom - offsetLeft
                            endY = (m_cells(m_keyCells(i + 1).Index).GetCenterY) * zoom - offsetTop
                            graphics.DrawLine(keyPen, startX, startY, endX, endY)
                        Next
                    End If
                End Using
            End If

            For Each cell As Cell In m_cells
                cell.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next

            DrawBorder(graphics, offsetLeft, offsetTop, zoom)

        End Sub

        ''' <summary>
        ''' Closes the grid: each column draws only its left line and each row only its top line, so
        ''' the right and bottom edges are drawn here from the table's own bounds with round caps.
        ''' </summary>
        Friend Sub DrawBorder( _
            ByVal graphics As Graphics, _
            ByVal offsetLeft As Integer, _
            ByVal offsetTop As Integer, _
            ByVal zoom As Single)

            Dim pen As Pen = Nothing

            Try
                Dim startX, startY, endX, endY As Single
                Dim gridLineWidth As Single = m_gridLineWidth * zoom
                pen = New Pen( _
                    m_gridLineColor, _
                    gridLineWidth)
                pen.EndCap = LineCap.Round
                pen.StartCap = LineCap.Round

                startX = (Left + Width) * zoom - offsetLeft
                endX = (Left + Width) * zoom - offsetLeft
                startY = Top * zoom - offsetTop
                endY = (Top + Height) * zoom - offsetTop
                graphics.DrawLine(pen, startX, startY, endX, endY)

                startX = Left * zoom - offsetLeft
                endX = (Left + Width) * zoom - offsetLeft
                startY = (Top + Height) * zoom - offsetTop
                endY = (Top + Height) * zoom - offsetTop
                graphics.DrawLine(pen, startX, startY, endX, endY)

            Finally
                If pen IsNot Nothing Then pen.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Writes one Cell element per cell, in m_cells order, holding its index, key number, flags
        ''' and both texts; numbers and booleans reach WriteElementString through the implicit
        ''' conversion of Visual Basic. Grid size, neighbours and layout are not written, so reading
        ''' needs a grid already built at the same size. Returns the same writer.
        ''' </summary>
        Friend Function WriteTable( _
            ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter

            With writer
                .WriteStartElement("Table", "http://www.zallalor.com")
                For Each cell As Cell In m_cells
                    .WriteStartElement("Cell", "http://www.zallalor.com")
                    .WriteElementString("Index", cell.Index)
                    .WriteElementString("KeyCellIndex", cell.KeyCellIndex)
                    .WriteElementString("IsFirstLetter", cell.IsFirstLetter)
                    .WriteElementString("IsKey", cell.IsKey)
                    .WriteElementString("OriginalText", cell.OriginalText)
                    .WriteElementString("Text", cell.Text)
                    .WriteEndElement()
                Next
                .WriteEndElement()
            End With

            Return writer
        End Function

        ''' <summary>
        ''' Restores the fields written by WriteTable into the cells already made by Build, matching
        ''' the n-th Cell element to m_cells(n), then rebuilds the ordered key path. Values are
        ''' converted back from strings by implicit conversion, so booleans must read as True or
        ''' False and indexes as integers.
        ''' </summary>
        Friend Sub ReadTable( _
            ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

            If Not myIterator Is Nothing Then
                Dim n As Integer
                Dim nodeIterator As XPathNodeIterator = myIterator.Current _
              .SelectDescendants("Table", "http://www.zallalor.com", True)
                nodeIterator.MoveNext()
                Dim i As XPathNodeIterator = nodeIterator.Current.SelectChildren(XPathNodeType.Element)
                If i.Count > 0 Then
                    Do While i.MoveNext
                        Dim n2 As XPathNodeIterator = i.Current.SelectChildren(XPathNodeType.Element)
                        ' An ArgumentOutOfRangeException while reading one cell's fields leaves
                        ' the rest of that cell unchanged, and n still advances to the next cell.
                        Try
                            Do While n2.MoveNext
                                Select Case n2.Current.Name.ToLowerInvariant()
                                    Case "index" : Me.m_cells(n).Index = n2.Current.Value
                                    Case "keycellindex" : Me.m_cells(n).KeyCellIndex = n2.Current.Value
                                    Case "isfirstletter" : Me.m_cells(n).IsFirstLetter = n2.Current.Value
                                    Case "iskey" : Me.m_cells(n).IsKey = n2.Current.Value
                                    Case "text" : Me.m_cells(n).Text = n2.Current.Value
                                    Case "originaltext" : Me.m_cells(n).OriginalText = n2.Current.Value
                                End Select
                            Loop
                        Catch ex As System.ArgumentOutOfRangeException
                            'Reading old version
                        End Try
                        n += 1
                    Loop
                End If
                ' Draw needs m_keyCells in trail order, and the XML holds only per-cell numbers,
                ' so the list is rebuilt from them.
                GetKeyCells()
            End If

        End Sub

        ''' <summary>
        ''' Copies the table with MemberwiseClone, then gives the copy its own column, row, cell and
        ''' key-cell collections from each collection's Clone. Other reference fields, such as the
        ''' path lists and UnplacedWords, stay shared with the original because MemberwiseClone
        ''' copies references.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim newTable As WordMazeTable = CType(Me.MemberwiseClone, WordMazeTable)
            newTable.m_columns = CType(Me.m_columns.Clone, MyCollections.TCollection(Of WordMazeTable.Column))
            newTable.m_rows = CType(Me.m_rows.Clone, MyCollections.TCollection(Of WordMazeTable.Row))
            newTable.m_cells = CType(Me.m_cells.Clone, MyCollections.TCollection(Of WordMazeTable.Cell))
            newTable.m_keyCells = CType(Me.m_keyCells.Clone, MyCollections.TCollection(Of WordMazeTable.Cell))
            Return newTable
        End Function
#End Region

#Region "Subordinate Classes"
        ''' <summary>
        ''' One vertical grid line: it keeps a position, a height and pen settings, and draws only
        ''' its left edge.
        ''' </summary>
        Friend Class Column
            Implements ICloneable

#Region "Properties"
            Public Property Height() As Integer
                Get
                    Return _height
                End Get

                Set(ByVal Value As Integer)
                    _height = Value
                End Set
            End Property
            Private _height As Integer

            Public Property Left() As Integer
                Get
                    Return _left
                End Get

                Set(ByVal Value As Integer)
                    _left = Value
                End Set
            End Property
            Private _left As Integer

            Public Property Top() As Integer
                Get
                    Return _top
                End Get

                Set(ByVal Value As Integer)
                    _top = Value
                End Set
            End Property
            Private _top As Integer

            Public Property GridLineColor() As Color
                Get
                    Return _gridLineColor
                End Get

                Set(ByVal Value As Color)
                    _gridLineColor = Value
                End Set
            End Property
            Private _gridLineColor As Color

            Public Property GridLineWidth() As Integer
                Get
                    Return _gridLineWidth
                End Get

                Set(ByVal Value As Integer)
                    _gridLineWidth = Value
                End Set
            End Property
            Private _gridLineWidth As Integer
#End Region

            Public Sub SetLocationLeft( _
                ByVal left As Integer)

                Me.Left = left
            End Sub

            Public Sub SetLocationTop( _
                ByVal top As Integer)

                Me.Top = top
            End Sub

            Public Sub AdjustLocationLeft( _
                ByVal leftAdjustment As Integer)

                Me.Left += leftAdjustment
            End Sub

            Public Sub AdjustLocationTop( _
                ByVal topAdjustment As Integer)

                Me.Top += topAdjustment
            End Sub

            ''' <summary>
            ''' Draws a vertical line at Left from Top to Top + Height, scaled by zoom and shifted
            ''' by the offsets; the pen is disposed even if drawing throws.
            ''' </summary>
            Friend Sub Draw( _
                ByVal graphics As Graphics, _
                ByVal offsetLeft As Integer, _
                ByVal offsetTop As Integer, _
                ByVal zoom As Single)

                Dim pen As Pen = Nothing

                Try
                    Dim startX, startY, endX, endY As Single
                    Dim lineWidth As Single = Me.GridLineWidth * zoom
                    pen = New Pen( _
                        Me.GridLineColor, _
                        lineWidth)
                    pen.EndCap = LineCap.Round
                    pen.StartCap = LineCap.Round

                    startX = Me.Left * zoom - offsetLeft
                    endX = Me.Left * zoom - offsetLeft
                    startY = Me.Top * zoom - offsetTop
                    endY = (Me.Top + Me.Height) * zoom - offsetTop
                    graphics.DrawLine(pen, startX, startY, endX, endY)

                Finally
                    If pen IsNot Nothing Then pen.Dispose()
                End Try
            End Sub

#Region " Interface "
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Return CType(Me.MemberwiseClone, Column)
            End Function
#End Region
        End Class

        ''' <summary>
        ''' One horizontal grid line: it keeps a position, a width and pen settings, and draws only
        ''' its top edge.
        ''' </summary>
        Friend Class Row
            Implements ICloneable

#Region "Properties"
            Public Property Width() As Integer
                Get
                    Return _width
                End Get

                Set(ByVal Value As Integer)
                    _width = Value
                End Set
            End Property
            Private _width As Integer

            Public Property Left() As Integer
                Get
                    Return _left
                End Get

                Set(ByVal Value As Integer)
                    _left = Value
                End Set
            End Property
            Private _left As Integer

            Public Property Top() As Integer
                Get
                    Return _top
                End Get

                Set(ByVal Value As Integer)
                    _top = Value
                End Set
            End Property
            Private _top As Integer

            Public Property GridLineColor() As Color
                Get
                    Return _gridLineColor
                End Get

                Set(ByVal Value As Color)
                    _gridLineColor = Value
                End Set
            End Property
            Private _gridLineColor As Color

            Public Property GridLineWidth() As Integer
                Get
                    Return _gridLineWidth
                End Get

                Set(ByVal Value As Integer)
                    _gridLineWidth = Value
                End Set
            End Property
            Private _gridLineWidth As Integer
#End Region

            Public Sub SetLocationLeft( _
                ByVal left As Integer)

                Me.Left = left
            End Sub

            Public Sub SetLocationTop( _
                ByVal top As Integer)

                Me.Top = top
            End Sub

            Public Sub AdjustLocationLeft( _
                ByVal leftAdjustment As Integer)

                Me.Left += leftAdjustment
            End Sub

            Public Sub AdjustLocationTop( _
                ByVal topAdjustment As Integer)

                Me.Top += topAdjustment
            End Sub

            ''' <summary>
            ''' Draws a horizontal line at Top from Left to Left + Width, scaled by zoom and shifted
            ''' by the offsets; the pen is disposed even if drawing throws.
            ''' </summary>
            Friend Sub Draw( _
                ByVal graphics As Graphics, _
                ByVal offsetLeft As Integer, _
                ByVal offsetTop As Integer, _
                ByVal zoom As Single)

                Dim pen As Pen = Nothing

                Try
                    Dim startX, startY, endX, endY As Single
                    Dim lineWidth As Single = Me.GridLineWidth * zoom
                    pen = New Pen( _
                        Me.GridLineColor, _
                        lineWidth)
                    pen.EndCap = LineCap.Round
                    pen.StartCap = LineCap.Round

                    startX = Me.Left * zoom - offsetLeft
                    endX = (Me.Left + Me.Width) * zoom - offsetLeft
                    startY = Me.Top * zoom - offsetTop
                    endY = Me.Top * zoom - offsetTop
                    graphics.DrawLine(pen, startX, startY, endX, endY)

                Finally
                    If pen IsNot Nothing Then pen.Dispose()
                End Try
            End Sub

#Region " Interface "
            Public Function Clone() As Object Implements ICloneable.Clone
                Return CType(Me.MemberwiseClone, Row)
            End Function
#End Region
        End Class

        ''' <summary>
        ''' One square of the grid: its index and grid position, its layout box, its hidden letter
        ''' in OriginalText and displayed letter in Text, and its place in the trail.
        ''' </summary>
        Friend Class Cell
            Implements ICloneable

#Region "Variables"
            ''' <summary>
            ''' Indexes into m_cells of the adjacent cells, filled by ProcessCellNeighbors. Clone
            ''' copies only this reference, so a cloned cell shares the list with its source.
            ''' </summary>
            Public Neighbors As New ArrayList
#End Region

#Region "Properties"
            Public Property Index() As Integer
                Get
                    Return _index
                End Get

                Set(ByVal Value As Integer)
                    _index = Value
                End Set
            End Property
            Private _index As Integer

            Public Property ColumnIndex() As Integer
                Get
                    Return _columnIndex
                End Get

                Set(ByVal Value As Integer)
                    _columnIndex = Value
                End Set
            End Property
            Private _columnIndex As Integer

            Public Property RowIndex() As Integer
                Get
                    Return _rowIndex
                End Get

                Set(ByVal Value As Integer)
                    _rowIndex = Value
                End Set
            End Property
            Private _rowIndex As Integer

            Public Property Width() As Integer
                Get
                    Return _width
                End Get

                Set(ByVal Value As Integer)
                    _width = Value
                End Set
            End Property
            Private _width As Integer

            Public Property Height() As Integer
                Get
                    Return _height
                End Get

                Set(ByVal Value As Integer)
                    _height = Value
                End Set
            End Property
            Private _height As Integer

            Public Property Left() As Integer
                Get
                    Return _left
                End Get

                Set(ByVal Value As Integer)
                    _left = Value
                End Set
            End Property
            Private _left As Integer

            Public Property Top() As Integer
                Get
                    Return _top
                End Get

                Set(ByVal Value As Integer)
                    _top = Value
                End Set
            End Property
            Private _top As Integer

            Public Property Text() As String
                Get
                    Return _text
                End Get

                Set(ByVal Value As String)
                    _text = Value
                End Set
            End Property
            Private _text As String = String.Empty

            Public Property OriginalText() As String
                Get
                    Return _originalText
                End Get

                Set(ByVal Value As String)
                    _originalText = Value
                End Set
            End Property
            Private _originalText As String = String.Empty

            Public Property Font() As Font
                Get
                    Return _font
                End Get

                Set(ByVal Value As Font)
                    _font = Value
                End Set
            End Property
            Private _font As Font

            Public Property Color() As Color
                Get
                    Return _color
                End Get

                Set(ByVal Value As Color)
                    _color = Value
                End Set
            End Property
            Private _color As Color

            Public Property KeyColor() As Color
                Get
                    Return _keyColor
                End Get

                Set(ByVal Value As Color)
                    _keyColor = Value
                End Set
            End Property
            Private _keyColor As Color

            Public Property IsKey() As Boolean
                Get
                    Return _isKey
                End Get

                Set(ByVal Value As Boolean)
                    _isKey = Value
                End Set
            End Property
            Private _isKey As Boolean

            ''' <summary>
            ''' Position of this cell's letter in the trail, counted from 0; cells not flagged as
            ''' key keep the default of 0.
            ''' </summary>
            Public Property KeyCellIndex() As Integer
                Get
                    Return _keyCellIndex
                End Get

                Set(ByVal Value As Integer)
                    _keyCellIndex = Value
                End Set
            End Property
            Private _keyCellIndex As Integer

            Public Property IsFirstLetter() As Boolean
                Get
                    Return _isFirstLetter
                End Get

                Set(ByVal Value As Boolean)
                    _isFirstLetter = Value
                End Set
            End Property
            Private _isFirstLetter As Boolean
#End Region

            Public Sub SetLocationLeft( _
                ByVal left As Integer)

                Me.Left = left
            End Sub

            Public Sub SetLocationTop( _
                ByVal top As Integer)

                Me.Top = top
            End Sub

            Public Sub AdjustLocationLeft( _
                ByVal leftAdjustment As Integer)

                Me.Left += leftAdjustment
            End Sub

            Public Sub AdjustLocationTop( _
                ByVal topAdjustment As Integer)

                Me.Top += topAdjustment
            End Sub

            Public Sub Refresh( _
                ByVal font As Font, _
                ByVal color As Color, _
                ByVal keyColor As Color)

                Me.Font = font
                Me.Color = color
                Me.KeyColor = keyColor
            End Sub

            Public Sub RefreshKeyColor( _
                ByVal keyColor As Color)

                Me.KeyColor = keyColor
            End Sub

            ''' <summary>
            ''' Integer half-width: Left 10 and Width 25 give 22, not 22.5.
            ''' </summary>
            Public Function GetCenterX() As Single
                Return Me.Left + Me.Width \ 2
            End Function

            Public Function GetCenterY() As Single
                Return Me.Top + Me.Height \ 2
            End Function

            ''' <summary>
            ''' Draws Text centred in the cell's box with a font scaled by zoom. Alignment is set on
            ''' a copy of the given StringFormat, so the caller's format is untouched. When the cell
            ''' holds the trail's first letter, a circle is drawn inside the box, inset by 1 on each
            ''' side.
            ''' </summary>
            Friend Sub Draw( _
                ByVal graphics As Graphics, _
                ByVal offsetLeft As Integer, _
                ByVal offsetTop As Integer, _
                ByVal zoom As Single, _
                ByVal myStringFormat As StringFormat, _
                ByVal drawKey As Boolean)

                Dim brush As SolidBrush = Nothing
                Dim brush2 As SolidBrush = Nothing
                Dim drawFont As Font = Nothing
                Try
                    brush = New SolidBrush(Me.Color)
                    brush2 = New SolidBrush(Me.KeyColor)
                    drawFont = New Font( _
                        Me.Font.Name, _
                        Me.Font.Size * zoom, _
                        Me.Font.Style)

                    Dim rect As RectangleF
                    Dim x, y As Single
                    x = Me.Left * zoom - offsetLeft
                    y = Me.Top * zoom - offsetTop
                    Dim w As Single = Me.Width * zoom
                    Dim h As Single = Me.Height * zoom
                    rect = New RectangleF(x, y, w, h)

                    Dim stringFormat As StringFormat = CType(myStringFormat.Clone, StringFormat)
                    stringFormat.Alignment = StringAlignment.Center
                    stringFormat.LineAlignment = StringAlignment.Center

                    graphics.DrawString(Me.Text, drawFont, brush, rect, stringFormat)
                    stringFormat.Dispose()
                    If Me.IsFirstLetter Then
                        rect = New RectangleF(x + 1, y + 1, w - 2, h - 2)
                        graphics.DrawEllipse(Pens.Black, rect)
                    End If

                Finally
                    If brush IsNot Nothing Then brush.Dispose()
                    If brush2 IsNot Nothing Then brush2.Dispose()
                    If drawFont IsNot Nothing Then drawFont.Dispose()
                End Try
            End Sub

#Region " Interface "
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Return CType(Me.MemberwiseClone, Cell)
            End Function
#End Region
        End Class
#End Region

    End Class
End Namespace
