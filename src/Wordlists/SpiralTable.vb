' Holds a grid of square cells, each carrying a numbering label and a character label, fills the
' grid with a sequence of character labels along a spiral that starts at the centre, and draws
' grid lines, spiral lines and text. Build creates columns, rows and cells, with cells in
' row-major order so a cell's index is row * columnCount + column, which LayoutSpiral and
' BadWordCheck both rely on. Refresh then sizes cells to the available column width and applies
' fonts, colours and text case. Refresh must run before SetLocationLeft and SetLocationTop,
' because they read the cell width, left adjustment and Height it stores. Draw renders in three
' passes, and Clone deep-copies the whole grid.
Namespace Wordlists
    Public Class SpiralTable
        Inherits Items.Item

#Region "Member Variables"
        ' *** columns
        Friend Class Column
            Implements ICloneable
            ''' <summary>
            ''' Only a position is held here; SetLocationLeft gives each column its own left edge,
            ''' and each cell takes its left from the column named by its ColumnIndex.
            ''' </summary>
            Public Property Left As Integer
            Public Property Top As Integer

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

            ''' <summary>
            ''' MemberwiseClone is a full copy here because the class holds only two Integer
            ''' properties.
            ''' </summary>
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim objColumn As Column = DirectCast(Me.MemberwiseClone(), Column)

                Return objColumn
            End Function
        End Class
        ''' <summary>
        ''' One entry per grid column, in left-to-right order; Build recreates it, and
        ''' SetLocationLeft spaces the entries one cell width apart.
        ''' </summary>
        Private m_columns As MyCollections.TCollection(Of Column) = New MyCollections.TCollection(Of Column)

        ' *** rows
        Friend Class Row
            Implements ICloneable
            ''' <summary>
            ''' A row's Top is what each cell in that row copies in SetLocationTop; its Left is
            ''' always the table's Left.
            ''' </summary>
            Public Property Left As Integer
            Public Property Top As Integer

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

            ''' <summary>
            ''' A member-wise copy is complete because only two Integer properties are held.
            ''' </summary>
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim objRow As Row = DirectCast(Me.MemberwiseClone(), Row)

                Return objRow
            End Function
        End Class
        ''' <summary>
        ''' One entry per grid row, top to bottom, so a cell's RowIndex indexes straight into it.
        ''' </summary>
        Private m_rows As MyCollections.TCollection(Of Row) = New MyCollections.TCollection(Of Row)

        ' *** cells
        Friend Class Cell
            Implements ICloneable

            ''' <summary>
            ''' Build adds exactly two labels: index 0 shows the number and index 1 shows the
            ''' character. SetLocationLeft, Refresh, RefreshKeyColor and DrawLabels index 0 and 1
            ''' directly, so a cell with fewer labels would fail there.
            ''' </summary>
            Private m_labels As Components.XLabelCollection = New Components.XLabelCollection
            Public ReadOnly Property Labels As Components.XLabelCollection
                Get
                    Return Me.m_labels
                End Get
            End Property
            ''' <summary>
            ''' Grid coordinates set once by Build; the table's positioning methods use them to look
            ''' up the owning column and row.
            ''' </summary>
            Public Property ColumnIndex As Integer
            Public Property RowIndex As Integer

            Public Property Width As Integer
            Public Property Height As Integer
            Public Property Left As Integer
            Public Property Top As Integer

            Public ReadOnly Property Text As String = "A"

            ''' <summary>
            ''' The cell's own box is drawn in the grid line colour; the spiral lines belong to the
            ''' borders of the labels instead.
            ''' </summary>
            Private m_borders As Components.Borders = New Components.Borders
            Public ReadOnly Property Borders As Components.Borders
                Get
                    Return Me.m_borders
                End Get
            End Property

#Region "Methods"
            ''' <summary>
            ''' Both labels share the cell's left edge, so the number and the character are laid out
            ''' over the same rectangle.
            ''' </summary>
            Public Sub SetLocationLeft(ByVal left As Integer)
                Me.Left = left

                Me.Labels(0).Left = left
                Me.Labels(1).Left = left
            End Sub
            Public Sub SetLocationTop(ByVal top As Integer)
                Me.Top = top

                For Each objLabel As Components.XLabel In Me.Labels
                    objLabel.Top = top
                Next
            End Sub

            Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
                Me.Left = Me.Left + leftAdjustment

                For Each objLabel As Components.XLabel In Me.Labels
                    objLabel.Left = objLabel.Left + leftAdjustment
                Next
            End Sub
            Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
                Me.Top = Me.Top + topAdjustment

                For Each objLabel As Components.XLabel In Me.Labels
                    objLabel.Top = objLabel.Top + topAdjustment
                Next
            End Sub

            ''' <summary>
            ''' The number label gets the plain colour and the key label gets the key colour. The
            ''' table's Refresh later replaces label 0's font with the numbering font, so calling
            ''' this alone leaves both labels in the same font.
            ''' </summary>
            Public Sub Refresh(ByVal font As Font, ByVal color As System.Drawing.Color, ByVal keyColor As System.Drawing.Color)
                Me.Labels(0).Font = font
                Me.Labels(0).Color = color

                Me.Labels(1).Font = font
                Me.Labels(1).Color = keyColor
            End Sub
            Public Sub RefreshKeyColor(ByVal keyColor As System.Drawing.Color)
                Me.Labels(1).Color = keyColor
            End Sub

            ''' <summary>
            ''' The number label is always drawn, but the character label only when drawKey is True,
            ''' so the grid can be shown with or without its key.
            ''' </summary>
            Friend Sub DrawLabels(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)
                Me.Labels(0).Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

                If drawKey = True Then
                    Me.Labels(1).Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                End If
            End Sub

            Friend Sub DrawBorders(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
                ' Model coordinates are scaled by zoom and then shifted by the scroll offset; for
                ' example, Left 50 at zoom 2 with offsetLeft 30 draws at 70.
                Dim drawLeft As Single = ((Me.Left * zoom) - offsetLeft)
                Dim drawTop As Single = ((Me.Top * zoom) - offsetTop)
                Dim drawWidth As Single = (Me.Width * zoom)
                Dim drawHeight As Single = (Me.Height * zoom)

                Me.Borders.Draw(graphics, zoom, drawLeft, drawTop, drawWidth, drawHeight)
            End Sub
            Friend Sub DrawLabelBorders(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
                For Each objLabel As Components.XLabel In Me.Labels
                    objLabel.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
                Next
            End Sub
#End Region

#Region "ICloneable Members"
            ''' <summary>
            ''' MemberwiseClone alone would leave the copy sharing the label collection and borders,
            ''' so moving or restyling one cell would change the other; both are therefore rebuilt
            ''' from clones.
            ''' </summary>
            Public Function Clone() As Object Implements System.ICloneable.Clone
                Dim objCell As Cell = DirectCast(Me.MemberwiseClone(), Cell)

                Dim objLabels As Components.XLabelCollection = New Components.XLabelCollection
                For Each objLabel As Components.XLabel In Me.Labels
                    objLabels.Add(DirectCast(objLabel.Clone(), Components.XLabel))
                Next
                objCell.m_labels = objLabels

                objCell.m_borders = DirectCast(Me.Borders.Clone(), Components.Borders)

                Return objCell
            End Function
#End Region
        End Class
        ''' <summary>
        ''' Cells in row-major order: for 4 columns, row 1 column 2 is index 6.
        ''' </summary>
        Private m_cells As MyCollections.TCollection(Of Cell) = New MyCollections.TCollection(Of Cell)

        ''' <summary>
        ''' Horizontal centring offset computed by Refresh and added to the left edge in
        ''' SetLocationLeft.
        ''' </summary>
        Private m_leftAdjustment As Integer
        ''' <summary>
        ''' Side length of every square cell, computed by Refresh and used as the column spacing in
        ''' SetLocationLeft.
        ''' </summary>
        Private m_cellWidth As Integer
#End Region

        ''' <summary>
        ''' Discards any previous grid and creates numberOfColumns * numberOfRows empty cells;
        ''' positions, sizes and text stay at their defaults until Refresh, LayoutSpiral and the
        ''' location methods run.
        ''' </summary>
        Public Sub Build(ByVal numberOfColumns As Integer, ByVal numberOfRows As Integer)
            Dim objColumn As Column
            Dim objRow As Row
            Dim objCell As Cell
            Dim objLabel As Components.XLabel

            Dim index As Integer

            ' *** clear
            Me.m_columns.Clear()
            Me.m_rows.Clear()
            Me.m_cells.Clear()

            ' *** create columns
            For i = 0 To numberOfColumns - 1
                objColumn = New Column
                Me.m_columns.Add(objColumn)
            Next

            ' *** create rows
            For i = 0 To numberOfRows - 1
                objRow = New Row
                Me.m_rows.Add(objRow)
            Next

            ' *** create cells
            For r = 0 To Me.m_rows.Count - 1
                ' Rows form the outer loop so cells are appended in row-major order, which gives
                ' the index formula row * columnCount + column.
                For c = 0 To Me.m_columns.Count - 1
                    ' *** create the cell
                    objCell = New Cell
                    objCell.RowIndex = r
                    objCell.ColumnIndex = c

                    ' *** create the labels
                    For lIndex = 0 To 1
                        ' Label Index 0 becomes the number label and Index 1 the character label;
                        ' Refresh styles each one by this Index.
                        objLabel = New Components.XLabel
                        objLabel.Index = lIndex

                        objCell.Labels.Add(objLabel)
                    Next

                    ' *** add to cells
                    Me.m_cells.Add(objCell)

                    index += 1
                Next
            Next
        End Sub

        Public Sub Refresh(ByVal myFont As Font, ByVal color As Color, ByVal keyColor As Color, _
                           ByVal gridLineColor As Color, ByVal gridLineWidth As Integer, ByVal spiralLineColor As Color, _
                           ByVal spiralLineWidth As Integer, ByVal numberingFont As Font, ByVal columnWidth As Integer, ByVal squareSize As Integer, _
                           ByVal textCase As Integer)
            ' Cells start at squareSize and shrink only when the grid would be too wide. For
            ' example, 3 columns at 40 need 120; with columnWidth 100 the size becomes 100 / 3 =
            ' 33.33, which CType rounds to the nearest Integer, 33. Width is 99, and Height is 33
            ' times the row count.
            Me.m_cellWidth = squareSize

            ' *** calculate cell width
            If (Me.m_columns.Count * Me.m_cellWidth) > columnWidth Then
                ' *** the cell width will overflow the requested column width
                ' *** adjust the cell width to fit
                Me.m_cellWidth = CType(columnWidth / Me.m_columns.Count, Integer)
            End If

            ' *** height
            Me.Height = (Me.m_cellWidth * Me.m_rows.Count)

            ' *** width
            Me.Width = (Me.m_cellWidth * Me.m_columns.Count)

            ' *** check for column overflow
            ' *** adjust the left side, if needed
            Dim widthRemainder As Integer = (columnWidth - Me.Width)
            ' Leftover width is split evenly to centre the grid. For example, 3 cells of 30 in a
            ' column of 100 leave 10, so the offset is 5. A leftover of 1 or less, or a negative
            ' one, gives no offset.
            If widthRemainder > 1 Then
                Me.m_leftAdjustment = (widthRemainder \ 2)
            Else
                Me.m_leftAdjustment = 0
            End If

            ' Every cell is square with side m_cellWidth, so SetLocationTop later derives a row
            ' height equal to that same value.
            For Each objCell As Cell In Me.m_cells
                ' *** width
                objCell.Width = Me.m_cellWidth

                ' *** height
                objCell.Height = Me.m_cellWidth

                ' *** refresh
                objCell.Refresh(myFont, color, keyColor)

                ' *** border
                objCell.Borders.Color = gridLineColor
                objCell.Borders.Width = gridLineWidth

                ' Each label fills the full cell height and takes the cell's current Top. The
                ' spiral lines come from label borders, so they get their own colour and width,
                ' separate from the grid lines.
                For Each objLabel As Components.XLabel In objCell.Labels
                    ' *** height
                    objLabel.Height = objCell.Height

                    ' *** top
                    objLabel.Top = objCell.Top

                    ' *** border
                    objLabel.Borders.Color = spiralLineColor
                    objLabel.Borders.Width = spiralLineWidth

                    ' The number label sits in the top-left corner in the numbering font. The
                    ' character label is centred at the bottom inside the cell rectangle, and its
                    ' Text is rebuilt from OriginalTextCase, which LayoutSpiral stores, so
                    ' changing textCase on a later Refresh starts again from the original text.
                    If objLabel.Index = 0 Then
                        ' *** use the cell's width
                        objLabel.Width = objCell.Width

                        ' *** draw in rectangle
                        objLabel.Alignment = StringAlignment.Near
                        objLabel.LineAlignment = StringAlignment.Near
                        objLabel.DrawInRectangle = False

                        ' *** color
                        objLabel.Color = color

                        ' *** font
                        objLabel.Font = numberingFont
                    Else
                        ' *** use the cell's width
                        objLabel.Width = objCell.Width

                        ' *** draw in rectangle
                        objLabel.Alignment = StringAlignment.Center
                        objLabel.LineAlignment = StringAlignment.Far
                        objLabel.DrawInRectangle = True

                        ' *** color
                        objLabel.KeyColor = keyColor

                        ' *** font
                        objLabel.Font = myFont

                        ' *** apply the text case
                        objLabel.Text = StringUtilities.ChangeTextCase(objLabel.OriginalTextCase, textCase)
                    End If
                Next
            Next
        End Sub

#Region "Methods"
        ''' <summary>
        ''' arrange the characters in the spiral format
        ''' </summary>
        Friend Sub LayoutSpiral(ByVal objCharLabels As MyCollections.TCollection(Of Components.XLabel), ByVal direction As DirectionEnumeration)
            ' Places one character per cell along a spiral that starts near the centre, and sets
            ' the spiral line edges on each character label. Only the Text, number and border
            ' flags are written here, so Refresh is still what applies fonts and text case.
            Dim cellIndex As Integer
            Dim counterTop As Integer
            Dim counterRight As Integer
            Dim counterBottom As Integer
            Dim counterLeft As Integer
            Dim first As Boolean

            Dim rowCount As Integer = Me.m_rows.Count
            Dim columnCount As Integer = Me.m_columns.Count

            Dim direction2 As String = String.Empty

            ' The run lengths follow the pattern left 1, down 1, right 2, up 2, left 3, down 3 and
            ' so on, each growing by 2 after it finishes. Right-moving steps are counted against
            ' cycleTop and up-moving steps against cycleRight.
            Dim cycleTop As Integer = 2
            Dim cycleRight As Integer = 2
            Dim cycleLeft As Integer = 1
            Dim cycleBottom As Integer = 1

            Dim middleRow As Integer
            Dim middleColumn As Integer

            Dim rowOffset As Integer

            ' direction2 holds the current state: "start" places the first character and then
            ' switches to "left".
            direction2 = "start"
            Dim flip As Boolean = False

            ' In DirectionIn mode the labels are walked from last to first, so the last character
            ' lands in the centre and the first at the outer end of the spiral.
            If direction = DirectionEnumeration.DirectionIn Then
                ' *** reverse listing
                For i = (objCharLabels.Count - 1) To 0 Step -1
                    flip = False
                    Select Case direction2
                        ' The start cell is the middle row, using the upper of the two middles
                        ' when the row count is even, at column columnCount \ 2. For 4x4 this is
                        ' row 1, column 2, index 6; for 5x5 it is the true centre, index 12.
                        Case "start"
                            ' *** find center cell
                            ' *** find middle row
                            middleRow = (rowCount \ 2)

                            If ((rowCount Mod 2) = 0) Then
                                ' *** set to lower number
                                middleRow = (middleRow - 1)
                            End If

                            rowOffset = (middleRow * columnCount)
                            middleColumn = (columnCount \ 2)
                            cellIndex = (rowOffset + middleColumn)

                            direction2 = "left"
                            first = True
                        Case "left"
                            cellIndex = cellIndex - 1
                            counterLeft = counterLeft + 1
                            ' When a run's last step is taken, direction2 already names the next
                            ' direction and flip marks this cell as a corner. Phase II then draws
                            ' both the edge of the new direction and the edge of the old one.
                            If counterLeft = cycleLeft Then
                                direction2 = "down"
                                counterLeft = 0
                                cycleLeft = cycleLeft + 2

                                flip = True
                            End If
                        ' A down step adds a whole row's width to the index, because cells are
                        ' stored row-major.
                        Case "down"
                            cellIndex = cellIndex + columnCount
                            counterBottom = counterBottom + 1
                            If counterBottom = cycleBottom Then
                                direction2 = "right"
                                counterBottom = 0
                                cycleBottom = cycleBottom + 2

                                flip = True
                            End If
                        Case "right"
                            cellIndex = cellIndex + 1
                            counterRight = counterRight + 1
                            If counterRight = cycleTop Then
                                direction2 = "up"
                                counterRight = 0
                                cycleTop = cycleTop + 2

                                flip = True
                            End If
                        ' An up step subtracts a row's width. For 4x4 the full walk visits 6, 5,
                        ' 9, 10, 11, 7, 3, 2, 1, 0, 4, 8, 12, 13, 14, 15, so 16 characters end
                        ' exactly on the last cell.
                        Case "up"
                            cellIndex = cellIndex - columnCount
                            counterTop = counterTop + 1
                            If counterTop = cycleRight Then
                                direction2 = "left"
                                counterTop = 0
                                cycleRight = cycleRight + 2

                                flip = True
                            End If
                    End Select

                    With Me.m_cells(cellIndex)
                        ' *** character
                        .Labels(1).Text = objCharLabels(i).Text
                        ' The text as given is also kept in OriginalTextCase, so Refresh can
                        ' reapply any text case without losing it.
                        .Labels(1).OriginalTextCase = objCharLabels(i).Text

                        ' *** number
                        If objCharLabels(i).Tag1 <> String.Empty Then
                            ' A non-empty Tag1 must parse as an Integer. It is shown one higher,
                            ' so Tag1 "0" displays as "1".
                            Dim tempValue As Integer = CType(objCharLabels(i).Tag1, Integer)
                            .Labels(0).Text = (tempValue + 1).ToString(System.Globalization.CultureInfo.CurrentCulture)
                        End If
                        ' *** formatting for display
                        ' *** default border - everything
                        .Borders.Right = True
                        ' Every placed cell gets a full grid box; only cells that receive a
                        ' character are given a box here.
                        .Borders.Bottom = True
                        .Borders.Left = True
                        .Borders.Top = True

                        ' The centre cell is closed on the bottom and right. Phase II then adds
                        ' the top, leaving it open on the left, where the spiral leaves.
                        If first = True Then
                            ' *** phase I
                            .Labels(1).Borders.Bottom = True
                            .Labels(1).Borders.Right = True

                            first = False
                        End If

                        ' *** phase II
                        Select Case direction2
                            ' The spiral edge sits on the top while moving left, on the left while
                            ' moving down, on the bottom while moving right, and on the right
                            ' while moving up. These flags are only ever set to True here.
                            Case "right"
                                .Labels(1).Borders.Bottom = True
                                ' On the corner from down to right, the cell keeps the left edge
                                ' of the down run as well as the bottom edge of the right run.
                                If flip = True Then
                                    .Labels(1).Borders.Left = True
                                End If
                            Case "left"
                                .Labels(1).Borders.Top = True
                                If flip = True Then
                                    .Labels(1).Borders.Right = True
                                End If
                            Case "up"
                                .Labels(1).Borders.Right = True
                                If flip = True Then
                                    .Labels(1).Borders.Bottom = True
                                End If
                            Case "down"
                                .Labels(1).Borders.Left = True
                                If flip = True Then
                                    .Labels(1).Borders.Top = True
                                End If
                        End Select

                    End With
                Next
            Else
                ' Forward mode walks the same path in the same order, but the first character is
                ' placed in the centre.
                For i = 0 To (objCharLabels.Count - 1)
                    flip = False
                    Select Case direction2
                        Case "start"
                            ' *** find center cell
                            ' *** find middle row
                            middleRow = (rowCount \ 2)

                            If ((rowCount Mod 2) = 0) Then
                                ' *** set to lower number
                                middleRow = (middleRow - 1)
                            End If

                            rowOffset = (middleRow * columnCount)
                            middleColumn = (columnCount \ 2)
                            cellIndex = (rowOffset + middleColumn)

                            direction2 = "left"
                            first = True
                        Case "left"
                            cellIndex = cellIndex - 1
                            counterLeft = counterLeft + 1
                            If counterLeft = cycleLeft Then
                                direction2 = "down"
                                counterLeft = 0
                                cycleLeft = cycleLeft + 2

                                flip = True
                            End If
                        Case "down"
                            cellIndex = cellIndex + columnCount
                            counterBottom = counterBottom + 1
                            If counterBottom = cycleBottom Then
                                direction2 = "right"
                                counterBottom = 0
                                cycleBottom = cycleBottom + 2

                                flip = True
                            End If
                        Case "right"
                            cellIndex = cellIndex + 1
                            counterRight = counterRight + 1
                            If counterRight = cycleTop Then
                                direction2 = "up"
                                counterRight = 0
                                cycleTop = cycleTop + 2

                                flip = True
                            End If
                        Case "up"
                            cellIndex = cellIndex - columnCount
                            counterTop = counterTop + 1
                            If counterTop = cycleRight Then
                                direction2 = "left"
                                counterTop = 0
                                cycleRight = cycleRight + 2

                                flip = True
                            End If
                    End Select

                    ' The cell writing is the same as in DirectionIn mode; only the order in which
                    ' labels reach each cell differs.
                    With Me.m_cells(cellIndex)
                        ' *** character
                        .Labels(1).Text = objCharLabels(i).Text
                        .Labels(1).OriginalTextCase = objCharLabels(i).Text

                        ' *** number
                        If objCharLabels(i).Tag1 <> String.Empty Then
                            Dim tempValue As Integer = CType(objCharLabels(i).Tag1, Integer)
                            .Labels(0).Text = (tempValue + 1).ToString(System.Globalization.CultureInfo.CurrentCulture)
                        End If
                        ' *** formatting for display
                        ' *** default border - everything
                        .Borders.Right = True
                        .Borders.Bottom = True
                        .Borders.Left = True
                        .Borders.Top = True

                        If first = True Then
                            ' *** phase I
                            .Labels(1).Borders.Bottom = True
                            .Labels(1).Borders.Right = True

                            first = False
                        End If

                        ' *** phase II
                        Select Case direction2
                            Case "right"
                                .Labels(1).Borders.Bottom = True
                                If flip = True Then
                                    .Labels(1).Borders.Left = True
                                End If
                            Case "left"
                                .Labels(1).Borders.Top = True
                                If flip = True Then
                                    .Labels(1).Borders.Right = True
                                End If
                            Case "up"
                                .Labels(1).Borders.Right = True
                                If flip = True Then
                                    .Labels(1).Borders.Bottom = True
                                End If
                            Case "down"
                                .Labels(1).Borders.Left = True
                                If flip = True Then
                                    .Labels(1).Borders.Top = True
                                End If
                        End Select
                    End With
                Next
            End If
        End Sub

        ''' <summary>
        ''' returns the count of bad words in the table
        ''' </summary>
        Public Function BadWordCheck() As Integer
            ' Each full column and each full row is joined into one string of character label
            ' text, and every such string that Utilities.IsBadWord flags adds one to the count, so
            ' the result ranges from 0 to columns plus rows.
            Dim candidate As String = String.Empty

            Dim answer As Integer

            Dim index As Integer

            ' *** loop through columns
            For c = 0 To Me.m_columns.Count - 1
                candidate = String.Empty

                For r = 0 To Me.m_rows.Count - 1
                    ' Stepping r with c held fixed walks down a column of the row-major list; for
                    ' 4 columns, column 2 gives indices 2, 6, 10, 14.
                    index = ((Me.m_columns.Count * r) + c)
                    candidate &= Me.m_cells(index).Labels(1).Text
                Next

                ' A line whose cells all have empty text is never passed to the check.
                If candidate <> String.Empty Then
                    If Utilities.IsBadWord(candidate, True) = True Then
                        answer += 1
                    End If
                End If
            Next

            ' *** loop through rows
            For r = 0 To Me.m_rows.Count - 1
                candidate = String.Empty

                For c = 0 To Me.m_columns.Count - 1
                    ' With r held fixed, the indices run contiguously, for example 4 to 7 for row
                    ' 1 of a 4-column grid.
                    index = ((Me.m_columns.Count * r) + c)
                    candidate &= Me.m_cells(index).Labels(1).Text
                Next

                If candidate <> String.Empty Then
                    If Utilities.IsBadWord(candidate, True) = True Then
                        answer += 1
                    End If
                End If
            Next

            ' A line is counted once per direction, so a flagged column and a flagged row each add
            ' one.
            Return answer
        End Function

        ''' <summary>
        ''' Only the character labels change colour; the number labels and all borders are left
        ''' alone.
        ''' </summary>
        Public Sub RefreshKeyColor(ByVal keyColor As System.Drawing.Color)
            For Each objCell As Cell In Me.m_cells
                objCell.RefreshKeyColor(keyColor)
            Next
        End Sub

        ''' <summary>
        ''' The centring offset from Refresh is added first, then columns are spaced one cell width
        ''' apart. For example, left 10 with offset 5 and width 33 puts the columns at 15, 48 and
        ''' 81. Cells then copy their column's left edge.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = (left + Me.m_leftAdjustment)

            Dim localLeft As Integer = Me.Left

            ' *** columns
            For Each objColumn As Column In Me.m_columns
                objColumn.SetLocationLeft(localLeft)

                ' *** increment left
                localLeft += Me.m_cellWidth
            Next

            For Each objRow As Row In Me.m_rows
                ' Rows span the whole table, so each row starts at the table's left edge.
                objRow.SetLocationLeft(Me.Left)
            Next

            For Each objCell As Cell In Me.m_cells
                ' Cells look up their column by ColumnIndex, so the columns must be placed before
                ' the cells.
                objCell.SetLocationLeft(Me.m_columns(objCell.ColumnIndex).Left)
            Next
        End Sub
        ''' <summary>
        ''' Every column starts at the table's top. Rows are stacked by a height derived from
        ''' Height, and each cell then copies its row's Top.
        ''' </summary>
        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top

            For Each objColumn As Column In Me.m_columns
                objColumn.SetLocationTop(Me.Top)
            Next

            ' *** get the row height
            Dim rowHeight As Integer
            ' Integer division by a zero row count raises DivideByZeroException, which is caught
            ' and leaves rowHeight at 0; there are then no rows to place. Otherwise rowHeight
            ' equals m_cellWidth, because Refresh set Height to m_cellWidth * rows.
            Try
                rowHeight = Me.Height \ Me.m_rows.Count
            Catch ex As System.DivideByZeroException

            End Try

            Dim localTop As Integer = Me.Top
            For Each objRow As Row In Me.m_rows
                objRow.SetLocationTop(localTop)

                ' Rows are stacked downward by rowHeight, so with Top 100 and height 33 they begin
                ' at 100, 133 and 166.
                localTop += rowHeight
            Next

            For Each objCell As Cell In Me.m_cells
                objCell.SetLocationTop(Me.m_rows(objCell.RowIndex).Top)
            Next
        End Sub

        ''' <summary>
        ''' Everything shifts by the same amount, so relative positions and the centring offset are
        ''' kept without recomputing the layout.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left = (Me.Left + leftAdjustment)

            For Each objRow As Row In Me.m_rows
                objRow.AdjustLocationLeft(leftAdjustment)
            Next
            For Each objColumn As Column In Me.m_columns
                objColumn.AdjustLocationLeft(leftAdjustment)
            Next

            For Each objCell As Cell In Me.m_cells
                objCell.AdjustLocationLeft(leftAdjustment)
            Next
        End Sub
        ''' <summary>
        ''' The same rigid shift as AdjustLocationLeft, applied vertically to the table, columns,
        ''' rows, cells and labels.
        ''' </summary>
        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top = (Me.Top + topAdjustment)

            For Each objColumn As Column In Me.m_columns
                objColumn.AdjustLocationTop(topAdjustment)
            Next
            For Each objRow As Row In Me.m_rows
                objRow.AdjustLocationTop(topAdjustment)
            Next

            For Each objCell As Cell In Me.m_cells
                objCell.AdjustLocationTop(topAdjustment)
            Next
        End Sub

        ''' <summary>
        ''' Three separate passes over all the cells make sure every grid line is drawn before any
        ''' spiral line, and every line is drawn before any text. A single pass would let a later
        ''' cell's grid box paint over an earlier cell's spiral edge or character.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, _
                                  ByVal offsetLeft As Integer, ByVal offsetTop As Integer, _
                                  ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, _
                                  ByVal drawKey As Boolean)
            ' *** ordering important
            ' *** draw borders
            For Each objCell As Cell In Me.m_cells
                objCell.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
            Next

            For Each objCell As Cell In Me.m_cells
                objCell.DrawLabelBorders(graphics, offsetLeft, offsetTop, zoom)
            Next

            For Each objCell As Cell In Me.m_cells
                ' *** draw labels last
                objCell.DrawLabels(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next
        End Sub

#Region "ICloneable Members"
        ''' <summary>
        ''' The member-wise copy keeps m_cellWidth and m_leftAdjustment, but would share the three
        ''' collections with the original, so each collection is replaced with clones of its items.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim objSpiralTable As SpiralTable = DirectCast(Me.MemberwiseClone(), SpiralTable)

            ' *** columns
            Dim objColumns As MyCollections.TCollection(Of Column) = New MyCollections.TCollection(Of Column)
            For Each objColumn As Column In Me.m_columns
                objColumns.Add(DirectCast(objColumn.Clone(), Column))
            Next
            ' Columns and rows hold only Integer positions, so their clones are fully independent
            ' of the original.
            objSpiralTable.m_columns = objColumns

            ' *** rows
            Dim objRows As MyCollections.TCollection(Of Row) = New MyCollections.TCollection(Of Row)
            For Each objRow As Row In Me.m_rows
                objRows.Add(DirectCast(objRow.Clone(), Row))
            Next
            objSpiralTable.m_rows = objRows

            ' *** cells
            Dim objCells As MyCollections.TCollection(Of Cell) = New MyCollections.TCollection(Of Cell)
            For Each objCell As Cell In Me.m_cells
                objCells.Add(DirectCast(objCell.Clone(), Cell))
            Next
            ' Cell clones bring their own labels and borders, so restyling or laying out the copy
            ' leaves the original untouched.
            objSpiralTable.m_cells = objCells

            Return objSpiralTable
        End Function
#End Region
#End Region
    End Class
End Namespace
