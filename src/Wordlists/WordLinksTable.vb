' Builds and draws a six-column word-link grid in which each row pairs a numbered first word and
' its hidden answer with a second word, and connects the two through connector cells. Build must
' run first: it turns each value set into one row of six cells, which are stored row by row in one
' flat collection, so the cell at row r and column c sits at index columnCount * r + c. Refresh
' then sizes the columns and styles the labels. SetLocationLeft and SetLocationTop place the grid
' using those widths and heights. Draw paints the labels and answer lines, and a dot at both ends
' of each matched connector pair; the lines between the dots appear only when the key is drawn.
' GridSection is a separate helper that picks a random blank block inside a rectangular range of
' rows and columns.
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Components
Imports System.Drawing

Namespace Wordlists
    Public Class WordLinksTable
        Inherits Items.Item

#Region "NONPUBLIC VARS------------------------------------------------------------------------------------------------------"
        ''' <summary>
        ''' Holds the width and left edge of each column; Build always creates six.
        ''' </summary>
        Private m_columns As New TCollection(Of Column)
        Private m_rows As New TCollection(Of Row)
        ''' <summary>
        ''' The flat, row-major cell store; every indexed lookup below computes columnCount *
        ''' rowIndex + columnIndex.
        ''' </summary>
        Private m_cells As New TCollection(Of Cell)
        ''' <summary>
        ''' Offset added to the left position passed to SetLocationLeft.
        ''' </summary>
        Private m_leftAdjustment As Integer
        ''' <summary>
        ''' Text colour, set by Refresh and ApplyFontColorChange; DrawLines also uses it as the fill
        ''' for the connector dots.
        ''' </summary>
        Private m_color As Color
        ''' <summary>
        ''' Colour given to the connecting lines; only Refresh assigns it.
        ''' </summary>
        Private m_keyColor As Color
        ''' <summary>
        ''' Kept by reference from Build; Refresh scans it again to measure the widest texts, so it
        ''' must still match the rows that Build created.
        ''' </summary>
        Private m_valueSets As TCollection(Of WordLinksValueSet)
        ''' <summary>
        ''' Suffix written after each item number; ApplyItemNumbering replaces it and Refresh uses
        ''' it to measure the widest number.
        ''' </summary>
        Private m_numberingDecoration As String = "."
#End Region

#Region "PUBLIC METHODS------------------------------------------------------------------------------------------------------"
        ''' <summary>
        ''' Discards any previous grid and creates one row per value set, with six cells per row.
        ''' Only label texts, connectors and answer-line visibility are set here; sizes, fonts and
        ''' positions come later from Refresh and the SetLocation methods.
        ''' </summary>
        Public Sub Build(ByVal valueSets As TCollection(Of WordLinksValueSet))
            m_valueSets = valueSets
            m_columns.Clear()
            m_rows.Clear()
            m_cells.Clear()
            Dim column As Column
            Dim row As Row
            Dim numberOfColumns As Integer
            Dim numberOfRows As Integer
            Dim index As Integer
            Dim cell As Cell

            Dim label As XLabel
            Dim valueSet As WordLinksValueSet

            ' The column roles are fixed: 0 number, 1 first word plus answer, 2 first connector, 3
            ' spacer, 4 second connector, 5 second word.
            numberOfColumns = 6
            numberOfRows = m_valueSets.Count

            'Create Columns
            For index = 0 To numberOfColumns - 1
                column = New Column
                m_columns.Add(column)
            Next
            'Create Rows
            For i As Integer = 0 To numberOfRows - 1
                row = New Row
                m_rows.Add(row)
            Next
            'create the cells
            For rowIndex = 0 To m_rows.Count - 1
                ' Row index and value-set index are the same, so row r always shows
                ' m_valueSets(r).
                valueSet = m_valueSets(rowIndex)
                For columnIndex = 0 To m_columns.Count - 1
                    cell = New Cell
                    cell.RowIndex = rowIndex
                    ' Hidden by default; only the column-1 cell turns its answer line on, and
                    ' DrawLabels reads Labels(1) only for visible lines.
                    cell.AnswerLine.Visible = False
                    ' Every branch adds at least one label, because Refresh, SetLocationLeft and
                    ' DrawLines all read Labels(0) of every cell.
                    Select Case columnIndex
                        Case 0
                            label = New XLabel
                            label.Text = valueSet.NumberText
                            cell.Labels.Add(label)
                        Case 1
                            label = New XLabel
                            ' The leading space keeps the first word off the numbering column.
                            label.Text = " " & valueSet.WordLink1Text
                            cell.Labels.Add(label)
                            ' The second label holds the answer; Refresh marks it TextOnKeyOnly
                            ' and SetLocationLeft places it just after the first word.
                            label = New XLabel
                            label.Text = valueSet.AnswerText
                            cell.Labels.Add(label)
                            cell.AnswerLine.Visible = True
                        Case 2
                            label = New XLabel
                            ' DrawLines matches this value against the Connector of column-4 cells
                            ' to find where this row's line ends.
                            cell.Connector = valueSet.Connector1
                            cell.Labels.Add(label)
                        Case 3
                            ' The empty label in column 3 only fills space; Refresh gives this
                            ' column whatever width is left over.
                            label = New XLabel
                            cell.Labels.Add(label)
                        Case 4
                            label = New XLabel
                            cell.Connector = valueSet.Connector2
                            cell.Labels.Add(label)
                        Case 5
                            label = New XLabel
                            label.Index = 0
                            label.Text = valueSet.WordLink2Text
                            cell.Labels.Add(label)
                    End Select
                    m_cells.Add(cell)
                    index += 1
                Next
            Next
        End Sub
        ''' <summary>
        ''' Writes consecutive numbers into the column-0 label of each row, starting at
        ''' itemNumbering, and returns the next unused number so that a following item can continue
        ''' the sequence. For example, 5 with three rows gives 5., 6. and 7., and the call returns
        ''' 8.
        ''' </summary>
        Public Function ApplyItemNumbering(ByVal itemNumbering As Integer, ByVal decoration As String, ByVal drawInCircle As Boolean) As Integer
            Dim index As Integer
            Dim cell As Cell
            Dim currentNumber As Integer

            currentNumber = itemNumbering
            ' The decoration is stored even in circle mode, because Refresh still measures the
            ' widest number with it.
            m_numberingDecoration = decoration
            For rowIndex = 0 To m_rows.Count - 1
                ' The first cell of each row, which is the numbering cell.
                index = m_columns.Count * rowIndex
                cell = m_cells(index)
                If Not drawInCircle Then
                    cell.Labels(0).Text = CStr(currentNumber) & decoration
                Else
                    ' In circle mode the decoration is left off and the circle marks the number
                    ' instead.
                    cell.Labels(0).Text = CStr(currentNumber)
                    cell.Labels(0).DrawInCircle = True
                End If
                currentNumber += 1
            Next
            Return currentNumber
        End Function
        ''' <summary>
        ''' Each numbering label gets its own clone of the font, so the labels do not share one Font
        ''' instance.
        ''' </summary>
        Friend Sub ApplyGlobalNumberingFontChange(ByVal newFont As Font)
            Dim index As Integer
            Dim cell As Cell

            For rowIndex = 0 To m_rows.Count - 1
                index = m_columns.Count * rowIndex
                cell = m_cells(index)
                cell.Labels(0).Font = CType(newFont.Clone, Font)
            Next
        End Sub
        ''' <summary>
        ''' Recolours only the numbering labels; other text keeps its colour.
        ''' </summary>
        Public Sub ApplyGlobalNumberingColorChange(ByVal newColor As Color)
            Dim index As Integer
            Dim cell As Cell
            For rowIndex = 0 To m_rows.Count - 1
                index = m_columns.Count * rowIndex
                cell = m_cells(index)
                cell.Labels(0).Color = newColor
            Next
        End Sub
        ''' <summary>
        ''' Sizes the grid for the given fonts and total width and styles every label. Columns 0, 1
        ''' and 5 are measured from their content, columns 2 and 4 are fixed at 10 and 20, and
        ''' column 3 takes the rest. For example, with columnWidth 500 and widths of 30, 120, 10, 20
        ''' and 90, column 3 gets 230. If the content is wider than columnWidth, column 3 goes
        ''' negative. This must run before SetLocationLeft and SetLocationTop, which use these
        ''' widths and the height.
        ''' </summary>
        Public Sub Refresh(ByVal myFont As Font, _
            ByVal color As Color, _
            ByVal keyColor As Color, _
            ByVal columnWidth As Integer, _
            ByVal numberingFont As Font, _
            ByVal numberingColor As Color, _
            ByVal answerLineColor As Color, _
            ByVal answerLineWidth As Integer, _
            ByVal answerLineVisible As Boolean, _
            ByVal verticalSpacing As Integer, _
            ByVal startingNumber As Integer, _
            ByVal answerLineDashStyle As Drawing2D.DashStyle)

            Dim lineHeight As Integer
            Dim rowHeight As Integer
            Dim index As Integer
            Dim wordLink1MaxWidth As Integer
            Dim wordLink2MaxWidth As Integer
            Dim wordLink1 As String = String.Empty
            Dim wordLink2 As String = String.Empty
            Dim numberingMaxWidth As Integer
            Dim maxNumber As String

            m_color = color
            m_keyColor = keyColor
            ' One text line's height, taken from the height of "M" in the body font.
            lineHeight = StringUtilities.GetSingleLineStringHeight("M", myFont)
            ' For example, a line height of 16 with spacing of 8 gives rows of 24, so ten rows set
            ' Height to 240 below.
            rowHeight = lineHeight + verticalSpacing
            index = m_columns.Count * m_rows.Count - 1

            ' Measures the number one past the last row plus the decoration; for example,
            ' startingNumber 1 with nine rows measures "10.".
            maxNumber = CStr(startingNumber + m_rows.Count) & m_numberingDecoration
            numberingMaxWidth = StringUtilities.GetBufferedStringWidth(maxNumber, numberingFont)

            Dim length As Integer = 0
            ' Picks the value set whose first word plus answer has the most characters, then
            ' measures only that one string; ties keep the earlier row.
            For Each valueSet As WordLinksValueSet In m_valueSets
                If valueSet.AnswerText.Length + valueSet.WordLink1Text.Length > length Then
                    length = valueSet.AnswerText.Length + valueSet.WordLink1Text.Length
                    wordLink1 = valueSet.WordLink1Text & valueSet.AnswerText
                End If
            Next
            ' Adds 20 to the measured width of the longest first word plus answer.
            wordLink1MaxWidth = StringUtilities.GetBufferedStringWidth(wordLink1, myFont) + 20

            Dim lengthWord2 As Integer = 0
            For Each valueSet As WordLinksValueSet In m_valueSets
                If valueSet.WordLink2Text.Length > lengthWord2 Then
                    lengthWord2 = valueSet.WordLink2Text.Length
                    wordLink2 = valueSet.WordLink2Text
                End If
            Next
            wordLink2MaxWidth = StringUtilities.GetBufferedStringWidth(wordLink2, myFont)

            ' SetLocationTop later divides this height evenly back into the rows.
            Me.Height = rowHeight * m_rows.Count
            Me.Width = columnWidth

            m_columns(0).Width = numberingMaxWidth
            m_columns(1).Width = wordLink1MaxWidth
            m_columns(2).Width = 10
            m_columns(4).Width = 20
            m_columns(5).Width = wordLink2MaxWidth
            ' The spacer column absorbs whatever width the other five columns leave.
            m_columns(3).Width = columnWidth - m_columns(0).Width - m_columns(1).Width - m_columns(2).Width - m_columns(4).Width - m_columns(5).Width
            For rowIndex = 0 To m_rows.Count - 1
                For columnIndex = 0 To m_columns.Count - 1
                    index = m_columns.Count * rowIndex + columnIndex
                    Dim cell As Cell
                    cell = m_cells(index)
                    cell.Width = m_columns(columnIndex).Width
                    ' Cell.Refresh only stores the colour on the cell; label colours are set
                    ' separately below.
                    cell.Refresh(color)
                    Select Case columnIndex
                        Case 0
                            ' Far alignment inside a full-width rectangle right-aligns the
                            ' numbers, so numbers of different lengths line up on their last
                            ' character.
                            cell.Labels(0).Alignment = StringAlignment.Far
                            cell.Labels(0).Color = numberingColor
                            cell.Labels(0).Font = numberingFont
                            cell.Labels(0).Width = cell.Width
                            cell.Labels(0).Height = lineHeight
                            cell.Labels(0).DrawInRectangle = True
                        Case 1
                            ' The first word's label is sized to its own text, so SetLocationLeft
                            ' can start the answer label 2 units after it.
                            cell.Labels(0).Width = StringUtilities.GetBufferedStringWidth(cell.Labels(0).Text, myFont)
                            cell.Labels(0).Height = lineHeight
                            cell.Labels(0).Color = color
                            cell.Labels(0).Font = myFont
                            cell.Labels(0).Alignment = StringAlignment.Near

                            cell.Labels(1).Width = cell.Width
                            cell.Labels(1).Height = lineHeight
                            ' The answer label carries the key colour and shows its text only when
                            ' the key is drawn.
                            cell.Labels(1).TextOnKeyOnly = True
                            cell.Labels(1).KeyColor = keyColor
                            cell.Labels(1).Font = myFont
                            cell.Labels(1).Alignment = StringAlignment.Near

                            cell.AnswerLine.Color = answerLineColor
                            cell.AnswerLine.Width = answerLineWidth
                            ' Replaces the visibility that Build set for column 1; other columns
                            ' stay hidden.
                            cell.AnswerLine.Visible = answerLineVisible
                            cell.AnswerLine.DashStyle = answerLineDashStyle
                        ' Columns 2 through 5 each have one label, which spans the full cell
                        ' width.
                        Case Else
                            cell.Labels(0).Width = cell.Width
                            cell.Labels(0).Height = lineHeight
                            cell.Labels(0).Color = color
                            cell.Labels(0).Font = myFont
                    End Select
                Next
            Next
        End Sub
        ''' <summary>
        ''' Pushes the key colour to every label; the connecting lines keep m_keyColor, which only
        ''' Refresh changes.
        ''' </summary>
        Public Sub RefreshKeyColor(ByVal keyColor As Color)
            For Each cell As Cell In m_cells
                cell.RefreshKeyColor(keyColor)
            Next
        End Sub
        ''' <summary>
        ''' Lays the columns out from left to right by adding up their widths, then places each cell
        ''' and label at its column's left edge. For example, Left 100 with widths 30 and 120 puts
        ''' columns 0, 1 and 2 at 100, 130 and 250. Refresh must run first, because the widths come
        ''' from there.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left + m_leftAdjustment
            Dim currentLeft As Integer = Me.Left
            Dim index As Integer
            Dim cell As Cell

            For Each col As Column In m_columns
                col.SetLocationLeft(currentLeft)
                currentLeft += col.Width
            Next
            For Each row As Row In m_rows
                row.SetLocationLeft(Me.Left)
            Next
            'set each cell's location
            For rowIndex = 0 To m_rows.Count - 1
                For columnIndex = 0 To m_columns.Count - 1
                    index = m_columns.Count * rowIndex + columnIndex
                    cell = m_cells(index)
                    cell.Left = m_columns(columnIndex).Left
                    Select Case columnIndex
                        Case 1
                            cell.Labels(0).Left = cell.Left
                            ' The answer label starts 2 units after the end of the first word's
                            ' label, using the width Refresh measured.
                            cell.Labels(1).Left = cell.Left + cell.Labels(0).Width + 2
                        Case Else
                            cell.Labels(0).Left = cell.Left
                    End Select
                Next
            Next
        End Sub
        ''' <summary>
        ''' Splits Height evenly among the rows and moves each cell, and all of its labels, to the
        ''' top of its row. With no rows, the caught division by zero leaves the row height at 0.
        ''' </summary>
        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Dim height As Integer
            Dim currentTop As Integer
            Me.Top = top
            For Each column As Column In m_columns
                column.SetLocationTop(Me.Top)
            Next
            Try
                ' Integer division; a remainder is dropped, so the rows can fill slightly less
                ' than Height.
                height = Me.Height \ m_rows.Count
            Catch ex As DivideByZeroException
            End Try
            currentTop = Me.Top
            For Each row As Row In m_rows
                row.SetLocationTop(currentTop)
                currentTop += height
            Next
            For Each cell As Cell In m_cells
                ' Each cell finds its row through the RowIndex set in Build, not through its
                ' position in m_cells.
                cell.SetLocationTop(m_rows(cell.RowIndex).Top)
            Next
        End Sub
        ''' <summary>
        ''' Shifts everything by a delta without recomputing the layout, so it keeps the current
        ''' column widths and label offsets.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
            For Each Row As Row In m_rows
                Row.AdjustLocationLeft(leftAdjustment)
            Next
            For Each col As Column In m_columns
                col.AdjustLocationLeft(leftAdjustment)
            Next
            For Each cell As Cell In m_cells
                cell.AdjustLocationLeft(leftAdjustment)
            Next
        End Sub
        ''' <summary>
        ''' Same as AdjustLocationLeft, but applied to vertical positions.
        ''' </summary>
        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
            For Each col As Column In m_columns
                col.AdjustLocationTop(topAdjustment)
            Next
            For Each Row As Row In m_rows
                Row.AdjustLocationTop(topAdjustment)
            Next
            For Each cell As Cell In m_cells
                cell.AdjustLocationTop(topAdjustment)
            Next
        End Sub
        ''' <summary>
        ''' Sets the stored colour on each cell and the dot fill used by DrawLines; label colours
        ''' are not changed here.
        ''' </summary>
        Public Sub ApplyFontColorChange(ByVal newColor As Color)
            m_color = newColor
            For Each cell As Cell In m_cells
                cell.Color = newColor
            Next
        End Sub
        ''' <summary>
        ''' Labels and answer lines are drawn first, so the connecting lines and dots appear on top
        ''' of them.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)
            For Each cell As Cell In m_cells
                cell.DrawLabels(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next
            DrawLines(graphics, offsetLeft, offsetTop, zoom, drawKey)
        End Sub
        ''' <summary>
        ''' For each row, starts a line at the centre of that row's column-2 cell and scans the
        ''' column-4 cells from the top for the first one with the same Connector. If no cell
        ''' matches, that row gets no line; if several match, the first one wins. Lines are drawn
        ''' only with the key, but the end dots are always filled.
        ''' </summary>
        Friend Sub DrawLines(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal drawKey As Boolean)
            Dim index As Integer
            Dim cell1 As Cell
            Dim cell2 As Cell
            Dim Lines As New TCollection(Of XLine)
            Dim line As XLine
            Dim connector As Integer
            Dim brush As SolidBrush

            For rowIndex = 0 To m_rows.Count - 1
                index = m_columns.Count * rowIndex + 2
                cell1 = m_cells(index)
                connector = cell1.Connector
                line = New XLine
                ' X is the horizontal centre of the cell and Y is half a label height below its
                ' top.
                line.X1 = cell1.Left + cell1.Width \ 2
                line.Y1 = cell1.Top + cell1.Labels(0).Height \ 2
                'find the other end of the line 
                For index2 = 0 To m_rows.Count - 1
                    index = m_columns.Count * index2 + 4
                    cell2 = m_cells(index)
                    ' This is the same cell as cell2.
                    If m_cells(index).Connector = connector Then
                        line.X2 = cell2.Left + cell2.Width \ 2
                        line.Y2 = cell2.Top + cell2.Labels(0).Height \ 2
                        line.Color = m_keyColor
                        Lines.Add(line)
                        Exit For
                    End If
                Next
            Next
            If drawKey Then
                For Each line In Lines
                    line.Draw(graphics, offsetLeft, offsetTop, zoom)
                Next
            End If
            'store circles to be filled last so overlap isn't an issue
            Dim rect As Rectangle
            Dim x As Integer
            Dim y As Integer
            Dim width As Integer
            Dim height As Integer
            brush = Nothing
            Try
                brush = New SolidBrush(m_color)
                ' Each dot has a diameter of 8 and is centred on the line's end; zoom is applied
                ' before the offset is subtracted. For example, X1 100 with zoom 1.5 and
                ' offsetLeft 10 gives x 144 and width 12.
                For Each line In Lines
                    'Circle at start
                    x = (CInt((line.X1 - 4) * zoom)) - offsetLeft
                    y = (CInt((line.Y1 - 4) * zoom)) - offsetTop
                    width = CInt(8 * zoom)
                    height = CInt(8 * zoom)
                    rect = New Rectangle(x, y, width, height)
                    graphics.FillEllipse(brush, rect)
                    'Circle at end
                    x = (CInt((line.X2 - 4) * zoom)) - offsetLeft
                    y = (CInt((line.Y2 - 4) * zoom)) - offsetTop
                    width = CInt(8 * zoom)
                    height = CInt(8 * zoom)
                    rect = New Rectangle(x, y, width, height)
                    graphics.FillEllipse(brush, rect)
                Next
            Finally
                ' The Finally block disposes the brush even if a fill throws.
                If brush IsNot Nothing Then
                    brush.Dispose()
                End If
            End Try
        End Sub
        ''' <summary>
        ''' Gives the copy its own collection objects for columns, rows and cells; m_valueSets is a
        ''' reference field, so MemberwiseClone leaves it shared with the original.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim table As WordLinksTable
            table = CType(MemberwiseClone(), WordLinksTable)
            table.m_columns = CType(m_columns.Clone(), TCollection(Of Column))
            table.m_rows = CType(m_rows.Clone(), TCollection(Of Row))
            table.m_cells = CType(m_cells.Clone(), TCollection(Of Cell))
            Return table
        End Function
#End Region
#Region "NONPUBLIC CLASSES---------------------------------------------------------------------------------------------------"
        ''' <summary>
        ''' Holds the width and position of one grid column; the table reads Width and Left from it.
        ''' </summary>
        Friend Class Column
            Implements ICloneable
#Region "Properties----------------------------------------------------------------------------------------------------------"
            Public Property Width() As Integer
            Public Property Left() As Integer
            Public Property Top() As Integer
#End Region
#Region "PUBLIC METHODS------------------------------------------------------------------------------------------------------"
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
            ''' Its only fields are integer properties, so a MemberwiseClone copies all of its
            ''' state.
            ''' </summary>
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim column As Column
                column = CType(MemberwiseClone(), Column)
                Return column
            End Function
#End Region

        End Class
        ''' <summary>
        ''' Holds the position of one row; SetLocationTop reads Top from it to place the row's
        ''' cells.
        ''' </summary>
        Friend Class Row
            Implements ICloneable
#Region "Properties----------------------------------------------------------------------------------------------------------"
            Public Property Left() As Integer
            Public Property Top() As Integer
#End Region
#Region "PUBLIC METHODS------------------------------------------------------------------------------------------------------"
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
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim row As Row
                row = CType(MemberwiseClone(), Row)
                Return row
            End Function
#End Region
        End Class
        ''' <summary>
        ''' One grid cell with its labels and an optional answer line. In columns 2 and 4, Connector
        ''' pairs cells for DrawLines.
        ''' </summary>
        Friend Class Cell
            Implements ICloneable
#Region "NONPUBLIC VARS------------------------------------------------------------------------------------------------------"
            Private _labels As New XLabelCollection
#End Region
#Region "PROPERTIES----------------------------------------------------------------------------------------------------------"
            Public ReadOnly Property Labels() As XLabelCollection
                Get
                    Return _labels
                End Get
            End Property
            Public Property AnswerLine() As New XLine
            Public Property Connector() As Integer
            Public Property RowIndex() As Integer
            Public Property Width() As Integer
            Public Property Left() As Integer
            Public Property Top() As Integer
            Public Property Color() As Color
#End Region
#Region "PUBLIC METHODS------------------------------------------------------------------------------------------------------"
            Public Sub Refresh(ByVal color As System.Drawing.Color)
                Me.Color = color
            End Sub
            ''' <summary>
            ''' Every label in the cell takes the same top; horizontal label positions are set by
            ''' the table's SetLocationLeft.
            ''' </summary>
            Public Sub SetLocationTop(ByVal top As Integer)
                Me.Top = top
                For Each label As XLabel In Me.Labels
                    label.Top = top
                Next
            End Sub
            Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
                Me.Left += leftAdjustment
                For Each label As XLabel In Me.Labels
                    label.Left += leftAdjustment
                Next
            End Sub
            Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
                Me.Top += topAdjustment
                For Each label As XLabel In Me.Labels
                    label.Top += topAdjustment
                Next
            End Sub
            Public Sub RefreshKeyColor(ByVal keyColor As Color)
                For Each label As XLabel In Me.Labels
                    label.KeyColor = keyColor
                Next
            End Sub
#End Region
#Region "FRIEND METHODS------------------------------------------------------------------------------------------------------"
            ''' <summary>
            ''' After drawing the labels, recomputes the answer line so it runs under the answer
            ''' label, from that label's left edge to the cell's right edge. Because this happens on
            ''' every draw, the line follows any move. A visible line requires a second label.
            ''' </summary>
            Friend Sub DrawLabels(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As System.Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
                For Each label As XLabel In Me.Labels
                    label.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Next
                If Me.AnswerLine.Visible Then
                    Me.AnswerLine.X1 = Me.Labels(1).Left
                    Me.AnswerLine.X2 = Me.Left + Me.Width
                    Me.AnswerLine.Y1 = Me.Labels(1).Top + Me.Labels(1).Height
                    Me.AnswerLine.Y2 = Me.Labels(1).Top + Me.Labels(1).Height
                    Me.AnswerLine.Draw(graphics, offsetLeft, offsetTop, zoom)
                End If
            End Sub
#End Region
            ''' <summary>
            ''' Clones the labels and the answer line so the copy can be moved and restyled without
            ''' changing the original.
            ''' </summary>
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim cell As Cell
                cell = CType(MemberwiseClone(), Cell)
                cell._labels = CType(Me.Labels.Clone, XLabelCollection)
                cell.AnswerLine = CType(Me.AnswerLine.Clone, XLine)
                Return cell
            End Function
        End Class
#End Region
    End Class
    ''' <summary>
    ''' Describes a block of rows and columns; CalculateHole picks a random sub-block inside it to
    ''' leave blank.
    ''' </summary>
    Public Class GridSection
#Region "PROPERTIES----------------------------------------------------------------------------------------------------------"
        Public Property NumberOfRows() As Integer
        Public Property NumberOfCols() As Integer
        Public Property FirstCol() As Integer
        Public Property LastCol() As Integer
        Public Property FirstRow() As Integer
        Public Property LastRow() As Integer
        Public Property NumberOfBlankRows() As Integer
        Public Property NumberOfBlankCols() As Integer
        Public Property FirstBlankCol() As Integer
        Public Property LastBlankCol() As Integer
        Public Property FirstBlankRow() As Integer
        Public Property LastBlankRow() As Integer
#End Region
#Region "PUBLIC METHODS------------------------------------------------------------------------------------------------------"
        ''' <summary>
        ''' Rnd returns a value in [0, 1), so Int(4 * Rnd() + 4) gives 4 to 7, meaning 40 to 70
        ''' percent of the columns are blanked. Int(5 * Rnd() + 3) gives 3 to 7 and places the start
        ''' 30 to 70 percent into the leftover span. For example, 10 columns at 0.5 gives 5 blank;
        ''' at 0.6, FirstBlankCol is FirstCol + 3 and LastBlankCol is 5 beyond that. CInt rounds
        ''' halves to even, so 7 * 0.5 gives 4.
        ''' </summary>
        Public Sub CalculateHole()
            'knock out columns
            Dim percent As Integer
            Dim decimalPercent As Single
            percent = CInt(Int(4 * Rnd() + 4))
            decimalPercent = percent / 10
            NumberOfBlankCols = CInt(NumberOfCols * decimalPercent)
            percent = CInt(Int(5 * Rnd() + 3))
            decimalPercent = percent / 10
            FirstBlankCol = CInt(FirstCol + ((NumberOfCols - NumberOfBlankCols) * decimalPercent))
            LastBlankCol = FirstBlankCol + NumberOfBlankCols
            'knock out rows
            percent = CInt(Int(4 * Rnd() + 4))
            decimalPercent = percent / 10
            NumberOfBlankRows = CInt(NumberOfRows * decimalPercent)
            percent = CInt(Int(5 * Rnd() + 3))
            decimalPercent = percent / 10
            FirstBlankRow = CInt(FirstRow + ((NumberOfRows - NumberOfBlankRows) * decimalPercent))
            LastBlankRow = FirstBlankRow + NumberOfBlankRows
        End Sub
#End Region
    End Class
End Namespace
