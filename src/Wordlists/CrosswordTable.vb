' Holds a crossword grid as flat lists of columns, rows and cells, where each cell carries two
' labels: label 0 holds the numbering text and label 1 holds the answer letter. A grid is filled
' either from a TempCrosswordTable through Transfer, which crops it to the rows and columns that
' hold letters, or from saved XML through ReadTable, which builds an empty grid with
' BuildAfterOpen and then fills in the stored cells. Refresh then sizes and styles the cells,
' shades orphaned squares and marks hints. The SetLocation methods must run after Refresh, because
' they use the square width and centring offset it computes. Draw paints backgrounds, then
' borders, then labels, and WriteTable saves only the cells that hold a letter.
Imports System.Xml
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
Public Class CrosswordTable
    Inherits Item

    Private m_columns As New TCollection(Of Column)
    Private m_rows As New TCollection(Of Row)
    ''' <summary>
    ''' Cells are kept in row-major order, so the cell at row r and column c sits at r * columnCount
    ''' + c, and its Index property holds the same number.
    ''' </summary>
    Private m_cells As New TCollection(Of Cell)
    ''' <summary>
    ''' Horizontal offset that centres the grid inside the available column width; Refresh sets it
    ''' and SetLocationLeft applies it.
    ''' </summary>
    Private m_leftAdjustment As Integer
    ''' <summary>
    ''' Side length of every square in pixels, set by Refresh and used for column spacing in
    ''' SetLocationLeft.
    ''' </summary>
    Private m_cellWidth As Integer

#Region "Table Engine"

    ''' <summary>
    ''' Appends the given numbers of columns and rows and then creates rows × columns cells in
    ''' row-major order, each with two empty labels. Index counts up across each row, so with 3
    ''' columns the cell at row 1, column 2 gets Index 5, the value WriteTable saves and ReadTable
    ''' looks up. Nothing is cleared first, so the collections are expected to be empty.
    ''' </summary>
    Private Sub BuildAfterOpen(ByVal columns As Integer, ByVal rows As Integer)

        Dim week As Column = Nothing
        Dim day As Row = Nothing
        Dim cell As Cell = Nothing
        Dim _label As XLabel = Nothing
        Dim cellIndex As Integer

        Try
            For j As Integer = 0 To columns - 1
                week = New Column()
                m_columns.Add(week)
            Next
            For i As Integer = 0 To rows - 1
                day = New Row()
                m_rows.Add(day)
            Next
            For i As Integer = 0 To m_rows.Count - 1
                For j As Integer = 0 To m_columns.Count - 1
                    cell = New Cell()
                    cell.Index = cellIndex
                    cell.RowIndex = i
                    cell.ColumnIndex = j
                    _label = New XLabel()
                    _label.Index = 0
                    cell.Labels.Add(_label)
                    _label = New XLabel()
                    _label.Index = 1
                    cell.Labels.Add(_label)
                    m_cells.Add(cell)
                    cellIndex += 1
                Next
            Next
        Finally
        End Try
    End Sub

#End Region

#Region "Refresh"

    ''' <summary>
    ''' Finds the first and last rows and columns that contain any answer letter, clears this table,
    ''' rebuilds it at exactly that size and copies the cropped window across. For example, a 10 ×
    ''' 10 temp grid with letters only in rows 2–5 and columns 3–8 becomes a 4 × 6 grid of 24 cells.
    ''' If the temp grid has no letters at all, every bound stays 0, so the result is a 1 × 1 grid.
    ''' </summary>
    Friend Sub Transfer(ByVal myTempCrosswordTable As TempCrosswordTable)
        Dim startRow As Integer
        Dim endRow As Integer
        Dim startColumn As Integer
        Dim endColumn As Integer
        Dim actualBaseIndex As Integer
        Dim numberOfRows As Integer
        Dim numberOfColumns As Integer

        Dim emptyRow As Boolean
        ' Scans from the top, and Exit For keeps the first row that has a letter. Temp cells are
        ' reached through the row's cell list, whose BaseIndex points into the temp table's flat
        ' Cells list.
        For i As Integer = 0 To myTempCrosswordTable.Rows.Count - 1
            emptyRow = True
            For j As Integer = 0 To myTempCrosswordTable.Columns.Count - 1
                actualBaseIndex = myTempCrosswordTable.Rows(i).Cells(j).BaseIndex
                If myTempCrosswordTable.Cells(actualBaseIndex).Labels(1).Text <> String.Empty Then
                    emptyRow = False
                End If
            Next
            If Not emptyRow Then
                startRow = i
                Exit For
            End If
        Next
        ' Same test scanning upward from the bottom, so endRow is the last row with a letter.
        For i As Integer = myTempCrosswordTable.Rows.Count - 1 To 0 Step -1
            emptyRow = True
            For j As Integer = 0 To myTempCrosswordTable.Columns.Count - 1
                actualBaseIndex = myTempCrosswordTable.Rows(i).Cells(j).BaseIndex
                If myTempCrosswordTable.Cells(actualBaseIndex).Labels(1).Text <> String.Empty Then
                    emptyRow = False
                End If
            Next
            If Not emptyRow Then
                endRow = i
                Exit For
            End If
        Next

        Dim emptyColumn As Boolean
        ' Columns are tested through each column's own cell list, in the same way as rows.
        For i As Integer = 0 To myTempCrosswordTable.Columns.Count - 1
            emptyColumn = True
            For j As Integer = 0 To myTempCrosswordTable.Rows.Count - 1
                actualBaseIndex = myTempCrosswordTable.Columns(i).Cells(j).BaseIndex
                If myTempCrosswordTable.Cells(actualBaseIndex).Labels(1).Text <> String.Empty Then
                    emptyColumn = False
                End If
            Next
            If Not emptyColumn Then
                startColumn = i
                Exit For
            End If
        Next
        For i As Integer = myTempCrosswordTable.Columns.Count - 1 To 0 Step -1
            emptyColumn = True
            For j As Integer = 0 To myTempCrosswordTable.Rows.Count - 1
                actualBaseIndex = myTempCrosswordTable.Columns(i).Cells(j).BaseIndex
                If myTempCrosswordTable.Cells(actualBaseIndex).Labels(1).Text <> String.Empty Then
                    emptyColumn = False
                End If
            Next
            If Not emptyColumn Then
                endColumn = i
                Exit For
            End If
        Next

        numberOfRows = endRow - startRow + 1
        numberOfColumns = endColumn - startColumn + 1

        ' The old grid is dropped entirely, so cell indices restart at 0 for the cropped size.
        m_columns.Clear()
        m_cells.Clear()
        m_rows.Clear()
        Dim thisWeeksColumn As Column

        For j As Integer = 0 To numberOfColumns - 1
            thisWeeksColumn = New Column()
            m_columns.Add(thisWeeksColumn)
        Next

        Dim thisDayRow As Row
        For j As Integer = 0 To numberOfRows - 1
            thisDayRow = New Row()
            m_rows.Add(thisDayRow)
        Next

        Dim thisCell As Cell
        Dim _label As XLabel
        Dim cellIndex As Integer
        ' New cells are created row by row; the Index, RowIndex and ColumnIndex assignments below
        ' set their final position values.
        For i As Integer = 0 To m_rows.Count - 1
            For j As Integer = 0 To m_columns.Count - 1
                thisCell = New Cell(cellIndex, j)
                thisCell.Index = cellIndex
                thisCell.RowIndex = i
                thisCell.ColumnIndex = j
                _label = New XLabel()
                _label.Index = 0
                thisCell.Labels.Add(_label)
                _label = New XLabel()
                _label.Index = 1
                thisCell.Labels.Add(_label)
                m_cells.Add(thisCell)
                cellIndex += 1
            Next
        Next

        ' cellIndex restarts and advances once per source position in the crop window, so it walks
        ' the new cells in the same row-major order they were created in. With startColumn 3 and
        ' endColumn 8, source cell (2,3) lands at cellIndex 0 and source cell (3,3) at cellIndex
        ' 6.
        cellIndex = 0
        For i As Integer = startRow To endRow
            If i < myTempCrosswordTable.Rows.Count Then
                For j As Integer = startColumn To endColumn
                    If j < myTempCrosswordTable.Rows(i).Cells.Count Then
                        actualBaseIndex = myTempCrosswordTable.Rows(i).Cells(j).BaseIndex
                        thisCell = m_cells(cellIndex)
                        thisCell.Labels(0).Text = myTempCrosswordTable.Cells(actualBaseIndex).Labels(0).Text
                        thisCell.Labels(1).Text = myTempCrosswordTable.Cells(actualBaseIndex).Labels(1).Text
                        thisCell.Labels(1).Horizontal = myTempCrosswordTable.Cells(actualBaseIndex).Labels(1).Horizontal
                        thisCell.Labels(1).Vertical = myTempCrosswordTable.Cells(actualBaseIndex).Labels(1).Vertical
                        thisCell.Labels(1).OriginalTextCase = myTempCrosswordTable.Cells(actualBaseIndex).Labels(1).OriginalTextCase
                        ' Only squares that hold a letter are outlined; empty cells keep no
                        ' borders.
                        If thisCell.Labels(1).Text <> String.Empty Then
                            thisCell.Borders.Bottom = True
                            thisCell.Borders.Left = True
                            thisCell.Borders.Right = True
                            thisCell.Borders.Top = True
                        End If
                    End If
                    ' This sits outside the bounds check, so a skipped source position still moves
                    ' to the next target cell and keeps the two grids aligned.
                    cellIndex += 1
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies layout and styling to every cell: it fits the squares to columnWidth, centres the
    ''' grid, styles both labels, re-cases the answer text, then shades orphaned squares and applies
    ''' hints. It must run before SetLocationLeft and SetLocationTop.
    ''' </summary>
    Friend Sub Refresh(ByVal myFont As Font, ByVal color As Color, ByVal keyColor As Color, ByVal columnWidth As Integer, ByVal squareSize As Integer, ByVal textCase As TextCaseExtendedEnumeration, ByVal lineColor As Color, ByVal orphanedSquareColor As Color, ByVal backgroundColor As Color, ByVal hints As String, ByVal hintsColor As Color, ByVal numberingColor As Color, ByVal numberingFont As Font, ByVal squareColor As Color)

        m_cellWidth = squareSize
        ' Shrinks the squares when the grid would be too wide. With squareSize 30, 12 columns and
        ' columnWidth 300, 360 > 300, so the width becomes CInt(300 / 12) = 25. CInt rounds the
        ' division to the nearest integer.
        If m_columns.Count * m_cellWidth > columnWidth Then
            m_cellWidth = CInt(columnWidth / m_columns.Count)
        End If
        Me.Height = m_cellWidth * m_rows.Count
        Me.Width = m_cellWidth * m_columns.Count
        ' Half the spare width centres the grid. With columnWidth 300 and a grid 250 wide, the
        ' spare width is 50 and the offset is 25. A spare width of 1 or less gives no offset.
        Dim leftAdjustment1 As Integer = columnWidth - Me.Width
        If leftAdjustment1 > 1 Then
            m_leftAdjustment = leftAdjustment1 \ 2
        Else
            m_leftAdjustment = 0
        End If

        For Each cell As Cell In Me.m_cells
            cell.Width = m_cellWidth
            cell.Height = m_cellWidth
            cell.Borders.Color = lineColor
            cell.Borders.Width = 1.0!
            cell.SquareColor = squareColor
            For Each labelX As XLabel In cell.Labels
                labelX.Height = cell.Height
                labelX.Borders.Color = lineColor
                labelX.Borders.Width = 1.0!
                ' Label 0 is the numbering text, drawn at the top-left with no box. Label 1 is the
                ' answer letter, centred at the bottom inside its rectangle.
                If labelX.Index = 0 Then
                    labelX.Width = cell.Width
                    labelX.Alignment = StringAlignment.Near
                    labelX.LineAlignment = StringAlignment.Near
                    labelX.DrawInRectangle = False
                    labelX.Color = numberingColor
                    ' Each numbering label gets its own Font clone, while all answer labels share
                    ' the single myFont instance passed in.
                    labelX.Font = CType(numberingFont.Clone, Font)
                Else
                    labelX.Width = cell.Width
                    labelX.Alignment = StringAlignment.Center
                    labelX.LineAlignment = StringAlignment.Far
                    labelX.DrawInRectangle = True
                    ' Text is rebuilt from OriginalTextCase on every refresh, so switching between
                    ' case modes always starts from the stored original rather than from an
                    ' already converted value.
                    labelX.Text = StringUtilities.ChangeTextCase(labelX.OriginalTextCase, textCase)
                    labelX.Color = keyColor
                    labelX.Font = myFont
                End If
            Next
        Next

        ' Hints are processed last because they overwrite the keyColor just assigned with
        ' hintsColor.
        ColorOrphanedSquares(orphanedSquareColor, backgroundColor)

        ProcessHints(hints, hintsColor)
    End Sub

    ''' <summary>
    ''' Marks answer labels as hints according to the mode string and colours them. All flags are
    ''' cleared first, so calling it again with a different mode leaves no hints from the earlier
    ''' mode.
    ''' </summary>
    Public Sub ProcessHints(ByVal hints As String, ByVal hintsColor As Color)
        For Each cell As Cell In m_cells
            cell.Labels(1).Hint = False
        Next
        Select Case hints
            ' "None" leaves every flag cleared.
            Case "None"
            Case "Across Words"
                For Each cell As Cell In m_cells
                    If cell.Labels(1).Horizontal Then
                        cell.Labels(1).Hint = True
                    End If
                Next
            Case "Down Words"
                For Each cell As Cell In m_cells
                    If cell.Labels(1).Vertical Then
                        cell.Labels(1).Hint = True
                    End If
                Next
            ' Reveals the letter in every cell whose numbering label has text, which are the
            ' squares where a word starts.
            Case "First Letter"
                For Each cell As Cell In m_cells
                    If cell.Labels(0).Text <> String.Empty Then
                        cell.Labels(1).Hint = True
                    End If
                Next
            ' Percentage modes reveal every LettersPerHint-th lettered cell in row-major order.
            ' Any unrecognised string uses 5, the same as "20%".
            Case Else
                Randomize()
                Dim LettersPerHint As Integer
                Select Case hints
                    Case "5%"
                        LettersPerHint = 20
                    Case "10%"
                        LettersPerHint = 10
                    Case "20%"
                        LettersPerHint = 5
                    Case "33%"
                        LettersPerHint = 3
                    Case Else
                        LettersPerHint = 5
                End Select

                ' Starting j at LettersPerHint − 2 puts the first hint on the third lettered cell.
                ' With LettersPerHint 5, j goes 3→4 and then 4→5, the third cell matches and
                ' resets j, and the next hints fall on the 8th, 13th and so on.
                Dim j As Integer = LettersPerHint - 2
                For Each cell As Cell In m_cells
                    If cell.Labels(1).Text <> String.Empty Then
                        If j = LettersPerHint Then
                            cell.Labels(1).Hint = True
                            j = 0
                        End If
                        j += 1
                    End If
                Next
        End Select
        ' Only hinted labels are recoloured; other labels keep the colour they already have.
        For Each cell As Cell In m_cells
            If cell.Labels(1).Hint Then
                cell.Labels(1).Color = hintsColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds empty cells that have a lettered square directly above, below, left and right, and
    ''' sets their background. Row and column are counters that advance with i in row-major order,
    ''' so the neighbours are i ± 1 and i ± columnCount. A cell on the edge never qualifies, because
    ''' its missing side stays False.
    ''' </summary>
    Private Sub ColorOrphanedSquares(ByVal orphanedSquareColor As Color, ByVal backgroundColor As Color)
        Dim row As Integer
        Dim column As Integer
        Dim squareAbove As Boolean
        Dim squareBelow As Boolean
        Dim squareLeft As Boolean
        Dim squareRight As Boolean
        For i As Integer = 0 To m_cells.Count - 1
            squareAbove = False
            squareBelow = False
            squareLeft = False
            squareRight = False
            If m_cells(i).Labels(1).Text = String.Empty Then
                ' The edge checks stop i − 1 and i + 1 from wrapping to the neighbouring row and
                ' stop the vertical offsets from leaving the list.
                If column <> 0 Then
                    If m_cells(i - 1).Labels(1).Text <> String.Empty Then
                        squareLeft = True
                    End If
                End If
                If column <> m_columns.Count - 1 Then
                    If m_cells(i + 1).Labels(1).Text <> String.Empty Then
                        squareRight = True
                    End If
                End If
                If row <> 0 Then
                    If m_cells(i - m_columns.Count).Labels(1).Text <> String.Empty Then
                        squareAbove = True
                    End If
                End If
                If row <> m_rows.Count - 1 Then
                    If m_cells(i + m_columns.Count).Labels(1).Text <> String.Empty Then
                        squareBelow = True
                    End If
                End If

                If squareAbove And squareBelow And squareLeft And squareRight Then
                    ' An ARGB value of −1 has every bit set, which is opaque white. On a white
                    ' background orphaned squares get orphanedSquareColor; otherwise they take the
                    ' background colour. Cells that are not orphaned keep whatever BackgroundColor
                    ' they already had.
                    Select Case backgroundColor.ToArgb.ToString(System.Globalization.CultureInfo.InvariantCulture)
                        Case "-1"
                            m_cells(i).BackgroundColor = orphanedSquareColor
                        Case Else
                            m_cells(i).BackgroundColor = backgroundColor

                    End Select
                End If
            End If
            ' Keeps row and column in step with i, wrapping to the next row after the last column.
            column += 1
            If column = m_columns.Count Then
                row += 1
                column = 0
            End If
        Next
    End Sub

#End Region

#Region "Format"

    ''' <summary>
    ''' Places the columns m_cellWidth apart, starting at left plus the centring offset, and each
    ''' cell takes its column's left edge. For example, left 10, offset 25 and width 25 put the
    ''' columns at 35, 60, 85 and so on.
    ''' </summary>
    Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
        Me.Left = left + m_leftAdjustment
        Dim curentLeft As Integer = Me.Left
        For Each column As Column In m_columns
            column.SetLocationLeft(curentLeft)
            curentLeft += m_cellWidth
        Next
        For Each row As Row In m_rows
            row.SetLocationLeft(Me.Left)
        Next
        For Each cell As Cell In m_cells
            cell.SetLocationLeft(m_columns.Item(cell.ColumnIndex).Left)
        Next
    End Sub

    ''' <summary>
    ''' Stacks the rows down from top at Height divided by the row count, and each cell takes its
    ''' row's top. With no rows the division throws and is caught, rowHeight stays 0, and the row
    ''' and cell loops have nothing to place.
    ''' </summary>
    Public Overrides Sub SetLocationTop(ByVal top As Integer)
        Me.Top = top
        For Each column As Column In m_columns
            column.SetLocationTop(Me.Top)
        Next
        Dim rowHeight As Integer
        Try
            rowHeight = Me.Height \ m_rows.Count
        Catch ex As System.DivideByZeroException

        End Try
        Dim currentTop As Integer = Me.Top
        For Each row As Row In m_rows
            row.SetLocationTop(currentTop)
            currentTop += rowHeight
        Next
        For Each cell As Cell In m_cells
            cell.SetLocationTop(m_rows.Item(cell.RowIndex).Top)
        Next
    End Sub

    ''' <summary>
    ''' Shifts the table and every row, column and cell by the same delta; each cell moves its
    ''' labels as well.
    ''' </summary>
    Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
        Me.Left = Me.Left + leftAdjustment
        For Each row As Row In m_rows
            row.AdjustLocationLeft(leftAdjustment)
        Next
        For Each column As Column In m_columns
            column.AdjustLocationLeft(leftAdjustment)
        Next
        For Each cell As Cell In m_cells
            cell.AdjustLocationLeft(leftAdjustment)
        Next
    End Sub

    ''' <summary>
    ''' Vertical counterpart of AdjustLocationLeft, moving every part by topAdjustment.
    ''' </summary>
    Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
        Me.Top = Me.Top + topAdjustment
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

#End Region

#Region "Output"
    ''' <summary>
    ''' Draws in three full passes rather than per cell, so no neighbour's fill can cover borders,
    ''' and text sits above both fills and lines.
    ''' </summary>
    Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
        For Each cell As Cell In Me.m_cells
            cell.DrawBackground(graphics, offsetLeft, offsetTop, zoom)
        Next
        For Each cell As Cell In Me.m_cells
            cell.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
        Next
        For Each cell As Cell In Me.m_cells
            cell.DrawLabels(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        Next
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Writes Columns and Rows first and then CellValues; ReadTable reads the first two children by
    ''' position, so this order must be kept. Only cells with an answer letter are written, each
    ''' identified by its row-major Index.
    ''' </summary>
    Friend Function WriteTable(ByVal writer As XmlTextWriter) As XmlTextWriter
        writer.WriteStartElement("Table", "http://www.zallalor.com")
        writer.WriteElementString("Columns", CStr(m_columns.Count))
        writer.WriteElementString("Rows", CStr(m_rows.Count))

        writer.WriteStartElement("CellValues", "http://www.zallalor.com")
        For Each cell As Cell In m_cells
            If cell.Labels(1).Text <> String.Empty Then
                writer.WriteStartElement("Cell")
                ' Index comes first inside each Cell element, because ReadTable selects the target
                ' cell on Index and applies the following label values to it.
                writer.WriteElementString("Index", CStr(cell.Index))
                writer.WriteElementString("Label0Text", cell.Labels(0).Text)
                writer.WriteElementString("Label1Text", cell.Labels(1).Text)
                writer.WriteElementString("Label1OriginalText", cell.Labels(1).OriginalTextCase)
                writer.WriteEndElement()
            End If
        Next
        writer.WriteEndElement()

        ' Write the Close tag for the root element.
        writer.WriteEndElement()
        Return writer
    End Function

    ''' <summary>
    ''' Rebuilds the grid from XML written by WriteTable. The first child of Table is read as the
    ''' column count and the second as the row count, by position rather than by name.
    ''' BuildAfterOpen then creates empty cells, and each stored Cell fills the cell at its Index. A
    ''' Nothing iterator leaves the table unchanged.
    ''' </summary>
    Friend Sub ReadTable(ByVal myIterator As XPath.XPathNodeIterator)
        If myIterator IsNot Nothing Then

            Dim cellIterator As XPath.XPathNodeIterator
            Dim rowsAndColumns As XPath.XPathNodeIterator
            Dim numberOfColumns As Integer
            Dim numberOfRows As Integer

            Dim wordlistIterator As XPath.XPathNodeIterator
            Dim myCell As Cell = Nothing
            ' The final True lets the search match the current node itself if it is the Table
            ' element.
            cellIterator = myIterator.Current.SelectDescendants("Table", "http://www.zallalor.com", True)
            cellIterator.MoveNext()
            wordlistIterator = cellIterator.Current.SelectChildren(XPath.XPathNodeType.Element)
            wordlistIterator.MoveNext()
            numberOfColumns = CInt(wordlistIterator.Current.Value)
            wordlistIterator.MoveNext()
            numberOfRows = CInt(wordlistIterator.Current.Value)
            BuildAfterOpen(numberOfColumns, numberOfRows)
            wordlistIterator.MoveNext()
            rowsAndColumns = wordlistIterator.Current.SelectChildren(XPath.XPathNodeType.Element)
            If rowsAndColumns.Count > 0 Then
                Do While rowsAndColumns.MoveNext
                    wordlistIterator = rowsAndColumns.Current.SelectChildren(XPath.XPathNodeType.Element)
                    Do While wordlistIterator.MoveNext()
                        Select Case wordlistIterator.Current.Name
                            Case "Index"
                                Dim index As Integer
                                index = CInt(wordlistIterator.Current.Value)
                                myCell = m_cells(index)
                                ' A stored cell always held a letter, so its borders are switched
                                ' on, as Transfer does for lettered cells.
                                myCell.Borders.ShowAll(True)
                            Case "Label0Text"
                                ' Label elements update the cell chosen by the most recent Index
                                ' element; any that appear before the first Index are ignored.
                                If myCell IsNot Nothing Then myCell.Labels(0).Text = wordlistIterator.Current.Value
                            Case "Label1Text"
                                If myCell IsNot Nothing Then myCell.Labels(1).Text = wordlistIterator.Current.Value
                            Case "Label1OriginalText"
                                If myCell IsNot Nothing Then myCell.Labels(1).OriginalTextCase = wordlistIterator.Current.Value
                        End Select
                    Loop
                Loop
            End If
        End If
    End Sub
#End Region

#Region "Clone"
    ''' <summary>
    ''' MemberwiseClone copies the width and offset fields, and the three collection fields are then
    ''' replaced with the results of each collection's Clone rather than keeping the original's
    ''' references.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim myCrosswordTable As CrosswordTable = CType(MyBase.MemberwiseClone(), CrosswordTable)
        myCrosswordTable.m_columns = CType(m_columns.Clone, TCollection(Of Column))
        myCrosswordTable.m_rows = CType(m_rows.Clone, TCollection(Of Row))
        myCrosswordTable.m_cells = CType(m_cells.Clone, TCollection(Of Cell))
        Return myCrosswordTable
    End Function


#End Region

    ''' <summary>
    ''' A column only records a position; cells copy their left edge from their column in
    ''' SetLocationLeft.
    ''' </summary>
    Friend Class Column
        Implements ICloneable

        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Sub SetLocationLeft(ByVal left As Integer)
            Me.Left = left
        End Sub
        Public Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
        End Sub

        Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left = Me.Left + leftAdjustment
        End Sub

        Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top = Me.Top + topAdjustment
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim myColumn As Column = CType(MyBase.MemberwiseClone, Column)
            Return myColumn
        End Function

    End Class

    ''' <summary>
    ''' A row records a position; cells copy their top edge from their row in SetLocationTop.
    ''' </summary>
    Friend Class Row
        Implements ICloneable

        Public Property Left() As Integer
        Public Property Top() As Integer

        Public Sub SetLocationLeft(ByVal left As Integer)
            Me.Left = left
        End Sub
        Public Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
        End Sub

        Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left = Me.Left + leftAdjustment
        End Sub

        Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top = Me.Top + topAdjustment
        End Sub


        Public Function Clone() As Object Implements ICloneable.Clone
            Dim myRow As Row = CType(MyBase.MemberwiseClone, Row)
            Return myRow
        End Function
    End Class

    ''' <summary>
    ''' One grid square: label 0 holds numbering text and label 1 holds the answer letter. Index is
    ''' its row-major position, and RowIndex and ColumnIndex select the row and column it is
    ''' positioned from.
    ''' </summary>
    Friend Class Cell
        Implements ICloneable

        Private _labels As XLabelCollection
        Private _borders As Borders

        Public Property Index() As Integer
        Public Property ColumnIndex() As Integer
        Public Property RowIndex() As Integer

        Public ReadOnly Property Labels() As XLabelCollection
            Get
                Return _labels
            End Get
        End Property

        Public ReadOnly Property Borders() As Borders
            Get
                Return _borders
            End Get
        End Property

        Public Property Width() As Integer
        Public Property Height() As Integer
        Public Property Left() As Integer
        Public Property Top() As Integer

        Public Property BackgroundColor() As Color
        Public Property SquareColor() As Color

        Public Sub New()
            _labels = New XLabelCollection
            _borders = New Borders()
        End Sub

        ''' <summary>
        ''' Parameters are taken in column, row order and stored in ColumnIndex and RowIndex.
        ''' </summary>
        Public Sub New(ByVal columnIndex As Integer, ByVal rowIndex As Integer)
            _labels = New XLabelCollection
            _borders = New Borders()
            Me.ColumnIndex = columnIndex
            Me.RowIndex = rowIndex
        End Sub


        ''' <summary>
        ''' Sets exactly two labels by position, which matches the two labels every cell receives
        ''' when it is built.
        ''' </summary>
        Public Sub SetLocationLeft(ByVal left As Integer)
            Me.Left = left
            Labels.Item(0).Left = left
            Labels.Item(1).Left = left
        End Sub

        Public Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            For Each label As XLabel In Labels
                label.Top = top
            Next
        End Sub

        Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left = Me.Left + leftAdjustment
            For Each label As XLabel In Labels
                label.Left = label.Left + leftAdjustment
            Next
        End Sub

        Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top = Me.Top + topAdjustment
            For Each label As XLabel In Labels
                label.Top = label.Top + topAdjustment
            Next
        End Sub


        ''' <summary>
        ''' The numbering label is always drawn. The answer letter is drawn only for the key, or for
        ''' a hinted square when the puzzle itself is drawn.
        ''' </summary>
        Friend Sub DrawLabels(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            Me.Labels.Item(0).Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            If drawKey Then
                Me.Labels.Item(1).Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Else
                If Me.Labels.Item(1).Hint Then
                    Me.Labels.Item(1).Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                End If
            End If
        End Sub

        Friend Sub DrawBorders(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
            ' Position and size are scaled by zoom first, and the offsets are then subtracted in
            ' scaled units.
            Dim thisLeft As Single = Me.Left * zoom - offsetLeft
            Dim thisTop As Single = (Me.Top * zoom) - offsetTop
            Dim thisWidth As Single = Me.Width * zoom
            Dim thisHeight As Single = Me.Height * zoom
            Borders.Draw(graphics, zoom, thisLeft, thisTop, thisWidth, thisHeight)
        End Sub

        ''' <summary>
        ''' Fills the square with BackgroundColor and then, if it holds a letter, paints over it
        ''' with SquareColor. The first brush is disposed before it is replaced, and Finally
        ''' disposes whichever brush is current.
        ''' </summary>
        Friend Sub DrawBackground(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
            Dim bkgrndBrush As SolidBrush = Nothing
            Try
                bkgrndBrush = New SolidBrush(BackgroundColor)
                Dim thisLeft As Single = Me.Left * zoom - offsetLeft
                Dim thisTop As Single = (Me.Top * zoom) - offsetTop
                Dim thisWidth As Single = Me.Width * zoom
                Dim thisHeight As Single = Me.Height * zoom
                Dim myRectangleF As New RectangleF(thisLeft, thisTop, thisWidth, thisHeight)
                graphics.FillRectangle(bkgrndBrush, myRectangleF)

                If Me.Labels.Item(1).Text <> String.Empty Then
                    bkgrndBrush.Dispose()
                    bkgrndBrush = New SolidBrush(SquareColor)
                    graphics.FillRectangle(bkgrndBrush, myRectangleF)
                End If
            Finally
                If bkgrndBrush IsNot Nothing Then
                    bkgrndBrush.Dispose()
                End If
            End Try
        End Sub

#Region "Clone"
        ''' <summary>
        ''' Replaces the label collection and borders with the results of their Clone calls, so the
        ''' copy does not keep the original's references to them.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim myCell As Cell = CType(MyBase.MemberwiseClone, Cell)
            myCell._labels = CType(Me.Labels.Clone, XLabelCollection)
            myCell._borders = CType(Me.Borders.Clone, Borders)
            Return myCell
        End Function

#End Region
    End Class

End Class
End Namespace
