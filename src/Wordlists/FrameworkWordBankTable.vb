' Lays out a list of framework word items as a bordered grid of fixed-width columns and
' equal-height rows, then positions and draws it. Build supplies the items; Refresh rebuilds the
' columns, rows and cells from them and assigns each item's text to a cell; SetLocationLeft and
' SetLocationTop then fix absolute positions; the Adjust methods shift everything; Draw paints the
' cells and then the border. Cells are stored column by column, and each cell finds its position
' through its column and row indices. Refresh must run before positioning, and positioning before
' drawing, because each step reads values the previous one set.
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists

Public Class FrameworkWordBankTable
  Inherits Items.Item

#Region "Member Variables"

  ''' <summary>
  ''' The source items. Refresh reads them in order and fills the grid down each column before
  ''' moving to the next.
  ''' </summary>
  Private m_myItems As New TCollection(Of FrameworkItem)
  ''' <summary>
  ''' Columns, rows and cells are owned by this table, rebuilt on each Refresh and copied element by
  ''' element in Clone.
  ''' </summary>
  Private m_columns As New TCollection(Of Column)
  Private m_rows As New TCollection(Of Row)
  Private m_cells As New TCollection(Of Cell)

  Private m_borderVisible As Boolean
  Private m_borderWidth As Integer
  Private m_borderColor As Color

  'Calculated
  Private m_borderWidthAndPadding As Integer

#End Region

#Region "Public Methods"

  Public Sub Build(myItems As TCollection(Of FrameworkItem))
    m_myItems = myItems
  End Sub

  ''' <summary>
  ''' Recomputes the whole layout from the given settings. Cells beyond the last item keep empty
  ''' text.
  ''' </summary>
  Public Sub Refresh(columns As Integer, width As Integer, myFont As Font, myColor As Color, verticalSpacing As Integer, textCase As TextCaseExtendedEnumeration, borderVisible As Boolean, borderColor As Color, borderWidth As Integer)
    m_borderColor = borderColor
    m_borderWidth = borderWidth
    m_borderVisible = borderVisible
    m_columns.Clear()
    m_rows.Clear()
    m_cells.Clear()

    Me.Width = width
    Dim column As Column
    Dim row As Row
    Dim cell As Cell
    ' Integer division plus one, so there is always at least one row. For example, 10 items in 3
    ' columns gives 10 \ 3 = 3, plus 1, which is 4 rows.
    Dim rows = (m_myItems.Count \ columns) + 1
    If borderVisible Then
      m_borderWidthAndPadding = m_borderWidth + 8
    Else
      m_borderWidthAndPadding = 0
    End If
    ' For example, width 400 with border width 2 gives padding 10, so (400 - 20) \ 3 = 126 per
    ' column. The remainder of the integer division is dropped.
    Dim columnWidth = (width - (m_borderWidthAndPadding * 2)) \ columns
    ' The row height is the single-line height of "M" in the font plus the extra spacing, so all
    ' rows match regardless of their text.
    Dim rowHeight = StringUtilities.GetSingleLineStringHeight("M", myFont) + verticalSpacing
    Height = (rows * rowHeight) + (m_borderWidthAndPadding * 2) 'Once for top and once for bottom.

    'Add the columns
    For c = 0 To columns - 1
      column = New Column
      column.Width = columnWidth
      m_columns.Add(column)
    Next

    'Add the rows
    For r = 0 To rows - 1
      row = New Row
      row.Height = rowHeight
      m_rows.Add(row)
    Next

    'Add the cells
    Dim index As Integer
    ' Cells are created column-major, so a cell's Index equals column * rowCount + row. The
    ' filling loop below relies on this when it looks cells up.
    For c = 0 To m_columns.Count - 1
      For r = 0 To m_rows.Count - 1
        cell = New Cell
        cell.Index = index
        cell.RowIndex = r
        cell.ColumnIndex = c
        cell.Width = columnWidth
        cell.Height = rowHeight
        cell.Refresh(myFont, myColor)
        m_cells.Add(cell)
        index += 1
      Next
    Next

    'Add the items
    index = 0
    If m_myItems.Count = 0 Then
      Exit Sub
    End If
    Dim itemIndex As Integer
    For col = 0 To m_columns.Count - 1
      For r = 0 To m_rows.Count - 1
        ' Recomputes the column-major position so that it lands on the cell created for this row
        ' and column.
        itemIndex = (col * m_rows.Count) + r
        cell = m_cells.Item(itemIndex)

        ' A blank word at the top of a column is consumed without being shown, so the column
        ' starts with the following item.
        If r = 0 AndAlso m_myItems.Item(index).Word.Trim = String.Empty Then
          'Skip the group header
          index += 1
        End If

        If r = m_rows.Count - 1 AndAlso m_myItems.Item(index).IsTitle Then
          'Dont print title at the bottom of the box
          index -= 1
        End If

        If m_myItems.Item(index).IsTitle Then
          'Bold the group header
          cell.Text = m_myItems.Item(index).Word
          ' Titles get a bold version of the cell's font, which Refresh assigned above. Other
          ' items get the caller's text case instead.
          cell.Font = FontUtilities.GetFontWithSafeStyle(cell.Font.Name, cell.Font.Size, FontStyle.Bold)
        Else
          'Apply the user selected case
          cell.Text = StringUtilities.ChangeTextCase(m_myItems.Item(index).Word, textCase)
        End If

        index += 1
        ' The walk stops once every item is placed. Both this check and the outer one are needed
        ' to end both loops.
        If index > m_myItems.Count - 1 Then
          Exit Sub
        End If
      Next
      If index > m_myItems.Count - 1 Then
        Exit Sub
      End If
    Next
  End Sub

  ''' <summary>
  ''' Columns are laid out left to right from the inner edge, each starting where the previous one
  ''' ended. Rows start at the inner edge. Cells take the left of their column, so the columns must
  ''' be placed first.
  ''' </summary>
  Public Overrides Sub SetLocationLeft(left As Integer, columnWidth As Integer)
    Me.Left = left
    Dim columnLeft = Me.Left + m_borderWidthAndPadding

    For Each column In m_columns
      column.SetLocationLeft(columnLeft)
      columnLeft += column.Width
    Next

    For Each row In m_rows
      row.SetLocationLeft(Me.Left + m_borderWidthAndPadding)
    Next

    For Each cell In m_cells
      cell.SetLocationLeft(m_columns(cell.ColumnIndex).Left)
    Next
  End Sub

  ''' <summary>
  ''' Mirrors SetLocationLeft. Rows are stacked downward from the inner top edge using each row's
  ''' height, and each cell copies the top of its row.
  ''' </summary>
  Public Overrides Sub SetLocationTop(top As Integer)
    'Using position and height, calculates and sets the location of the top of the item and the top of each rows and cells
    Me.Top = top

    For Each column In m_columns
      column.SetLocationTop(Me.Top + m_borderWidthAndPadding)
    Next

    Dim rowTop As Integer = Me.Top + m_borderWidthAndPadding
    For Each row In m_rows
      row.SetLocationTop(rowTop)
      rowTop += row.Height
    Next

    For Each cell In m_cells
      cell.SetLocationTop(m_rows(cell.RowIndex).Top)
    Next
  End Sub

  ''' <summary>
  ''' Shifts the table and every part by the same amount, keeping their relative layout without
  ''' recomputing it.
  ''' </summary>
  Public Overrides Sub AdjustLocationLeft(leftAdjustment As Integer)
    Left += leftAdjustment

    For Each row In m_rows
      row.AdjustLocationLeft(leftAdjustment)
    Next

    For Each column In m_columns
      column.AdjustLocationLeft(leftAdjustment)
    Next

    For Each cell In m_cells
      cell.AdjustLocationLeft(leftAdjustment)
    Next
  End Sub

  Public Overrides Sub AdjustLocationTop(topAdjustment As Integer)
    Top += topAdjustment

    For Each column In m_columns
      column.AdjustLocationTop(topAdjustment)
    Next

    For Each row In m_rows
      row.AdjustLocationTop(topAdjustment)
    Next

    For Each cell In m_cells
      cell.AdjustLocationTop(topAdjustment)
    Next
  End Sub

  ''' <summary>
  ''' Cells are painted first, so the border lines are drawn over any text that reaches the edge.
  ''' </summary>
  Friend Overrides Sub Draw(graphics As Graphics, offsetLeft As Integer, offsetTop As Integer, zoom As Single, myStringFormat As StringFormat, drawKey As Boolean)
    'Draw the cells
    For Each cell In m_cells
      cell.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat)
    Next

    'Draw the border
    If m_borderVisible Then
      DrawBorder(graphics, offsetLeft, offsetTop, zoom)
    End If
  End Sub

  ''' <summary>
  ''' Draws four lines along the outer edges in zoomed, offset coordinates. The pen width scales
  ''' with zoom, and round caps close the corners. For example, Left 100, Width 400, zoom 1.5 and
  ''' offsetLeft 50 put the right line at 500 * 1.5 - 50 = 700. The pen is disposed in Finally even
  ''' if drawing throws.
  ''' </summary>
  Friend Sub DrawBorder(graphics As Graphics, offsetLeft As Integer, offsetTop As Integer, zoom As Single)
    Dim myPen As Pen = Nothing
    Try
      Dim borderWidthZoomed = m_borderWidth * zoom
      myPen = New Pen(m_borderColor, borderWidthZoomed)
      myPen.EndCap = Drawing2D.LineCap.Round
      myPen.StartCap = Drawing2D.LineCap.Round
      'Draw the right line
      Dim x1 As Single = ((Left + Width) * zoom) - offsetLeft
      Dim x2 As Single = ((Left + Width) * zoom) - offsetLeft
      Dim y1 As Single = (Top * zoom) - offsetTop
      Dim y2 As Single = ((Top + Height) * zoom) - offsetTop
      graphics.DrawLine(myPen, x1, y1, x2, y2)
      'Draw the left line
      x1 = (Left * zoom) - offsetLeft
      x2 = (Left * zoom) - offsetLeft
      y1 = (Top * zoom) - offsetTop
      y2 = ((Top + Height) * zoom) - offsetTop
      graphics.DrawLine(myPen, x1, y1, x2, y2)
      'Draw the bottom line
      x1 = (Left * zoom) - offsetLeft
      x2 = ((Left + Width) * zoom) - offsetLeft
      y1 = ((Top + Height) * zoom) - offsetTop
      y2 = ((Top + Height) * zoom) - offsetTop
      graphics.DrawLine(myPen, x1, y1, x2, y2)
      'Draw the top line
      x1 = (Left * zoom) - offsetLeft
      x2 = ((Left + Width) * zoom) - offsetLeft
      y1 = (Top * zoom) - offsetTop
      y2 = (Top * zoom) - offsetTop
      graphics.DrawLine(myPen, x1, y1, x2, y2)
    Finally
      If Not IsNothing(myPen) Then myPen.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' The memberwise copy would share the collections, so each collection is replaced. Columns, rows
  ''' and cells are cloned one by one, so positioning the copy does not move the original.
  ''' </summary>
  Public Overrides Function Clone() As Object
    'Overrides MyBase.Clone to clone information in inheritor
    Dim frameworkWordBankTable As FrameworkWordBankTable = MyBase.MemberwiseClone()

    'Shallow clones
    frameworkWordBankTable.m_myItems = CType(m_myItems.Clone, TCollection(Of FrameworkItem))

    'Deep clones 
    Dim myColumns As New TCollection(Of Column)
    For Each column In m_columns
      myColumns.Add(CType(column.Clone, Column))
    Next
    frameworkWordBankTable.m_columns = myColumns
    Dim myRows As New TCollection(Of Row)
    For Each row In m_rows
      myRows.Add(CType(row.Clone, Row))
    Next
    frameworkWordBankTable.m_rows = myRows
    Dim myCells As New TCollection(Of Cell)
    For Each cell In m_cells
      myCells.Add(CType(cell.Clone, Cell))
    Next
    frameworkWordBankTable.m_cells = myCells

    Return frameworkWordBankTable
  End Function

#End Region

End Class

''' <summary>
''' Holds a column's width and absolute position. The table reads Left from it to place cells.
''' </summary>
Public Class Column
  Implements ICloneable

#Region "Properties"

  Public Property Width As Integer
  Public Property Left As Integer
  Public Property Top As Integer

#End Region

#Region "Public Methods"

  Public Sub SetLocationLeft(left As Integer)
    Me.Left = left
  End Sub

  Public Sub SetLocationTop(top As Integer)
    Me.Top = top
  End Sub

  Public Sub AdjustLocationLeft(leftAdjustment As Integer)
    Left += leftAdjustment
  End Sub

  Public Sub AdjustLocationTop(topAdjustment As Integer)
    Top += topAdjustment
  End Sub

  ''' <summary>
  ''' A column holds only integers, so a memberwise copy is enough.
  ''' </summary>
  Public Function Clone() As Object Implements ICloneable.Clone
    Return CType(MyBase.MemberwiseClone(), Column)
  End Function

#End Region

End Class

''' <summary>
''' Holds a row's size and absolute position. The table keeps its cells in its own list and does not
''' fill this row's Cells collection.
''' </summary>
Public Class Row
  Implements ICloneable

#Region "Constructor"

  Public Sub New()

  End Sub

#End Region

#Region "Properties"

  Private _cells As New TCollection(Of Cell)
  Public ReadOnly Property Cells As TCollection(Of Cell)
    Get
      Return _cells
    End Get
  End Property

  Public Property Width As Integer
  Public Property Left As Integer
  Public Property Top As Integer
  Public Property Height As Integer

#End Region

#Region "Public Methods"

  Public Sub SetLocationLeft(left As Integer)
    Me.Left = left
  End Sub

  Public Sub SetLocationTop(top As Integer)
    Me.Top = top
  End Sub

  Public Sub AdjustLocationLeft(leftAdjustment As Integer)
    Left += leftAdjustment
  End Sub

  Public Sub AdjustLocationTop(topAdjustment As Integer)
    Top += topAdjustment
  End Sub

  ''' <summary>
  ''' The memberwise copy would share the cell list with the original, so each cell is cloned into a
  ''' new collection.
  ''' </summary>
  Public Function Clone() As Object Implements ICloneable.Clone
    Dim row As Row = MyBase.MemberwiseClone()

    'Deep clones 
    Dim cells As New TCollection(Of Cell)
    For Each cell In Me.Cells
      cells.Add(CType(cell.Clone, Cell))
    Next
    row._cells = cells

    Return row
  End Function

#End Region

End Class

''' <summary>
''' One grid slot. ColumnIndex and RowIndex tie it to the column and row the table uses for its
''' position; Text, Font and Color decide what Draw paints.
''' </summary>
Public Class Cell
  Implements ICloneable

#Region "Constructor"

  Public Sub New()
    'Default constructor
  End Sub

  Public Sub New(columnIndex As Integer, rowIndex As Integer)
    'Sets the column and row index
    Me.ColumnIndex = columnIndex
    Me.RowIndex = rowIndex
  End Sub

#End Region

#Region "Properties"

  Public Property Index As Integer

  Private _labels As New Components.XLabelCollection
  Public ReadOnly Property Labels As Components.XLabelCollection
    Get
      Return _labels
    End Get
  End Property

  Public Property ColumnIndex As Integer
  Public Property RowIndex As Integer
  Public Property Width As Integer
  Public Property Height As Integer
  Public Property Left As Integer
  Public Property Top As Integer
  Public Property Text As String = String.Empty
  Public Property Font As Font
  Public Property Color As Color
  Public Property KeyColor As Color
  Public Property IsKey As Boolean
  Public Property Tag As String = String.Empty

#End Region

#Region "Public Methods"

  Public Sub SetLocationLeft(left As Integer)
    Me.Left = left
  End Sub

  Public Sub SetLocationTop(top As Integer)
    Me.Top = top
  End Sub

  Public Sub AdjustLocationLeft(leftAdjustment As Integer)
    Left += leftAdjustment
  End Sub

  Public Sub AdjustLocationTop(topAdjustment As Integer)
    Top += topAdjustment
  End Sub

  ''' <summary>
  ''' Sets the font and color that Draw uses. The table calls this with the same values for every
  ''' cell.
  ''' </summary>
  Public Sub Refresh(font As Font, color As Color)
    Me.Font = font 'The word bank table was designed to allow items in each column to have different fonts but they always are the same
    Me.Color = color 'The word bank table was designed to allow items in each column to have different colors but they always are the same
    KeyColor = Me.KeyColor
  End Sub

  ''' <summary>
  ''' All sizes and positions are multiplied by zoom and then moved by the offsets. For example, a
  ''' 12-point font at zoom 2 is drawn at 24. The caller's format is cloned so that forcing top-left
  ''' alignment does not change it, and every GDI object created here is disposed in Finally.
  ''' </summary>
  Friend Sub Draw(graphics As Graphics, offsetLeft As Integer, offsetTop As Integer, zoom As Single, myStringFormat As StringFormat)
    Dim brushColor As SolidBrush = Nothing
    Dim brushKeyColor As SolidBrush = Nothing
    Dim myFont As Font = Nothing
    Dim discountStringFormat As StringFormat = Nothing
    Try
      brushColor = New SolidBrush(Me.Color)
      myFont = New Font(Me.Font.Name, Me.Font.Size * zoom, Me.Font.Style)
      Dim area As New RectangleF
      Dim x As Single = (Me.Left * zoom) - offsetLeft
      Dim y As Single = (Me.Top * zoom) - offsetTop
      Dim width As Single = Me.Width * zoom
      Dim height As Single = Me.Height * zoom
      area = New RectangleF(x, y, width, height)

      discountStringFormat = CType(myStringFormat.Clone, StringFormat)
      discountStringFormat.Alignment = StringAlignment.Near
      discountStringFormat.LineAlignment = StringAlignment.Near

      graphics.DrawString(Me.Text, myFont, brushColor, area, discountStringFormat)
    Finally
      If Not IsNothing(brushColor) Then brushColor.Dispose()
      If Not IsNothing(brushKeyColor) Then brushKeyColor.Dispose()
      If Not IsNothing(myFont) Then myFont.Dispose()
      If Not IsNothing(discountStringFormat) Then discountStringFormat.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' The memberwise copy keeps the same Font reference, but the label collection is replaced with a
  ''' clone so the two cells do not share it.
  ''' </summary>
  Public Function Clone() As Object Implements ICloneable.Clone
    Dim cell As Cell = MyBase.MemberwiseClone()

    'Deep clone label collection
    cell._labels = CType(_labels.Clone, Components.XLabelCollection)

    Return cell
  End Function

#End Region

End Class

#Region "Classes for supporting the rich text"
''' <summary>
''' Plain data holder for one character, with its original-case form and the column, row and cell
''' numbers it belongs to. No code here reads or sets these values.
''' </summary>
Public Class FrameworkCharacter
  Public Sub New()

  End Sub

  Private _index As Integer
  Private _character As Char
  Private _characterOriginalCase As Char
  Private _column As Integer
  Private _row As Integer
  Private _cell As Integer

  Property Index As Integer
    Get
      Return _index
    End Get
    Set(ByVal value As Integer)
      _index = value
    End Set
  End Property

  Property Character As Char
    Get
      Return _character
    End Get
    Set(ByVal value As Char)
      _character = value
    End Set
  End Property

  Property CharOriginalCase As Char
    Get
      Return _characterOriginalCase
    End Get
    Set(ByVal value As Char)
      _characterOriginalCase = value
    End Set
  End Property

  Property Column As Integer
    Get
      Return _column
    End Get
    Set(ByVal value As Integer)
      _column = value
    End Set
  End Property

  Property Row As Integer
    Get
      Return _row
    End Get
    Set(ByVal value As Integer)
      _row = value
    End Set
  End Property

  Property Cell As Integer
    Get
      Return _cell
    End Get
    Set(ByVal value As Integer)
      _cell = value
    End Set
  End Property
End Class

#End Region

End Namespace
