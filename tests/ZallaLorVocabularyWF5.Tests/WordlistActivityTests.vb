Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Xml
Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Wordlists

''' <summary>
''' The word list activities: each one through a document (generated from the default word list,
''' drawn as worksheet and key, saved and reopened), and the placement rules the puzzle tables
''' rest on.
''' </summary>
Public Class WordlistActivityTests

#Region " Helpers "

    ''' <summary>
    ''' A catalogue activity with its warnings turned off through its own options, so that a
    ''' generation never stops at a message box (duplicate, unplaced or bad words).
    ''' </summary>
    Private Shared Function QuietActivity(ByVal className As String) As WordlistActivity
        Dim activity As WordlistActivity = DirectCast(Utilities.CreateInstance("ZallaLor.VocabularyWF5." & className), WordlistActivity)
        activity.ShowDuplicateWarning = False
        activity.ShowUnplacedWordWarning = False
        Dim badWordOptions As PropertyInfo = activity.GetType().GetProperty("BadWordOptions")
        If badWordOptions IsNot Nothing Then DirectCast(badWordOptions.GetValue(activity, Nothing), BadWordCheckProperties).Active = False
        Return activity
    End Function

    ''' <summary>A private field of a table (some grids keep their squares to themselves).</summary>
    Private Shared Function Field(ByVal owner As Object, ByVal name As String) As Object
        Return owner.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    ''' <summary>What a table writes into the document file.</summary>
    Private Shared Function TableXml(ByVal write As Func(Of XmlTextWriter, XmlTextWriter)) As XmlDocument
        Dim text As New StringWriter
        Dim writer As New XmlTextWriter(text)
        write(writer)
        writer.Flush()
        Dim xml As New XmlDocument
        xml.LoadXml(text.ToString)
        Return xml
    End Function

    Private Shared Function Nodes(ByVal node As XmlNode, ByVal name As String) As List(Of XmlNode)
        Dim found As New List(Of XmlNode)
        For Each child As XmlNode In node.SelectNodes(".//*[local-name()='" & name & "']")
            found.Add(child)
        Next
        Return found
    End Function

    Private Shared Function Value(ByVal node As XmlNode, ByVal name As String) As String
        Return node.SelectSingleNode("*[local-name()='" & name & "']").InnerText
    End Function

    Private Shared Function Sorted(ByVal words As IEnumerable(Of String)) As List(Of String)
        Dim list As New List(Of String)
        For Each word As String In words
            list.Add(word.ToLowerInvariant)
        Next
        list.Sort(StringComparer.Ordinal)
        Return list
    End Function

#End Region

#Region " Each activity through the document "

    ''' <summary>
    ''' Generates the activity in a new document, draws the sheet (ink) and the key (different,
    ''' where the activity has one), saves and reopens: the same activity with the same words,
    ''' drawing the same sheet and key. Secret trails lay their grids out afresh on opening, so
    ''' only their words are compared.
    ''' </summary>
    <Theory>
    <InlineData("Wordlists.StudySheet", False)>
    <InlineData("Wordlists.AlphabetSoup", True)>
    <InlineData("Wordlists.Alphabetical", True)>
    <InlineData("Wordlists.AlphabeticalTwo", True)>
    <InlineData("Wordlists.Crossword", True)>
    <InlineData("Wordlists.Decoding", True)>
    <InlineData("Wordlists.Framework", True)>
    <InlineData("Wordlists.HiddenLetters", True)>
    <InlineData("Wordlists.Lined", False)>
    <InlineData("Wordlists.MagicSquare", True)>
    <InlineData("Wordlists.Matching", True)>
    <InlineData("Wordlists.MissingLetters", True)>
    <InlineData("Wordlists.MultipleChoice", True)>
    <InlineData("Wordlists.SecretTrails", True)>
    <InlineData("Wordlists.SpellingChallenge", True)>
    <InlineData("Wordlists.Spiral", True)>
    <InlineData("Wordlists.WordLinks", True)>
    <InlineData("Wordlists.WordMaze", True)>
    <InlineData("Wordlists.WordSearch", True)>
    <InlineData("Wordlists.WordShapes", True)>
    Public Sub GenerateDrawSaveReopen(ByVal className As String, ByVal hasKey As Boolean)
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim activity As WordlistActivity = QuietActivity(className)
        doc.AddElement(activity)
        Assert.Same(activity, TestDocument.Elements(doc)(0))

        Dim sheet As Bitmap = TestDocument.DrawPage(doc, 0, False)
        Dim key As Bitmap = TestDocument.DrawPage(doc, 0, True)
        Dim ink As Integer = TestDocument.InkCount(sheet)
        Assert.True(ink > 1000, className & " ink " & ink)
        Dim keyDifference As Integer = TestDocument.DifferenceCount(sheet, key)
        If hasKey Then
            Assert.True(keyDifference > 0, className & ": the key draws as the sheet")
        Else
            Assert.Equal(0, keyDifference)
        End If
        If className = "Wordlists.Alphabetical" Then
            ' Numbered by column (the default), the key reads A to Z by number and down the columns.
            Dim items As List(Of Items.ActivityItem) = activity.Items.Cast(Of Items.ActivityItem).ToList()
            Dim byNumber As List(Of String) = items.OrderBy(Function(item) CInt(item.ExerciseNumber.Text.TrimEnd("."c))).Select(Function(item) item.AcquireFormattedSolution.ToLowerInvariant).ToList()
            Assert.Equal(Sorted(byNumber), byNumber)
            Assert.Equal(byNumber, items.OrderBy(Function(item) item.Left).Select(Function(item) item.AcquireFormattedSolution.ToLowerInvariant).ToList())
        End If

        Dim reopened As UDocument = TestDocument.SaveAndReopen(doc)
        Dim elements As List(Of Element) = TestDocument.Elements(reopened)
        Assert.Equal(1, elements.Count)
        Assert.Equal(className, elements(0).ElementName)
        Assert.Equal(Sorted(activity.WordBankWords), Sorted(DirectCast(elements(0), WordlistActivity).WordBankWords))
        If className = "Wordlists.SecretTrails" Then Return
        Assert.Equal(0, TestDocument.DifferenceCount(sheet, TestDocument.DrawPage(reopened, 0, False)))
        Assert.Equal(0, TestDocument.DifferenceCount(key, TestDocument.DrawPage(reopened, 0, True)))
        If {"Wordlists.Matching", "Wordlists.MultipleChoice", "Wordlists.StudySheet"}.Contains(className) Then
            ' In two columns each item fills its own column, wider than a fifth of the page.
            activity.Appearance.Columns = "2"
            doc.RefreshActiveElementAndBuild()
            Assert.All(activity.Items.Cast(Of Items.ActivityItem), Sub(item) Assert.True(item.InnerWidth > doc.DocumentPages.PageWidth \ 5, className & " item " & item.InnerWidth))
        End If
    End Sub

    ''' <summary>
    ''' A pasted copy writes the same data after the original is generated again: the lists and
    ''' tables that a generation fills in place are the copy's own.
    ''' </summary>
    <Theory>
    <InlineData("Wordlists.Crossword")>
    <InlineData("Wordlists.Framework")>
    <InlineData("Wordlists.WordMaze")>
    <InlineData("Wordlists.AlphabetSoup")>
    Public Sub PastedCopyKeepsItsDataWhenTheOriginalIsGeneratedAgain(ByVal className As String)
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim original As WordlistActivity = QuietActivity(className)
        doc.AddElement(original)
        doc.PasteObject(doc.CopyActiveObject(), PastePositionEnumeration.PasteAfter)
        Dim copy As Element = TestDocument.Elements(doc)(1)
        Dim written As String = TableXml(Function(writer) copy.WriteElement(writer)).OuterXml
        original.ExerciseSetGenerate()
        Assert.Equal(written, TableXml(Function(writer) copy.WriteElement(writer)).OuterXml)
    End Sub

    ''' <summary>
    ''' A Framework whose only word is too long for its word bank lays out and draws.
    ''' </summary>
    <Fact>
    Public Sub FrameworkWithAWordTooLongForTheBankLaysOut()
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim framework As Framework = DirectCast(QuietActivity("Wordlists.Framework"), Framework)
        Dim word As New WordItem
        word.Word = "pneumonoultramicroscopicsilicovolcanoconiosis"
        word.IsActive = True
        framework.WordPool = New TCollection(Of WordItem) From {word}
        framework.NumberOfQuestions = 1
        doc.AddElement(framework)
        Assert.Equal(0, framework.MyWordBankItems.Count)
        Assert.True(TestDocument.InkCount(TestDocument.DrawPage(doc, 0, False)) > 0)
    End Sub

#End Region

#Region " Placement rules "

    ''' <summary>
    ''' Word search in all eight directions, with letter sharing, on a grid with holes too small
    ''' for the words (some of them twice in the list): each capsule of the key runs along its
    ''' direction over squares of the shape that spell a placed word, every placed word has one
    ''' capsule, no word lies within another (nor twice on the same squares), every word letter
    ''' lies under a capsule, and the words that did not fit are reported instead.
    ''' </summary>
    <Fact>
    Public Sub WordSearchWordsReadBackAlongTheirDirection()
        Dim search As WordSearch = DirectCast(QuietActivity("Wordlists.WordSearch"), WordSearch)
        With search.SearchDirections
            .SearchWestToEast = True : .SearchNorthwestToSoutheast = True : .SearchNorthToSouth = True : .SearchNortheastToSouthwest = True
            .SearchEastToWest = True : .SearchSoutheastToNorthwest = True : .SearchSouthToNorth = True : .SearchSouthwestToNortheast = True
        End With
        search.Shapes = ShapesEnumeration.Holes
        search.Columns = 10
        search.Rows = 10
        search.NumberOfQuestions = 15
        ' Column and row step of the directions 0 to 7 (WestToEast, NorthwestToSoutheast ...).
        Dim steps As Integer(,) = {{1, 0}, {1, 1}, {0, 1}, {-1, 1}, {-1, 0}, {-1, -1}, {0, -1}, {1, -1}}

        For run As Integer = 1 To 5
            search.ExerciseSetGenerate()
            Dim table As XmlDocument = TableXml(Function(writer) search.MyTable.WriteTable(writer))
            Dim columns As Integer = CInt(Nodes(table, "Columns")(0).InnerText)
            Dim cells As List(Of XmlNode) = Nodes(table, "Cell")
            Dim covered As New HashSet(Of Integer)
            Dim found As New List(Of String)
            Dim squares As New List(Of HashSet(Of Integer))
            For Each capsule As XmlNode In Nodes(table, "Capsule")
                Dim cellIndex As Integer = CInt(Value(capsule, "CellStart"))
                Dim direction As Integer = CInt(Value(capsule, "Direction"))
                Dim word As String = String.Empty
                Dim wordSquares As New HashSet(Of Integer)
                For letter As Integer = 0 To columns * columns
                    Assert.Equal("True", Value(cells(cellIndex), "IsActive"))
                    word &= Value(cells(cellIndex), "OriginalText")
                    covered.Add(cellIndex)
                    wordSquares.Add(cellIndex)
                    If cellIndex = CInt(Value(capsule, "CellEnd")) Then Exit For
                    Assert.InRange(cellIndex Mod columns + steps(direction, 0), 0, columns - 1)
                    cellIndex += steps(direction, 1) * columns + steps(direction, 0)
                Next
                For Each other As HashSet(Of Integer) In squares
                    Assert.False(other.IsSubsetOf(wordSquares) OrElse wordSquares.IsSubsetOf(other), word & " lies within another word")
                Next
                squares.Add(wordSquares)
                found.Add(word)
            Next
            Assert.Equal(Sorted(search.WordBankWords), Sorted(found))
            Assert.Equal(search.NumberOfQuestions, found.Count + search.UnplacedWords.Count)
            For i As Integer = 0 To cells.Count - 1
                Assert.Equal(covered.Contains(i), Value(cells(i), "IsKey") = "True")
            Next
        Next
    End Sub

    ''' <summary>
    ''' Crossword grid: every placed word reads back from the squares across or down, with empty
    ''' squares before and after it, so crossing words agree on their shared letter; each word
    ''' crosses another, none is placed twice, placed and unplaced words are the words given, and
    ''' the start square carries the word's clue number.
    ''' </summary>
    <Fact>
    Public Sub CrosswordWordsReadBackAcrossAndDown()
        Dim words As TCollection(Of WordItem) = QuietActivity("Wordlists.Crossword").GetActiveWords(10, True)
        For run As Integer = 1 To 3
            Dim table As New TempCrosswordTable
            table.Build(words, False, 25, 50, 20, 20, ClueSetEnumeration.Clues1)
            Dim columns As Integer = table.Columns.Count
            Dim letterAt As Func(Of Integer, Integer, String) =
                Function(c, r) If(c < 0 OrElse r < 0 OrElse c >= columns OrElse r >= table.Rows.Count, String.Empty,
                                  table.Cells(r * columns + c).Labels(1).Text)
            Dim wordsOnSquare As New Dictionary(Of Integer, Integer)
            Dim placed As New List(Of Integer)
            For Each crossword As MyCrossword In table.MyCrosswords
                Dim dc As Integer = If(crossword.Orientation = "across", 1, 0)
                Dim dr As Integer = 1 - dc
                Dim first As CrosswordCharacter = crossword.Characters(0)
                Dim length As Integer = crossword.Characters.Count
                Assert.Equal(String.Empty, letterAt(first.Column - dc, first.Row - dr))
                Assert.Equal(String.Empty, letterAt(first.Column + dc * length, first.Row + dr * length))
                Dim word As String = String.Empty
                For k As Integer = 0 To length - 1
                    Dim square As Integer = (first.Row + dr * k) * columns + first.Column + dc * k
                    Assert.Equal(square, crossword.Characters(k).Row * columns + crossword.Characters(k).Column)
                    word &= letterAt(first.Column + dc * k, first.Row + dr * k)
                    Dim count As Integer
                    wordsOnSquare.TryGetValue(square, count)
                    wordsOnSquare(square) = count + 1
                Next
                Assert.Equal(crossword.Word.ToLowerInvariant, word)
                Assert.Equal(CStr(crossword.Index), table.Cells(first.Row * columns + first.Column).Labels(0).Text)
                placed.Add(crossword.WordIndex)
            Next
            For Each crossword As MyCrossword In table.MyCrosswords
                Dim crosses As Boolean = table.MyCrosswords.Count = 1
                For Each character As CrosswordCharacter In crossword.Characters
                    If wordsOnSquare(character.Row * columns + character.Column) > 1 Then crosses = True
                Next
                Assert.True(crosses, crossword.Word & " crosses no word")
            Next
            Assert.Equal(placed.Count, New HashSet(Of Integer)(placed).Count)
            For Each unplaced As MyCrossword In table.UnplacedWords
                placed.Add(unplaced.WordIndex)
            Next
            placed.Sort()
            Assert.Equal(New Integer() {0, 1, 2, 3, 4, 5, 6, 7, 8, 9}, placed.ToArray)
        Next
    End Sub

    ''' <summary>
    ''' Magic square, both sizes: every layout the activity draws from (eight for 3 by 3, ten for
    ''' 4 by 4) holds the clue numbers 1 to n * n once each, and its rows, columns and diagonals
    ''' add up to the same sum; the word bank pairs each square's letter with the word whose clue
    ''' number is in that square.
    ''' </summary>
    <Fact>
    Public Sub MagicSquareLinesGiveTheSameSum()
        Dim square As MagicSquare = DirectCast(QuietActivity("Wordlists.MagicSquare"), MagicSquare)
        For Each size As SquareSizeEnumeration In New SquareSizeEnumeration() {SquareSizeEnumeration.ThreeByThree, SquareSizeEnumeration.FourByFour}
            square.SquareSize = size
            Dim n As Integer = If(size = SquareSizeEnumeration.ThreeByThree, 3, 4)
            Dim layoutCount As Integer = If(size = SquareSizeEnumeration.ThreeByThree, 8, 10)
            Dim layouts As New HashSet(Of String)
            For attempt As Integer = 1 To 5000
                square.GenerateNewData()
                Assert.Equal(n * n, square.LetterValues.Split("|"c).Length)
                layouts.Add(square.NumberValues)
                If layouts.Count = layoutCount Then Exit For
            Next
            Assert.Equal(layoutCount, layouts.Count)

            Dim magicSum As Integer = n * (n * n + 1) \ 2
            For Each layout As String In layouts
                Dim numbers As New List(Of Integer)
                For Each number As String In layout.Split("|"c)
                    numbers.Add(CInt(number))
                Next
                Dim ordered As New List(Of Integer)(numbers)
                ordered.Sort()
                For i As Integer = 0 To n * n - 1
                    Assert.Equal(i + 1, ordered(i))
                Next
                Dim diagonal As Integer = 0
                Dim antiDiagonal As Integer = 0
                For i As Integer = 0 To n - 1
                    Dim row As Integer = 0
                    Dim column As Integer = 0
                    For j As Integer = 0 To n - 1
                        row += numbers(i * n + j)
                        column += numbers(j * n + i)
                    Next
                    Assert.True(row = magicSum AndAlso column = magicSum, layout & ": line " & i)
                    diagonal += numbers(i * n + i)
                    antiDiagonal += numbers(i * n + n - 1 - i)
                Next
                Assert.True(diagonal = magicSum AndAlso antiDiagonal = magicSum, layout & ": diagonals")
            Next

            square.ExerciseSetGenerate()
            Dim cellNumbers As String() = square.NumberValues.Split("|"c)
            For cell As Integer = 0 To n * n - 1
                Dim word As String = square.WordBankWords(cell)
                Dim clue As String = square.CluesBankClues(CInt(cellNumbers(cell)) - 1)
                Assert.Contains(square.WordPool, Function(item) item.Word = word AndAlso item.Clue1 = clue)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Word maze on a grid too small for all the words: the answer path runs from the first-letter
    ''' square through neighbouring squares (diagonal steps only when allowed) and spells the
    ''' placed words in order; the rest are reported as unplaced.
    ''' </summary>
    <Fact>
    Public Sub WordMazePathSpellsThePlacedWords()
        Dim maze As WordMaze = DirectCast(QuietActivity("Wordlists.WordMaze"), WordMaze)
        maze.Columns = 10
        maze.Rows = 6
        For Each diagonal As Boolean In New Boolean() {False, True}
            maze.AllowDiagonal = diagonal
            maze.ExerciseSetGenerate()
            Dim cells As List(Of XmlNode) = Nodes(TableXml(Function(writer) maze.MyTable.WriteTable(writer)), "Cell")
            Dim path As New SortedDictionary(Of Integer, Integer)
            For i As Integer = 0 To cells.Count - 1
                If Value(cells(i), "IsKey") = "True" Then path.Add(CInt(Value(cells(i), "KeyCellIndex")), i)
            Next
            Dim trail As String = String.Empty
            Dim previous As Integer = -1
            For Each pathStep As Integer In path.Keys
                Dim cellIndex As Integer = path(pathStep)
                Assert.Equal(pathStep = 0, Value(cells(cellIndex), "IsFirstLetter") = "True")
                If previous >= 0 Then
                    Dim dc As Integer = Math.Abs(cellIndex Mod maze.Columns - previous Mod maze.Columns)
                    Dim dr As Integer = Math.Abs(cellIndex \ maze.Columns - previous \ maze.Columns)
                    Assert.True(dc <= 1 AndAlso dr <= 1 AndAlso (diagonal OrElse dc + dr = 1), "step " & pathStep & " jumps")
                End If
                trail &= Value(cells(cellIndex), "OriginalText")
                previous = cellIndex
            Next
            Assert.Equal(String.Concat(maze.WordBankWords).ToLowerInvariant, trail.ToLowerInvariant)
            Assert.NotEqual(0, maze.UnplacedWords.Count)
            Assert.Equal(maze.NumberOfQuestions, maze.WordBankWords.Count + maze.UnplacedWords.Count)
        Next
        ' Three words far too long for a 4 by 4 grid are all left unplaced.
        Dim table As New WordMazeTable
        table.Build(4, 4)
        Dim words As New TCollection(Of WordItem)
        For i As Integer = 1 To 3
            words.Add(New WordItem With {.Word = New String("abc"(i - 1), 40)})
        Next
        table.PlaceWords(words, False)
        Assert.Equal(3, table.UnplacedWords.Count)
        Assert.Equal(0, table.PlacedWordIndexes.Count)
    End Sub

    ''' <summary>
    ''' Secret trails, each grid size with and without diagonals: a square's neighbours are the
    ''' squares around it and no others, and the trail steps from neighbour to neighbour spelling
    ''' the word.
    ''' </summary>
    <Fact>
    Public Sub SecretTrailsStepFromNeighbourToNeighbour()
        For Each size As String In New String() {"5x5", "6x6"}
            Dim n As Integer = CInt(size.Substring(0, 1))
            For Each diagonal As Boolean In New Boolean() {False, True}
                Dim table As New SecretTrailsTable
                table.Build("grasshopper", diagonal, size)
                Dim cells As TCollection(Of SecretTrailsTable.Cell) = DirectCast(Field(table, "m_cells"), TCollection(Of SecretTrailsTable.Cell))
                Assert.Equal(n * n, cells.Count)
                For Each cell As SecretTrailsTable.Cell In cells
                    Dim around As New List(Of Integer)
                    For r As Integer = Math.Max(0, cell.RowIndex - 1) To Math.Min(n - 1, cell.RowIndex + 1)
                        For c As Integer = Math.Max(0, cell.ColumnIndex - 1) To Math.Min(n - 1, cell.ColumnIndex + 1)
                            If (r <> cell.RowIndex OrElse c <> cell.ColumnIndex) AndAlso
                               (diagonal OrElse r = cell.RowIndex OrElse c = cell.ColumnIndex) Then around.Add(r * n + c)
                        Next
                    Next
                    Dim neighbours As New List(Of Integer)
                    For Each neighbour As Object In cell.Neighbors
                        neighbours.Add(CInt(neighbour))
                    Next
                    neighbours.Sort()
                    Assert.True(around.SequenceEqual(neighbours), size & " diagonal " & diagonal & ": neighbours of square " & cell.Index)
                Next
                Dim trail As TCollection(Of SecretTrailsTable.Cell) = DirectCast(Field(table, "m_keyCells"), TCollection(Of SecretTrailsTable.Cell))
                Dim word As String = String.Empty
                For i As Integer = 0 To trail.Count - 1
                    If i > 0 Then Assert.Contains(CObj(trail(i).Index), trail(i - 1).Neighbors.ToArray)
                    word &= trail(i).OriginalText
                Next
                Assert.Equal("grasshopper", word)
                ' Drawn after a refresh, the trail's letters are black on the worksheet and in the
                ' key colour on the key.
                table.Refresh(New Font("Arial", 20), Color.Black, Color.Red, 40, 0, 1, False, Color.Blue, 1)
                table.SetLocationLeft(0)
                table.SetLocationTop(0)
                For Each key As Boolean In New Boolean() {False, True}
                    Using page As New Bitmap(n * 40 + 2, n * 40 + 2), g As Graphics = Graphics.FromImage(page)
                        g.Clear(Color.White)
                        table.Draw(g, 0, 0, 1.0F, StringFormat.GenericDefault, key)
                        For Each cell As SecretTrailsTable.Cell In trail
                            Dim black As Integer = 0
                            For y As Integer = cell.Top + 2 To cell.Top + cell.Height - 2
                                For x As Integer = cell.Left + 2 To cell.Left + cell.Width - 2
                                    Dim c As Color = page.GetPixel(x, y)
                                    If c.R < 100 AndAlso c.G < 100 AndAlso c.B < 100 Then black += 1
                                Next
                            Next
                            Assert.True(key = (black = 0), size & " key " & key & ": square " & cell.Index & " has " & black & " black pixels")
                        Next
                    End Using
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Secret trails with every letter on the bad word list: the grids are flagged for the bad
    ''' word warning only while the activity's bad word filter is on.
    ''' </summary>
    <Fact>
    Public Sub SecretTrailsBadWordFilterDecidesTheWarning()
        Dim badWords As BadWordCollection = TestDocument.Workspace.AppSettings.BadWordlist
        Dim saved As New List(Of BadWord)(badWords)
        Try
            badWords.Clear()
            For Each letter As Char In "abcdefghijklmnopqrstuvwxyz"
                badWords.Add(New BadWord With {.Text = letter})
            Next
            For Each active As Boolean In New Boolean() {False, True}
                Dim trails As SecretTrails = DirectCast(QuietActivity("Wordlists.SecretTrails"), SecretTrails)
                trails.BadWordOptions.Active = active
                trails.GenerateNewData()
                trails.CreateExercises()
                trails.CreateStructure()
                trails.RefreshStructure()
                Assert.Equal(active, trails.ShowBadWordWarning)
            Next
        Finally
            badWords.Clear()
            For Each word As BadWord In saved
                badWords.Add(word)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Spiral, both directions and word counts from 1 to 30: the grid holds every letter on a
    ''' square of its own (none lost to another or outside the grid) and each word's number sits on
    ''' its first letter.
    ''' </summary>
    <Fact>
    Public Sub SpiralKeepsEveryLetter()
        Dim spiral As Spiral = DirectCast(QuietActivity("Wordlists.Spiral"), Spiral)
        For Each direction As DirectionEnumeration In New DirectionEnumeration() {DirectionEnumeration.DirectionIn, DirectionEnumeration.DirectionOut}
            spiral.Direction = direction
            For count As Integer = 1 To 30
                spiral.NumberOfQuestions = count
                spiral.ExerciseSetGenerate()
                Dim letters As New List(Of String)
                Dim starts As New Dictionary(Of Integer, String)
                For Each cell As SpiralTable.Cell In DirectCast(Field(spiral.MyTable, "m_cells"), IEnumerable)
                    If cell.Labels(1).Text <> String.Empty Then letters.Add(cell.Labels(1).Text.ToLowerInvariant)
                    If cell.Labels(0).Text <> String.Empty Then starts.Add(CInt(cell.Labels(0).Text), cell.Labels(1).Text.ToLowerInvariant)
                Next
                Dim expected As New List(Of String)
                For i As Integer = 0 To spiral.WordBankWords.Count - 1
                    Dim word As String = spiral.WordBankWords(i).ToLowerInvariant
                    For Each letter As Char In word
                        expected.Add(letter)
                    Next
                    Assert.Equal(word.Substring(0, 1), starts(i + 1))
                Next
                expected.Sort(StringComparer.Ordinal)
                letters.Sort(StringComparer.Ordinal)
                Assert.Equal(expected, letters)
            Next
        Next
    End Sub

#End Region

End Class
