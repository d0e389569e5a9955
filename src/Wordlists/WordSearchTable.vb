Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
    ''' <summary>
    ''' The word search grid. m_cells is row-major (Index = row * columns + column). Build makes the
    ''' grid and knocks out the squares the shape leaves empty; PlaceWords lays the words in the
    ''' chosen directions, sharing letters where allowed, and fills the other squares with random
    ''' letters. Each placed word keeps a Capsule from its first to its last square, and the
    ''' capsules draw the answer key. Optional coordinates label the columns (A, B, C...) and the
    ''' rows (1, 2, 3...).
    ''' </summary>
    Public Class WordSearchTable
        Inherits Items.Item

#Region "Member Variables"
        Private m_columns As New TCollection(Of Column)
        Private m_rows As New TCollection(Of Row)
        Private m_cells As New TCollection(Of Cell)
        ''' <summary>
        ''' One capsule per placed word, in placement order.
        ''' </summary>
        Private m_capsules As New TCollection(Of Capsule)
        Private m_columnCoordinates As New TCollection(Of XLabel)
        Private m_rowCoordinates As New TCollection(Of XLabel)
        Private m_coordinatesVisible As Boolean
        Private m_cellWidth As Integer
        Private m_leftAdjustment As Integer
#End Region

#Region "Properties"
        ''' <summary>
        ''' The words (OriginalWord) the last PlaceWords could not fit in the grid.
        ''' </summary>
        Public ReadOnly Property UnplacedWords() As ArrayList
            Get
                Return _unplacedWords
            End Get
        End Property
        Private _unplacedWords As New ArrayList

        ''' <summary>
        ''' Indexes, into the list given to PlaceWords, of the words that were placed, in
        ''' ascending order.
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

#Region "Build"
        ''' <summary>
        ''' Makes an empty grid of columns by rows and knocks out the squares the shape leaves
        ''' empty. Any earlier letters and capsules are discarded.
        ''' </summary>
        Public Sub Build(ByVal columns As Integer, ByVal rows As Integer, ByVal shape As ShapesEnumeration, ByVal coordinatesVisible As Boolean)
            m_coordinatesVisible = coordinatesVisible
            BuildCells(columns, rows)

            Dim section As GridSection
            Select Case shape
                Case ShapesEnumeration.Frame
                    ' One hole in the middle part of the grid leaves a frame around it.
                    section = NewSection(0, columns, 0, rows)
                    section.CalculateHole()
                    KnockOut(section.FirstBlankCol, section.LastBlankCol, section.FirstBlankRow, section.LastBlankRow)
                Case ShapesEnumeration.LShape
                    ' The hole is moved into the top right corner, which leaves an L.
                    section = NewSection(0, columns, 0, rows)
                    section.CalculateHole()
                    KnockOut(columns - section.NumberOfBlankCols, columns, 0, section.NumberOfBlankRows)
                Case ShapesEnumeration.Holes
                    ' The grid is split into four quarters, and each quarter gets its own hole.
                    Dim halfColumns As Integer = columns \ 2
                    Dim halfRows As Integer = rows \ 2
                    For Each quarter As Integer() In New Integer()() { _
                        New Integer() {0, halfColumns, 0, halfRows}, _
                        New Integer() {halfColumns, columns - halfColumns, 0, halfRows}, _
                        New Integer() {0, halfColumns, halfRows, rows - halfRows}, _
                        New Integer() {halfColumns, columns - halfColumns, halfRows, rows - halfRows}}
                        section = NewSection(quarter(0), quarter(1), quarter(2), quarter(3))
                        section.CalculateHole()
                        KnockOut(section.FirstBlankCol, section.LastBlankCol, section.FirstBlankRow, section.LastBlankRow)
                    Next
            End Select
        End Sub

        Private Shared Function NewSection(ByVal firstColumn As Integer, ByVal numberOfColumns As Integer, ByVal firstRow As Integer, ByVal numberOfRows As Integer) As GridSection
            Dim section As New GridSection
            section.FirstCol = firstColumn
            section.NumberOfCols = numberOfColumns
            section.LastCol = firstColumn + numberOfColumns
            section.FirstRow = firstRow
            section.NumberOfRows = numberOfRows
            section.LastRow = firstRow + numberOfRows
            Return section
        End Function

        ''' <summary>
        ''' Marks the squares in columns firstColumn to lastColumn - 1 and rows firstRow to
        ''' lastRow - 1 as outside the shape.
        ''' </summary>
        Private Sub KnockOut(ByVal firstColumn As Integer, ByVal lastColumn As Integer, ByVal firstRow As Integer, ByVal lastRow As Integer)
            For Each myCell As Cell In m_cells
                If myCell.ColumnIndex >= firstColumn AndAlso myCell.ColumnIndex < lastColumn AndAlso _
                   myCell.RowIndex >= firstRow AndAlso myCell.RowIndex < lastRow Then
                    myCell.IsActive = False
                End If
            Next
        End Sub

        Private Sub BuildCells(ByVal columns As Integer, ByVal rows As Integer)
            m_columns.Clear()
            m_rows.Clear()
            m_cells.Clear()
            m_capsules.Clear()
            m_columnCoordinates.Clear()
            m_rowCoordinates.Clear()

            Dim myLabel As XLabel
            For c As Integer = 0 To columns - 1
                m_columns.Add(New Column)
                myLabel = New XLabel
                myLabel.Index = c
                myLabel.Text = GetColumnName(c)
                m_columnCoordinates.Add(myLabel)
            Next
            For r As Integer = 0 To rows - 1
                m_rows.Add(New Row)
                myLabel = New XLabel
                myLabel.Index = r
                myLabel.Text = (r + 1).ToString(Globalization.CultureInfo.CurrentCulture)
                m_rowCoordinates.Add(myLabel)
            Next

            Dim myCell As Cell
            Dim cellIndex As Integer
            For r As Integer = 0 To rows - 1
                For c As Integer = 0 To columns - 1
                    myCell = New Cell
                    myCell.Index = cellIndex
                    myCell.RowIndex = r
                    myCell.ColumnIndex = c
                    m_cells.Add(myCell)
                    cellIndex += 1
                Next
            Next
        End Sub

        ''' <summary>
        ''' A, B, ... Z, then AA, AB and so on.
        ''' </summary>
        Private Shared Function GetColumnName(ByVal column As Integer) As String
            Dim name As String = String.Empty
            Dim n As Integer = column + 1
            Do While n > 0
                n -= 1
                name = ChrW(AscW("A"c) + n Mod 26) & name
                n \= 26
            Loop
            Return name
        End Function
#End Region

#Region "Word Placement"
        ''' <summary>
        ''' Places the words, longest first, each in one of the given directions (a list of
        ''' WordSearchDirectionEnumeration values). A word may cross a placed word on a square that
        ''' holds the same letter only when allowLetterSharing is set, and it always needs at least
        ''' one square of its own. Where sharing is allowed and some position shares letters, one of
        ''' those positions is taken; otherwise any position that fits, chosen at random. Squares
        ''' left over get random fill letters.
        ''' </summary>
        Public Sub PlaceWords(ByVal words As TCollection(Of WordItem), ByVal directions As ArrayList, ByVal allowLetterSharing As Boolean)
            UnplacedWords.Clear()
            PlacedWordIndexes.Clear()
            m_capsules.Clear()
            For Each myCell As Cell In m_cells
                myCell.IsKey = False
                myCell.OriginalText = String.Empty
                myCell.FillText = String.Empty
            Next
            If words Is Nothing Then Exit Sub

            ' Longer words are harder to fit, so they go first. Equal lengths keep list order.
            Dim order As New List(Of Integer)
            For i As Integer = 0 To words.Count - 1
                order.Add(i)
            Next
            order.Sort(Function(a, b)
                           Dim lengthA As Integer = If(words(a).Word, String.Empty).Length
                           Dim lengthB As Integer = If(words(b).Word, String.Empty).Length
                           If lengthA <> lengthB Then Return lengthB.CompareTo(lengthA)
                           Return a.CompareTo(b)
                       End Function)

            Dim myRandom As New Random
            Dim word As String
            Dim placement As Placement
            For Each wordIndex As Integer In order
                word = If(words(wordIndex).Word, String.Empty)
                placement = Nothing
                If word.Length > 0 Then placement = FindPlacement(word, directions, allowLetterSharing, myRandom)
                If placement Is Nothing Then
                    If words(wordIndex).OriginalWord <> String.Empty Then
                        UnplacedWords.Add(words(wordIndex).OriginalWord)
                    Else
                        UnplacedWords.Add(word)
                    End If
                Else
                    PlaceWord(word, placement)
                    PlacedWordIndexes.Add(wordIndex)
                End If
            Next
            PlacedWordIndexes.Sort()

            AddFillLetters()
        End Sub

        ''' <summary>
        ''' Looks at every square and every allowed direction and returns one position that fits, or
        ''' Nothing when the word fits nowhere.
        ''' </summary>
        Private Function FindPlacement(ByVal word As String, ByVal directions As ArrayList, ByVal allowLetterSharing As Boolean, ByVal myRandom As Random) As Placement
            Dim fits As New List(Of Placement)
            Dim sharing As New List(Of Placement)
            Dim sharedCount As Integer
            For Each direction As Object In directions
                Dim dx As Integer
                Dim dy As Integer
                GetSteps(CType(direction, WordSearchDirectionEnumeration), dx, dy)
                For Each start As Cell In m_cells
                    sharedCount = CheckFit(word, start.ColumnIndex, start.RowIndex, dx, dy, allowLetterSharing)
                    If sharedCount >= 0 Then
                        Dim candidate As New Placement With {.StartCell = start.Index, .DX = dx, .DY = dy, _
                            .Direction = CType(direction, WordSearchDirectionEnumeration)}
                        fits.Add(candidate)
                        If sharedCount > 0 Then sharing.Add(candidate)
                    End If
                Next
            Next
            If allowLetterSharing AndAlso sharing.Count > 0 Then
                Return sharing(myRandom.Next(sharing.Count))
            End If
            If fits.Count > 0 Then
                Return fits(myRandom.Next(fits.Count))
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the number of squares the word would share with placed words, or -1 when it does
        ''' not fit: a square falls outside the grid or the shape, a letter differs (or sharing is
        ''' off), or every square is already taken.
        ''' </summary>
        Private Function CheckFit(ByVal word As String, ByVal column As Integer, ByVal row As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal allowLetterSharing As Boolean) As Integer
            Dim sharedCount As Integer
            Dim c As Integer
            Dim r As Integer
            Dim myCell As Cell
            For k As Integer = 0 To word.Length - 1
                c = column + dx * k
                r = row + dy * k
                If c < 0 OrElse c >= m_columns.Count OrElse r < 0 OrElse r >= m_rows.Count Then Return -1
                myCell = m_cells(r * m_columns.Count + c)
                If Not myCell.IsActive Then Return -1
                If myCell.IsKey Then
                    If Not allowLetterSharing Then Return -1
                    If String.Compare(myCell.OriginalText, word.Substring(k, 1), StringComparison.CurrentCultureIgnoreCase) <> 0 Then Return -1
                    sharedCount += 1
                End If
            Next
            If sharedCount = word.Length Then Return -1
            Return sharedCount
        End Function

        Private Sub PlaceWord(ByVal word As String, ByVal placement As Placement)
            Dim startCell As Cell = m_cells(placement.StartCell)
            Dim myCell As Cell = startCell
            For k As Integer = 0 To word.Length - 1
                myCell = m_cells((startCell.RowIndex + placement.DY * k) * m_columns.Count + startCell.ColumnIndex + placement.DX * k)
                myCell.IsKey = True
                myCell.OriginalText = word.Substring(k, 1)
            Next
            Dim marker As New Capsule
            marker.CellStart = startCell.Index
            marker.CellEnd = myCell.Index
            marker.Direction = GetCapsuleDirection(placement.Direction)
            m_capsules.Add(marker)
        End Sub

        ''' <summary>
        ''' The column and row step for one letter in the given direction.
        ''' </summary>
        Private Shared Sub GetSteps(ByVal direction As WordSearchDirectionEnumeration, ByRef dx As Integer, ByRef dy As Integer)
            Select Case direction
                Case WordSearchDirectionEnumeration.WestToEast : dx = 1 : dy = 0
                Case WordSearchDirectionEnumeration.NorthwestToSoutheast : dx = 1 : dy = 1
                Case WordSearchDirectionEnumeration.NorthToSouth : dx = 0 : dy = 1
                Case WordSearchDirectionEnumeration.NortheastToSouthwest : dx = -1 : dy = 1
                Case WordSearchDirectionEnumeration.EastToWest : dx = -1 : dy = 0
                Case WordSearchDirectionEnumeration.SoutheastToNorthwest : dx = -1 : dy = -1
                Case WordSearchDirectionEnumeration.SouthToNorth : dx = 0 : dy = -1
                Case WordSearchDirectionEnumeration.SouthwestToNortheast : dx = 1 : dy = -1
                Case Else : dx = 1 : dy = 0
            End Select
        End Sub

        ''' <summary>
        ''' Capsule.Direction: 0 start left of the end, 1 up-left, 2 above, 3 up-right, 4 right,
        ''' 5 down-right, 6 below and 7 down-left of the end.
        ''' </summary>
        Private Shared Function GetCapsuleDirection(ByVal direction As WordSearchDirectionEnumeration) As Integer
            Select Case direction
                Case WordSearchDirectionEnumeration.WestToEast : Return 0
                Case WordSearchDirectionEnumeration.NorthwestToSoutheast : Return 1
                Case WordSearchDirectionEnumeration.NorthToSouth : Return 2
                Case WordSearchDirectionEnumeration.NortheastToSouthwest : Return 3
                Case WordSearchDirectionEnumeration.EastToWest : Return 4
                Case WordSearchDirectionEnumeration.SoutheastToNorthwest : Return 5
                Case WordSearchDirectionEnumeration.SouthToNorth : Return 6
                Case WordSearchDirectionEnumeration.SouthwestToNortheast : Return 7
                Case Else : Return 0
            End Select
        End Function

        ''' <summary>
        ''' Every square of the shape that holds no word letter gets a random letter. A LangScript
        ''' longer than 10 characters is the alphabet, lowercased; otherwise a to z.
        ''' </summary>
        Private Sub AddFillLetters()
            Dim letters() As Char
            If FormWorkspace.AppSettings.LangScript.Length > 10 Then
                letters = FormWorkspace.AppSettings.LangScript.ToLower(Globalization.CultureInfo.CurrentCulture).ToCharArray
            Else
                letters = "abcdefghijklmnopqrstuvwxyz".ToCharArray
            End If
            For Each myCell As Cell In m_cells
                If myCell.IsActive AndAlso Not myCell.IsKey Then
                    myCell.FillText = letters(Utilities.GetNewRandom(letters.Length))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Counts the full rows (read left to right) and columns (read top to bottom), word and
        ''' fill letters joined, that IsBadWord flags. Each line counts at most once.
        ''' </summary>
        Public Function BadWordCheck() As Integer
            Dim candidate As String
            Dim answer As Integer
            For c As Integer = 0 To m_columns.Count - 1
                candidate = String.Empty
                For r As Integer = 0 To m_rows.Count - 1
                    candidate &= m_cells(r * m_columns.Count + c).Letter
                Next
                If candidate.Trim <> String.Empty Then
                    If Utilities.IsBadWord(candidate, True) Then answer += 1
                End If
            Next
            For r As Integer = 0 To m_rows.Count - 1
                candidate = String.Empty
                For c As Integer = 0 To m_columns.Count - 1
                    candidate &= m_cells(r * m_columns.Count + c).Letter
                Next
                If candidate.Trim <> String.Empty Then
                    If Utilities.IsBadWord(candidate, True) Then answer += 1
                End If
            Next
            Return answer
        End Function
#End Region

#Region "Refresh"
        ''' <summary>
        ''' Sizes and styles the grid. Squares are squareSize, smaller when the grid (plus the
        ''' coordinates column) would be wider than columnWidth, and the grid is centred. Fill
        ''' letters show only when fillLetters is set; grid lines only when gridLinesVisible is set.
        ''' </summary>
        Public Sub Refresh(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal columnWidth As Integer, _
                           ByVal keyStyle As KeyStyleEnumeration, ByVal keylineWidth As Integer, ByVal squareSize As Integer, _
                           ByVal coordinatesFont As Font, ByVal coordinatesColor As Color, ByVal textCase As TextCaseExtendedEnumeration, _
                           ByVal fillLetters As Boolean, ByVal gridLinesVisible As Boolean, ByVal gridLineWidth As Integer, ByVal gridLineColor As Color)
            Dim offset As Integer = If(m_coordinatesVisible, 1, 0)
            Dim totalColumns As Integer = m_columns.Count + offset

            m_cellWidth = squareSize
            If totalColumns * m_cellWidth > columnWidth AndAlso totalColumns > 0 Then
                m_cellWidth = CInt(columnWidth / totalColumns)
            End If
            Me.Width = m_cellWidth * totalColumns
            Me.Height = m_cellWidth * (m_rows.Count + offset)

            Dim spare As Integer = columnWidth - Me.Width
            If spare > 1 Then
                m_leftAdjustment = spare \ 2
            Else
                m_leftAdjustment = 0
            End If

            For Each myCell As Cell In m_cells
                myCell.Width = m_cellWidth
                myCell.Height = m_cellWidth
                With myCell.Borders
                    .Visible = gridLinesVisible AndAlso myCell.IsActive
                    .Top = .Visible
                    .Bottom = .Visible
                    .Left = .Visible
                    .Right = .Visible
                    .Color = gridLineColor
                    .Width = gridLineWidth
                End With
                With myCell.Label
                    .Width = m_cellWidth
                    .Height = m_cellWidth
                    .Font = font
                    .Color = color
                    .KeyColor = keyColor
                    .Alignment = StringAlignment.Center
                    .LineAlignment = StringAlignment.Center
                    .DrawInRectangle = True
                    .Text = StringUtilities.ChangeTextCase(myCell.Letter, textCase)
                    .Visible = myCell.IsActive AndAlso (myCell.IsKey OrElse fillLetters)
                End With
            Next

            For Each myLabel As XLabel In m_columnCoordinates
                FormatCoordinate(myLabel, coordinatesFont, coordinatesColor)
            Next
            For Each myLabel As XLabel In m_rowCoordinates
                FormatCoordinate(myLabel, coordinatesFont, coordinatesColor)
            Next

            For Each marker As Capsule In m_capsules
                marker.Style = keyStyle
                marker.LineWidth = keylineWidth
                marker.Color = keyColor
                marker.CellWidth = m_cellWidth
            Next
        End Sub

        Private Sub FormatCoordinate(ByVal myLabel As XLabel, ByVal coordinatesFont As Font, ByVal coordinatesColor As Color)
            myLabel.Font = coordinatesFont
            myLabel.Color = coordinatesColor
            myLabel.Width = m_cellWidth
            myLabel.Height = m_cellWidth
            myLabel.Alignment = StringAlignment.Center
            myLabel.LineAlignment = StringAlignment.Center
            myLabel.DrawInRectangle = True
            myLabel.Visible = m_coordinatesVisible
        End Sub
#End Region

#Region "Format"
        ''' <summary>
        ''' With coordinates, the first column of the table holds the row numbers, so the letter
        ''' grid starts one square further right.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left + m_leftAdjustment
            Dim gridLeft As Integer = Me.Left + If(m_coordinatesVisible, m_cellWidth, 0)

            For c As Integer = 0 To m_columns.Count - 1
                m_columns(c).Left = gridLeft + c * m_cellWidth
                m_columnCoordinates(c).Left = m_columns(c).Left
            Next
            For Each myRow As Row In m_rows
                myRow.Left = gridLeft
            Next
            For Each myLabel As XLabel In m_rowCoordinates
                myLabel.Left = Me.Left
            Next
            For Each myCell As Cell In m_cells
                myCell.SetLocationLeft(m_columns(myCell.ColumnIndex).Left)
            Next
            ' The capsules run between the centres of a word's first and last squares.
            For Each marker As Capsule In m_capsules
                marker.X1 = m_cells(marker.CellStart).Left + m_cellWidth \ 2
                marker.X2 = m_cells(marker.CellEnd).Left + m_cellWidth \ 2
            Next
        End Sub

        ''' <summary>
        ''' With coordinates, the first row of the table holds the column letters.
        ''' </summary>
        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            Dim gridTop As Integer = Me.Top + If(m_coordinatesVisible, m_cellWidth, 0)

            For r As Integer = 0 To m_rows.Count - 1
                m_rows(r).Top = gridTop + r * m_cellWidth
                m_rowCoordinates(r).Top = m_rows(r).Top
            Next
            For Each myColumn As Column In m_columns
                myColumn.Top = gridTop
            Next
            For Each myLabel As XLabel In m_columnCoordinates
                myLabel.Top = Me.Top
            Next
            For Each myCell As Cell In m_cells
                myCell.SetLocationTop(m_rows(myCell.RowIndex).Top)
            Next
            For Each marker As Capsule In m_capsules
                marker.Y1 = m_cells(marker.CellStart).Top + m_cellWidth \ 2
                marker.Y2 = m_cells(marker.CellEnd).Top + m_cellWidth \ 2
            Next
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
            For Each myColumn As Column In m_columns
                myColumn.Left += leftAdjustment
            Next
            For Each myRow As Row In m_rows
                myRow.Left += leftAdjustment
            Next
            For Each myLabel As XLabel In m_columnCoordinates
                myLabel.Left += leftAdjustment
            Next
            For Each myLabel As XLabel In m_rowCoordinates
                myLabel.Left += leftAdjustment
            Next
            For Each myCell As Cell In m_cells
                myCell.SetLocationLeft(myCell.Left + leftAdjustment)
            Next
            For Each marker As Capsule In m_capsules
                marker.X1 += leftAdjustment
                marker.X2 += leftAdjustment
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
            For Each myColumn As Column In m_columns
                myColumn.Top += topAdjustment
            Next
            For Each myRow As Row In m_rows
                myRow.Top += topAdjustment
            Next
            For Each myLabel As XLabel In m_columnCoordinates
                myLabel.Top += topAdjustment
            Next
            For Each myLabel As XLabel In m_rowCoordinates
                myLabel.Top += topAdjustment
            Next
            For Each myCell As Cell In m_cells
                myCell.SetLocationTop(myCell.Top + topAdjustment)
            Next
            For Each marker As Capsule In m_capsules
                marker.Y1 += topAdjustment
                marker.Y2 += topAdjustment
            Next
        End Sub
#End Region

#Region "Output"
        ''' <summary>
        ''' Grid lines first, then the letters and coordinates; on the key the capsules go on top.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            For Each myCell As Cell In m_cells
                myCell.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
            Next
            For Each myCell As Cell In m_cells
                myCell.Label.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next
            If m_coordinatesVisible Then
                For Each myLabel As XLabel In m_columnCoordinates
                    myLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Next
                For Each myLabel As XLabel In m_rowCoordinates
                    myLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Next
            End If
            If drawKey Then
                For Each marker As Capsule In m_capsules
                    marker.Draw(graphics, offsetLeft, offsetTop, zoom)
                Next
            End If
        End Sub
#End Region

#Region "Xml"
        ''' <summary>
        ''' Stores the grid size, every square (shape, word letter, fill letter) and every capsule,
        ''' so a reopened puzzle is the one that was saved.
        ''' </summary>
        Friend Function WriteTable(ByVal writer As XmlTextWriter) As XmlTextWriter
            writer.WriteStartElement("Table", "http://www.zallalor.com")
            writer.WriteElementString("Columns", CStr(m_columns.Count))
            writer.WriteElementString("Rows", CStr(m_rows.Count))

            writer.WriteStartElement("CellValues", "http://www.zallalor.com")
            For Each myCell As Cell In m_cells
                writer.WriteStartElement("Cell")
                writer.WriteElementString("Index", CStr(myCell.Index))
                writer.WriteElementString("IsActive", CStr(myCell.IsActive))
                writer.WriteElementString("IsKey", CStr(myCell.IsKey))
                writer.WriteElementString("OriginalText", myCell.OriginalText)
                writer.WriteElementString("FillText", myCell.FillText)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            writer.WriteStartElement("Capsules", "http://www.zallalor.com")
            For Each marker As Capsule In m_capsules
                writer.WriteStartElement("Capsule")
                writer.WriteElementString("CellStart", CStr(marker.CellStart))
                writer.WriteElementString("CellEnd", CStr(marker.CellEnd))
                writer.WriteElementString("Direction", CStr(marker.Direction))
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Reads what WriteTable wrote. The grid is made again at the saved size, keeping the
        ''' coordinates setting from the Build that ran before.
        ''' </summary>
        Friend Sub ReadTable(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Exit Sub

            Dim tableIterator As XPathNodeIterator = myIterator.Current.SelectDescendants("Table", "http://www.zallalor.com", True)
            If Not tableIterator.MoveNext() Then Exit Sub

            Dim numberOfColumns As Integer = m_columns.Count
            Dim numberOfRows As Integer = m_rows.Count
            Dim partIterator As XPathNodeIterator = tableIterator.Current.SelectChildren(XPathNodeType.Element)
            Dim itemIterator As XPathNodeIterator
            Dim valueIterator As XPathNodeIterator
            Dim myCell As Cell
            Dim marker As Capsule
            Do While partIterator.MoveNext()
                Select Case partIterator.Current.LocalName
                    Case "Columns"
                        numberOfColumns = CInt(partIterator.Current.Value)
                    Case "Rows"
                        numberOfRows = CInt(partIterator.Current.Value)
                    Case "CellValues"
                        BuildCells(numberOfColumns, numberOfRows)
                        itemIterator = partIterator.Current.SelectChildren(XPathNodeType.Element)
                        Do While itemIterator.MoveNext()
                            myCell = Nothing
                            valueIterator = itemIterator.Current.SelectChildren(XPathNodeType.Element)
                            Do While valueIterator.MoveNext()
                                Select Case valueIterator.Current.LocalName
                                    Case "Index"
                                        Dim index As Integer = CInt(valueIterator.Current.Value)
                                        If index >= 0 AndAlso index < m_cells.Count Then myCell = m_cells(index)
                                    Case "IsActive"
                                        If myCell IsNot Nothing Then myCell.IsActive = CBool(valueIterator.Current.Value)
                                    Case "IsKey"
                                        If myCell IsNot Nothing Then myCell.IsKey = CBool(valueIterator.Current.Value)
                                    Case "OriginalText"
                                        If myCell IsNot Nothing Then myCell.OriginalText = valueIterator.Current.Value
                                    Case "FillText"
                                        If myCell IsNot Nothing Then myCell.FillText = valueIterator.Current.Value
                                End Select
                            Loop
                        Loop
                    Case "Capsules"
                        m_capsules.Clear()
                        itemIterator = partIterator.Current.SelectChildren(XPathNodeType.Element)
                        Do While itemIterator.MoveNext()
                            marker = New Capsule
                            valueIterator = itemIterator.Current.SelectChildren(XPathNodeType.Element)
                            Do While valueIterator.MoveNext()
                                Select Case valueIterator.Current.LocalName
                                    Case "CellStart" : marker.CellStart = CInt(valueIterator.Current.Value)
                                    Case "CellEnd" : marker.CellEnd = CInt(valueIterator.Current.Value)
                                    Case "Direction" : marker.Direction = CInt(valueIterator.Current.Value)
                                End Select
                            Loop
                            If marker.CellStart >= 0 AndAlso marker.CellStart < m_cells.Count AndAlso _
                               marker.CellEnd >= 0 AndAlso marker.CellEnd < m_cells.Count Then
                                m_capsules.Add(marker)
                            End If
                        Loop
                End Select
            Loop
        End Sub
#End Region

#Region "Clone"
        ''' <summary>
        ''' Every part is copied, so moving the clone for display leaves this table where it is.
        ''' UnplacedWords and PlacedWordIndexes stay shared.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim myTable As WordSearchTable = CType(Me.MemberwiseClone, WordSearchTable)
            myTable.m_columns = CType(m_columns.Clone, TCollection(Of Column))
            myTable.m_rows = CType(m_rows.Clone, TCollection(Of Row))
            myTable.m_cells = CType(m_cells.Clone, TCollection(Of Cell))
            myTable.m_capsules = CType(m_capsules.Clone, TCollection(Of Capsule))
            myTable.m_columnCoordinates = CType(m_columnCoordinates.Clone, TCollection(Of XLabel))
            myTable.m_rowCoordinates = CType(m_rowCoordinates.Clone, TCollection(Of XLabel))
            Return myTable
        End Function
#End Region

#Region "Subordinate Classes"
        ''' <summary>
        ''' One candidate position for a word: its first square, the step per letter and the
        ''' direction.
        ''' </summary>
        Private Class Placement
            Public Property StartCell As Integer
            Public Property DX As Integer
            Public Property DY As Integer
            Public Property Direction As WordSearchDirectionEnumeration
        End Class

        Friend Class Column
            Implements ICloneable
            Public Property Left As Integer
            Public Property Top As Integer

            Public Function Clone() As Object Implements ICloneable.Clone
                Return CType(Me.MemberwiseClone, Column)
            End Function
        End Class

        Friend Class Row
            Implements ICloneable
            Public Property Left As Integer
            Public Property Top As Integer

            Public Function Clone() As Object Implements ICloneable.Clone
                Return CType(Me.MemberwiseClone, Row)
            End Function
        End Class

        ''' <summary>
        ''' One square. IsActive is False for squares outside the shape. A word letter is in
        ''' OriginalText (IsKey set); any other square of the shape has a fill letter in FillText.
        ''' </summary>
        Friend Class Cell
            Implements ICloneable

            Public Property Index As Integer
            Public Property RowIndex As Integer
            Public Property ColumnIndex As Integer
            Public Property IsActive As Boolean = True
            Public Property IsKey As Boolean
            Public Property OriginalText As String = String.Empty
            Public Property FillText As String = String.Empty
            Public Property Left As Integer
            Public Property Top As Integer
            Public Property Width As Integer
            Public Property Height As Integer
            Public Property Label As New XLabel
            Public Property Borders As New Borders

            ''' <summary>
            ''' The letter the square shows when every letter is shown.
            ''' </summary>
            Public ReadOnly Property Letter As String
                Get
                    If Not IsActive Then Return String.Empty
                    If IsKey Then Return OriginalText
                    Return FillText
                End Get
            End Property

            Public Sub SetLocationLeft(ByVal left As Integer)
                Me.Left = left
                Label.Left = left
            End Sub

            Public Sub SetLocationTop(ByVal top As Integer)
                Me.Top = top
                Label.Top = top
            End Sub

            Friend Sub DrawBorders(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
                If Not Borders.Visible Then Exit Sub
                Borders.Draw(graphics, zoom, Me.Left * zoom - offsetLeft, Me.Top * zoom - offsetTop, Me.Width * zoom, Me.Height * zoom)
            End Sub

            Public Function Clone() As Object Implements ICloneable.Clone
                Dim myCell As Cell = CType(Me.MemberwiseClone, Cell)
                myCell.Label = CType(Label.Clone, XLabel)
                myCell.Borders = CType(Borders.Clone, Borders)
                Return myCell
            End Function
        End Class
#End Region

    End Class
End Namespace
