Imports System.Globalization

Namespace Wordlists
''' <summary>
''' The grid is a flat, row-major list in Cells. Rows and Columns only map positions to indexes in
''' that list. MyCrosswords keeps placed words in placement order, and that order is what the cell
''' numbers refer to until PlaceIndexNumbers runs.
''' </summary>
Public Class TempCrosswordTable
    'table storage
    Private m_maximumRows As Integer 'maximumrows
    Private m_startingRows As Integer 'startingrows
    Private m_numberOfColumns As Integer 'columns
    'Enhanced
    Private m_wordPlacement As Integer

#Region "Build Table Properties"

    Private _myCrosswords As _
        New MyCollections.TCollection(Of MyCrossword)
    Public ReadOnly Property MyCrosswords() As _
        MyCollections.TCollection(Of MyCrossword)
        '"MyCrosswords" is used synonymously with "placed words" in this model
        Get
            Return _myCrosswords
        End Get
    End Property
    'crosswordtable words that don't fit into the table
    Dim _unPlacedWords As _
        New MyCollections.TCollection(Of MyCrossword)
    ''' <summary>
    ''' During placement this list is the work queue. After Build it holds the words that were not
    ''' placed.
    ''' </summary>
    Public ReadOnly Property UnplacedWords() As _
        MyCollections.TCollection(Of MyCrossword)
        Get
            Return _unPlacedWords
        End Get
    End Property
    'Used for placing characters
    Private _cells As _
         New MyCollections.TCollection(Of CrosswordCell)
    Public ReadOnly Property Cells() As _
        MyCollections.TCollection(Of CrosswordCell)
        Get
            Return _cells
        End Get
    End Property
    Private _rows As _
         New MyCollections.TCollection(Of CrosswordRow)
    Public ReadOnly Property Rows() As _
        MyCollections.TCollection(Of CrosswordRow)
        Get
            Return _rows
        End Get
    End Property
    Private _columns As _
    New MyCollections.TCollection(Of CrosswordColumn)
    Public ReadOnly Property Columns() As _
        MyCollections.TCollection(Of CrosswordColumn)
        Get
            Return _columns
        End Get
    End Property
    Private _characters As _
        New MyCollections.TCollection(Of CrosswordCharacter)
    Public ReadOnly Property Characters() As _
        MyCollections.TCollection(Of CrosswordCharacter)
        Get
            Return _characters
        End Get
    End Property

#End Region

#Region "Properties"

    Public Property ActualHeight As Single

    Public Property Width As Single

    Public Property Height As Single

    Public Property Left As Single

    Public Property Top As Single


#End Region


    ''' <summary>
    ''' All the code necessary to construct the table given the collection of 
    ''' words.
    ''' </summary>
    ''' <param name="myWords">The wordItem collection to process.</param>
    ''' <param name="allowUnconnected">Whether to allow unconnected words.
    ''' </param>
    ''' <param name="squareSize">The size of the table squares.</param>
    ''' <param name="instructionsHeight">The height of the instrutions at the 
    ''' top of the worksheet.</param>
    ''' <param name="heightPadding">The padding height around the table.
    ''' </param>
    ''' <param name="widthPadding">The padding width around the table.</param>
    ''' <remarks></remarks>
    Friend Sub Build(ByVal myWords As _
        MyCollections.TCollection(Of WordItem), _
        ByVal allowUnconnected As Boolean, ByVal squareSize As Integer, _
        ByVal instructionsHeight As Integer, _
        ByVal heightPadding As Integer, ByVal widthPadding As Integer, _
        ByVal clueSet As Enumerations.ClueSetEnumeration)
        '------------------------Find the maximum rows-----------------------

        Width = FormWorkspace.CurrentPageWidth - widthPadding
        Height = FormWorkspace.CurrentPageHeight - instructionsHeight - _
            heightPadding
        'determine the maximum rows
        m_maximumRows = CInt(Height / squareSize)

        'If overlap puts it outside the workarea, subtract a row
        If ((m_maximumRows * squareSize) > Height) Then
            m_maximumRows -= 1
        End If
        '------------------------------------------------------------------------

        '----figure out the actual starting rows--------------------------------

        'set the starting rows to one third of the word allotment
        If (myWords.Count > 18) Then
            ' Integer division: 24 words give 8 + 1 = 9 rows, and 19 words give 6 + 1 = 7.
            m_startingRows = myWords.Count \ 3 + 1
        Else
            m_startingRows = 6
        End If
        'even though the starting rows is supposed to be helpful and grow 
        'by one on each additional pass, it may bang into the max rows, 
        'so limit it
        If m_startingRows > m_maximumRows Then m_startingRows = m_maximumRows

        '-----------------------------------------------------------------------

        m_numberOfColumns = CInt(Width / squareSize) - 1
        ' Placement must finish before numbering, because PlaceIndexNumbers reads the numbers
        ' placement wrote into the cells.
        ProcessWords(myWords, allowUnconnected, clueSet)
        PlaceIndexNumbers()
    End Sub
    ''' <summary>
    ''' Executes the main algorithm for placing the words on the grid.
    ''' </summary>
    ''' <param name="myWords">The wordItem collection to process.</param>
    ''' <param name="allowUnconnected">Whether to allow unconnected words
    ''' .</param>
    ''' <param name="clueSet">The searched clueset.</param>
    ''' <remarks></remarks>
    Private Sub ProcessWords(ByVal myWords As _
            MyCollections.TCollection(Of WordItem), _
             ByVal allowUnconnected As Boolean, _
             ByVal clueSet As Enumerations.ClueSetEnumeration)


        Dim aCrosswordCell As CrosswordCell
        Dim myWord As String = ""
        Dim newCrossword As MyCrossword
        'this is the row index of the potential row: 
        Dim i As Integer

        'randomly choose a starting word placement 
        'over multiple trials until there is a successful placement.
        Dim randomTrials As Integer

        'are there even enough rows for optimum trials???
        Dim allowedTrials As Integer = m_maximumRows - m_startingRows
        'maybe it is an invalid operation: no trials
        If allowedTrials < 1 Then
            allowedTrials = 1
        End If
        '-----------------------------------------------------------------------
        Dim aWord As WordItem

        ' Each outer pass rebuilds the grid one row taller, because AddRowToGrid discards every
        ' cell. Each size then gets 16 shuffles. Since AddRowToGrid adds a row first, the first
        ' grid already has m_startingRows + 1 rows.
        For i = 0 To allowedTrials - 1
            'add a row to the grid-----------------------------------

            AddRowToGrid()
            '-------------------------------------------------------------

            For randomTrials = 0 To 15
                'all words were placed on the previous trial, so stop
                If randomTrials <> 0 _
                    AndAlso UnplacedWords.Count = 0 Then
                    ' This test is skipped on trial 0 because UnplacedWords is still empty before
                    ' the first attempt. If no attempt succeeds, the result of the last shuffle is
                    ' what remains when the loops end.
                    GoTo WordsPlaced
                End If

                'Create a new collection of all the crossword-words in random order.
                UnplacedWords.Clear()

                Dim uniqueNumbers As MyCollections.TCollection(Of Integer)
                ' The shuffled values index myWords, so each trial tries the words in a different
                ' order.
                uniqueNumbers = Utilities.GetRandomizedIntegers(myWords.Count)

                Dim j As Integer
                For j = 0 To myWords.Count - 1

                    newCrossword = New MyCrossword
                    newCrossword.Word = myWords.Item(uniqueNumbers(j)).Word
                    myWord = myWords.Item(uniqueNumbers(j)).Word
                    newCrossword.ModifiedWord = myWord

                    Dim aClue As String = String.Empty
                    Select Case clueSet
                        Case Enumerations.ClueSetEnumeration.Clues1
                            aClue = myWords.Item(uniqueNumbers(j)).Clue1
                        Case Enumerations.ClueSetEnumeration.Clues2
                            aClue = myWords.Item(uniqueNumbers(j)).Clue2
                        Case Enumerations.ClueSetEnumeration.Clues3
                            aClue = myWords.Item(uniqueNumbers(j)).Clue3
                    End Select

                    'prevent clue errors
                    If aClue.Trim = String.Empty Then
                        aClue = " "
                    End If

                    newCrossword.Clue = aClue
                    newCrossword.WordNumber = myWords.Item(uniqueNumbers(j)).WordNumber
                    newCrossword.WordIndex = myWords.Item(uniqueNumbers(j)).Index
                    UnplacedWords.Add(newCrossword)

                Next

                'clear the grid  for re-initialization
                For Each aCrosswordCell In Cells
                    With aCrosswordCell
                        .Labels(0).Text = String.Empty
                        .Labels(1).Text = String.Empty
                        .Labels(1).OriginalTextCase = String.Empty
                        .Labels(1).Horizontal = False
                        .Labels(1).Vertical = False
                    End With
                Next

                'clear list of successfully placed words
                MyCrosswords.Clear()
                'set wordplacement to first word first vetical then horizontal
                m_wordPlacement = 0

                '**********************Nested Loop****************************************
                'Attempt to place all the unplaced words.
                Dim nestedLoopCount As Integer
                ' Repeat passes let a word with no matching letter on an earlier pass cross words
                ' placed later in that pass.
                For nestedLoopCount = 0 To 3
                    Dim k As Integer

                    'Loop backwards so that we can remove words that have been placed to the used placedWords list. 
                    'Otherwise the loop gets confused when we remove an item from the collection which is being looped
                    For k = UnplacedWords.Count - 1 To 0 Step -1
                        ' The last word of the shuffled list is tried first, so it becomes the
                        ' first word whenever it fits the width.
                        If PlaceWord(UnplacedWords(k)) Then
                            UnplacedWords.RemoveAt(k)
                        End If
                    Next

                    'All words placed, no further passes needed.
                    If UnplacedWords.Count = 0 Then
                        Exit For
                    End If
                Next
            Next
        Next
WordsPlaced:
        '(Optional) Place Words that cannot be crossed.
        If allowUnconnected = True Then
            If UnplacedWords.Count > 0 Then
                PlaceUnconnected()
            End If
        End If
        '*********************************
        'initially mark as placed 
        'then mark the words still in the unplaced list

        For Each aWord In myWords
            aWord.IsPlaced = True
            For Each newCrossword In UnplacedWords
                If newCrossword.WordNumber = aWord.WordNumber Then
                    aWord.IsPlaced = False
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Place an individual wordItem.
    ''' </summary>
    ''' <param name="unplacedWord">The item to place.</param>
    ''' <returns>On success, word is placed; else it is not. </returns>
    ''' <remarks></remarks>
    Private Function PlaceWord(ByVal unplacedWord As MyCrossword) As Boolean

        Dim aCharacter As CrosswordCharacter
        'this is the index of the position in the word of the character you will work with:
        Dim characterIndex As Integer
        Dim myWord As String = String.Empty
        ' A new object is built for each attempt, so coordinates and orientation from a failed
        ' attempt never stay on the queued word. MyCrosswords receives this copy, not the queued
        ' item.
        Dim myNewCrossword As New MyCrossword With
            {
                .Word = unplacedWord.ModifiedWord,
                .Clue = unplacedWord.Clue, _
                .Index = unplacedWord.Index, _
                .WordIndex = unplacedWord.WordIndex
            }   

        myWord = myNewCrossword.Word

        ' Loop through each Character in the Word and create a Character object 
        ' for each in the crossword Word.
        For characterIndex = 0 To myWord.Length - 1
            aCharacter = New CrosswordCharacter
            aCharacter.Index = characterIndex
            ' Letters are lowercased so that crossings match regardless of case. CharOriginalCase
            ' keeps the original letter for display.
            aCharacter.Character = _
                myWord.Chars(characterIndex).ToString.ToLower(CultureInfo.CurrentCulture)

            aCharacter.CharOriginalCase = myWord.Chars(characterIndex)
            'Finally, add the MyCharacter to the MyCrossword's MyCharacterList. 
            myNewCrossword.Characters.Add(aCharacter)
        Next


        Dim wordPlacementTrial As Integer
        ' m_wordPlacement is a small state machine. 0 means no word is placed yet, so the word
        ' goes through PlaceFirstWord. 2 calls FindHorizontalWordToCross, which crosses an across
        ' word and places the new word down. 1 calls FindVerticalWordToCross, which crosses a down
        ' word and places the new word across. Each case flips the state before trying, so
        ' consecutive words alternate direction, and the second iteration tries the other
        ' direction when the first fails. After two failures the state is back where it started.
        For wordPlacementTrial = 0 To 1
            Select Case m_wordPlacement
                Case 0
                    ' Not Placed yet.
                    ' Step 1: Try to place the first word.
                    If PlaceFirstWord(myNewCrossword) Then
                        ' State 2 makes the next word cross this across word, which places it
                        ' down.
                        m_wordPlacement = 2 'the next word will try to place only horizontally
                        Return True  'success
                    Else
                        ' This happens only when the word is longer than Columns.Count. The next
                        ' word is then tried as the first word.
                        m_wordPlacement = 0
                        Return False
                    End If
                Case 1
                    m_wordPlacement = 2
                    If FindVerticalWordToCross(myNewCrossword) Then
                        Return True
                    End If
                Case 2
                    m_wordPlacement = 1
                    If FindHorizontalWordToCross(myNewCrossword) Then
                        Return True
                    End If
            End Select
        Next

        'if all loops fail, we end up here..
        Return False

    End Function

    ''' <summary>
    ''' Each call grows the grid by one row and throws away every cell, letter and number placed so
    ''' far.
    ''' </summary>
    Public Sub AddRowToGrid()

        m_startingRows += 1 'variable

        Dim newColumn As CrosswordColumn
        Dim newRow As CrosswordRow
        Dim row As Integer
        Dim column As Integer
        Dim aCell As CrosswordCell
        Dim aLabel As Components.XLabel
        Dim startingRowsImmutable As Integer
        Dim numberOfColumnsImmutable As Integer
        Dim cellIndex As Integer 'for horizontal cellnavigation
        startingRowsImmutable = m_startingRows
        numberOfColumnsImmutable = m_numberOfColumns

        Cells.Clear() 'Table Cells
        Rows.Clear()
        Columns.Clear()
        'create a temporary cell array
        For row = 0 To startingRowsImmutable - 1
            For column = 0 To numberOfColumnsImmutable - 1
                ' Cells is filled row by row, so the cell at (column, row) has index column + row
                ' * columns. With 22 columns, row 2, column 3 is index 47.
                aCell = New CrosswordCell(column, row)
                ' Label order is fixed: item 0 holds the clue number and item 1 holds the letter.
                ' Every other method indexes them this way.
                aLabel = New Components.XLabel("identifier")
                aCell.Labels.Add(aLabel)
                aLabel = New Components.XLabel("character")
                aCell.Labels.Add(aLabel)
                Cells.Add(aCell)
            Next
        Next

        'create columns

        For column = 0 To numberOfColumnsImmutable - 1
            newColumn = New CrosswordColumn
            For row = 0 To startingRowsImmutable - 1
                ' Only BaseIndex is read from these cells. Letters and numbers are always written
                ' to the matching entry in Cells.
                aCell = New CrosswordCell
                aCell.BaseIndex = (column + (row * numberOfColumnsImmutable))
                newColumn.Cells.Add(aCell)
            Next
            ' Each column holds its individual cells, which are organized by row
            Columns.Add(newColumn)
        Next

        cellIndex = 0
        'create rows
        For row = 0 To startingRowsImmutable - 1
            newRow = New CrosswordRow
            For column = 0 To numberOfColumnsImmutable - 1
                aCell = New CrosswordCell
                aCell.BaseIndex = cellIndex
                newRow.Cells.Add(aCell)
                cellIndex += 1
            Next
            ' Each row holds its individual cells, which are numbered from left to 
            ' right.
            Rows.Add(newRow)
        Next

    End Sub

    Private Sub PlaceUnconnected()
        Dim rowCount As Integer = Rows.Count
        Dim columnCount As Integer = Columns.Count
        Dim wordIndex As Integer
        Dim myNewCrossword As MyCrossword
        Dim myWord As String
        Dim charIndex As Integer
        Dim aCharacter As CrosswordCharacter
        Dim cellNumber As Integer
        Dim column As Integer
        Dim row As Integer
        Dim cellSequence As Integer = 0
        Dim myCellSequence As MyCollections.TCollection(Of Integer)
        Dim sequenceRow As Integer
        Dim leftIsEmpty As Boolean
        Dim rightIsEmpty As Boolean
        Dim aboveIsEmpty As Boolean
        Dim belowIsEmpty As Boolean
        ' Loops backwards so RemoveAt does not shift words that have not been tried yet.
        For wordIndex = UnplacedWords.Count - 1 To 0 Step -1
            myNewCrossword = New MyCrossword
            myNewCrossword.Word = UnplacedWords(wordIndex).ModifiedWord
            myNewCrossword.Clue = UnplacedWords(wordIndex).Clue
            myNewCrossword.WordIndex = UnplacedWords(wordIndex).WordIndex
            myWord = myNewCrossword.Word

            For charIndex = 0 To myWord.Length - 1
                aCharacter = New CrosswordCharacter
                aCharacter.Character = _
                    myWord.Chars(charIndex).ToString.ToLower(CultureInfo.CurrentCulture)
                aCharacter.CharOriginalCase = myWord(charIndex)
                myNewCrossword.Characters.Add(aCharacter)
            Next

            'Loop through every Cell, look for a Cell where the character can be 
            'placed anywhere without creating additional words.
            ' we need a jumble for filling the unconnected cells
            myCellSequence =
                 Utilities.GetRandomizedIntegers(Cells.Count)
            sequenceRow = 0
            For cellNumber = 0 To Cells.Count - 1

                'the cell sequence is shuffled and presents each cell only once
                column = Cells(myCellSequence(cellNumber)).ColumnIndex
                row = Cells(myCellSequence(cellNumber)).RowIndex

                If Cells(myCellSequence(cellNumber)).Labels(1).Text = _
                     String.Empty Then

                    leftIsEmpty = False
                    rightIsEmpty = False
                    aboveIsEmpty = False
                    belowIsEmpty = False

                    ' Column 0 is skipped because index - 1 would wrap to the last cell of the row
                    ' above.
                    If column <> 0 Then
                        If Cells(myCellSequence(cellNumber) - 1).Labels(1).Text = _
                            String.Empty Then
                            leftIsEmpty = True
                        End If
                    Else
                        leftIsEmpty = True
                    End If

                    If column <> (columnCount - 1) Then
                        If Cells(myCellSequence(cellNumber) + 1).Labels(1).Text = _
                         String.Empty Then
                            rightIsEmpty = True
                        End If
                    Else
                        rightIsEmpty = True
                    End If
                    If row <> 0 Then
                        ' Because Cells is row-major, stepping by columnCount moves exactly one
                        ' row.
                        If Cells(myCellSequence(cellNumber) - columnCount).Labels(1).Text = _
                        String.Empty Then
                            aboveIsEmpty = True
                        End If
                    Else
                        aboveIsEmpty = True
                    End If

                    If Not row = (rowCount - 1) Then
                        If Cells(myCellSequence(cellNumber) + columnCount).Labels(1).Text = _
                        String.Empty Then
                            belowIsEmpty = True
                        End If
                    Else
                        belowIsEmpty = True
                    End If

                    ' These four checks cover the start cell, which the fit checks never look at
                    ' because they treat it as a crossing point.
                    If leftIsEmpty And rightIsEmpty And _
                        aboveIsEmpty And belowIsEmpty Then

                        ' Letter index 0 means the word begins at this cell. Across is tried
                        ' first, and down only when across does not fit.
                        If CheckHorizontalFit( _
                            myNewCrossword, column, row, 0) Then
                            If PlaceHorizontalWord(myNewCrossword, _
                                row, column) Then
                                UnplacedWords.RemoveAt(wordIndex)
                                ' Leaves the cell loop so the next word gets a fresh shuffled
                                ' sequence. A word that fits nowhere stays in UnplacedWords.
                                Exit For
                            End If
                        ElseIf CheckVerticalFit( _
                            myNewCrossword, column, row, 0) Then
                            If PlaceVerticalWord(myNewCrossword, _
                                column, row) Then
                                UnplacedWords.RemoveAt(wordIndex)
                                Exit For
                            End If
                        End If
                    End If
                End If

                cellSequence += 1
                ' After processing the last Cell in the Row, start from 
                ' beginning in next row.
                If cellSequence = columnCount Then
                    sequenceRow += 1
                    cellSequence = 0
                End If

            Next
        Next
    End Sub

    Private Function PlaceFirstWord(ByVal myNewCrossword As _
        MyCrossword) As Boolean
        Dim characterIndex As Integer
        Dim letterCount As Integer
        Dim startColumn As Integer
        Dim row As Integer
        Dim cellIndex As Integer

        letterCount = myNewCrossword.Characters.Count
        ' Returning False leaves m_wordPlacement at 0.
        If letterCount > Columns.Count Then
            ' Word too long for horizontal placement
            Return False
        End If
        ' With 9 rows, CInt(4.5) rounds to even and gives row 4. With 22 columns and 5 letters the
        ' start column is 11 - 2 - 1 = 8, so the word fills columns 8 to 12.
        row = CInt(Rows.Count / 2)
        startColumn = CInt(Columns.Count / 2) - CInt(letterCount / 2) - 1

        If row < 0 Then
            row = 0
        End If
        If startColumn < 0 Then
            startColumn = 0
        End If

        '  Place the word in the grid, too
        For characterIndex = 0 To letterCount - 1
            If row < Rows.Count Then
                If startColumn + characterIndex < Rows(row).Cells.Count Then
                    ' Save work coordinates for this character.
                    myNewCrossword.Characters(characterIndex).Row = row
                    myNewCrossword.Characters(characterIndex).Column = _
                        startColumn + characterIndex
                    ' Place character at desired coordinates. 
                    cellIndex = Rows(row).Cells(startColumn + _
                        characterIndex).BaseIndex
                    If characterIndex = 0 Then
                        ' Resets the shared counter. The first word gets number 0 and is also item
                        ' 0 of MyCrosswords, so every stored number doubles as a list position.
                        MyCrossword.CrosswordNumber = 0
                        Cells.Item(cellIndex).Labels.Item(0).Text = _
                           MyCrossword.CrosswordNumber.ToString _
                           (CultureInfo.CurrentCulture)
                    End If
                    Cells.Item(cellIndex).Labels.Item(1).Text _
                        = myNewCrossword.Characters(characterIndex).Character
                    Cells.Item(cellIndex).Labels.Item(1).OriginalTextCase _
                      = myNewCrossword.Characters(characterIndex).CharOriginalCase
                    Cells.Item(cellIndex).Labels.Item(1).Horizontal = True
                End If
            End If
        Next
        myNewCrossword.Orientation = "across"
        MyCrosswords.Add(myNewCrossword)
        Return True
    End Function

    Private Function FindVerticalWordToCross(ByVal myNewCrossword _
       As MyCrossword) As Boolean
        Dim vColumn As Integer
        Dim vRow As Integer
        Dim characterIndex As Integer

        ' Down words are tried in placement order, and the first matching letter pair that fits is
        ' used.
        For Each existingWord As MyCrossword In MyCrosswords
            If existingWord.Orientation = "down" Then
                For Each newWordCharacter As CrosswordCharacter In _
                    myNewCrossword.Characters
                    For Each vCharacter As CrosswordCharacter In _
                        existingWord.Characters
                        If newWordCharacter.Character = vCharacter.Character Then
                            vColumn = vCharacter.Column
                            vRow = vCharacter.Row
                            characterIndex = newWordCharacter.Index
                            ' Verify for each cross point if there is enough space. 
                            If CheckHorizontalFit( _
                                myNewCrossword, vColumn, vRow, characterIndex) Then
                                ' A crossing at column 10 with new-word letter index 3 starts the
                                ' word at column 7.
                                Dim hColumn = _
                                    (vColumn - characterIndex)
                                If PlaceHorizontalWord( _
                                    myNewCrossword, vRow, hColumn) Then
                                    Return True
                                End If
                            End If
                        End If
                    Next vCharacter
                Next newWordCharacter
            End If
        Next existingWord

        Return False
    End Function
    Private Function FindHorizontalWordToCross(ByVal _
        myNewCrossword As MyCrossword) As Boolean
        Dim hColumn As Integer ' the column of the crossing character
        Dim hRow As Integer 'the row of the crossing character
        Dim characterIndex As Integer 'position of character in word at hand

        For Each existingWord As MyCrossword In _
            MyCrosswords

            If existingWord.Orientation = "across" Then
                For Each newWordChar As CrosswordCharacter In _
                    myNewCrossword.Characters
                    For Each unPlacedChar As _
                        CrosswordCharacter In existingWord.Characters
                        If newWordChar.Character = _
                            unPlacedChar.Character Then

                            hColumn = unPlacedChar.Column
                            hRow = unPlacedChar.Row
                            characterIndex = newWordChar.Index

                            ' Verify for each cross point if there is 
                            ' enough space. 
                            If CheckVerticalFit(myNewCrossword, _
                                hColumn, hRow, characterIndex) Then
                                ' A crossing at row 6 with new-word letter index 2 starts the word
                                ' at row 4.
                                Dim vRow As Integer = hRow - characterIndex
                                If PlaceVerticalWord( _
                                    myNewCrossword, hColumn, vRow) Then
                                    Return True
                                End If
                            End If
                        End If
                    Next unPlacedChar
                Next newWordChar
            End If
        Next existingWord
        Return False
    End Function
    'crosswordtable

    Private Function CheckVerticalFit( _
        ByVal myNewCrossword As MyCrossword, _
        ByVal column As Integer, _
        ByVal row As Integer, _
        ByVal characterIndex As Integer) _
        As Boolean
        Dim characterCount As Integer
        '' distance to the beginning of the word in the Char list
        Dim characterNumber As Integer
        '' distance from the crossing character to the end of the word
        Dim charsBelow As Integer
        '' the character being checked
        Dim c As Integer
        '' the current cell on the board
        Dim aCell As Integer
        Dim startRow As Integer
        Dim endRow As Integer
        Dim containCheckRow As Integer

        characterCount = myNewCrossword.Characters.Count
        characterNumber = characterIndex
        charsBelow = _
            myNewCrossword.Characters.Count - _
            characterIndex - 1
        'first row of the word
        startRow = row - characterIndex
        'last row of the word
        endRow = _
            row + (characterCount - characterIndex - 1)

        ' At least the current character index has to be lower than the 
        ' current row else we're trying to move a word aLot up the 
        ' crossword to cross at a lower point.
        If characterNumber > row Then
            Return False
        End If

        ' Go up if everything is free else return false.
        ' Remember: 
        ' charIndex = the charindex of the current word character 
        ' row = the row on the board at which the currentchar  will be 
        ' matched 
        containCheckRow = row - 1
        ' The crossing cell itself is never examined. The caller already matched its letter, and
        ' its other neighbours belong to the existing word.
        For c = characterIndex - 1 To 0 Step -1
            If column < Columns.Count Then
                If containCheckRow < _
                    Columns(column).Cells.Count Then
                    aCell = Columns(column).Cells(containCheckRow).BaseIndex
                    If Cells(aCell).Labels(1).Text _
                        <> String.Empty Then
                        ' The cell right next to the crossing point along the new word must be
                        ' empty. Otherwise the new word would overlap a different existing word.
                        If c = characterIndex - 1 Then
                            ' If this is the letter connecting the two 
                            ' words and it has changed, the new word does 
                            ' not match the existing one, 
                            ' therefore, return false
                            Return False
                        Else
                            If Cells(aCell).Labels(1).Text _
                              <> myNewCrossword.Characters( _
                                c).Character Then
                                Return False
                            End If
                        End If
                    End If
                    ' Check left cell.                          
                    If column <> 0 Then
                        aCell = Columns(column - 1).Cells( _
                            containCheckRow).BaseIndex
                        If Cells(aCell).Labels(1).Text _
                          <> String.Empty Then
                            Return False
                        End If
                    End If
                    ' Check right cell.
                    If column <> (Columns.Count _
                        - 1) Then
                        aCell = Columns(column + 1).Cells _
                                  (containCheckRow).BaseIndex
                        If Cells(aCell).Labels(1).Text _
                          <> String.Empty Then
                            Return False
                        End If
                    End If
                    containCheckRow -= 1
                End If
            End If
        Next c

        ' Check if the first character isn't extending the word vertically.
        If startRow <> 0 Then
            aCell = Columns(column).Cells _
                (startRow - 1).BaseIndex
            If Cells(aCell).Labels(1).Text _
                <> String.Empty Then
                Return False
            End If
        End If

        ' If everything is okay (free) go down else return false.
        If charsBelow > Rows.Count - 1 - row Then
            Return False
        End If

        containCheckRow = row + 1
        For c = characterIndex + 1 To characterCount - 1
            aCell = Columns(column).Cells( _
                containCheckRow).BaseIndex
            If Cells(aCell).Labels(1).Text <> String.Empty Then
                If c = characterIndex + 1 Then
                    Return False
                Else
                    If Cells(aCell).Labels(1).Text _
                      <> myNewCrossword.Characters( _
                            c).Character Then
                        Return False
                    End If
                End If
            End If

            ' Check left cell.
            If column <> 0 Then
                aCell = Columns(column - 1).Cells( _
                    containCheckRow).BaseIndex
                If Cells(aCell).Labels(1).Text <> String.Empty Then
                    Return False
                End If
            End If

            ' Check right cell.
            If column <> (Columns.Count - 1) Then
                aCell = Columns(column + 1).Cells( _
                    containCheckRow).BaseIndex
                If Cells(aCell).Labels(1).Text _
                  <> String.Empty Then
                    Return False
                End If
            End If
            containCheckRow += 1
        Next c

        ' Check if the last character isn't extending 
        ' the word vertically.
        If endRow < Rows.Count - 1 Then
            aCell = Columns(column).Cells( _
                endRow + 1).BaseIndex
            If Cells(aCell).Labels(1).Text _
                <> String.Empty Then
                Return False
            End If
        End If

        ' If we get here, everything is free.
        Return True
    End Function
    Private Function CheckHorizontalFit( _
        ByVal myNewCrossword As MyCrossword, _
        ByVal column As Integer, _
        ByVal row As Integer, _
        ByVal characterIndex As Integer) _
        As Boolean
        Dim characterCount As Integer
        Dim characterNumber As Integer
        Dim charsRight As Integer
        Dim startColumn As Integer
        Dim endColumn As Integer
        Dim aCell As Integer
        Dim containCheckColumn As Integer
        Dim c As Integer
        characterCount = myNewCrossword.Characters.Count
        characterNumber = characterIndex
        charsRight = myNewCrossword.Characters.Count - _
            characterIndex - 1
        startColumn = column - characterIndex
        ' The last column the word would occupy.
        endColumn = column + (characterCount - _
            characterIndex - 1)
        ' First check if the cross character index isn't higher 
        ' than the current column in the grid. This can happen if 
        ' you try to extend the word from 
        ' back to front to cross at a lower point.
        If characterNumber > column Then
            Return False
        End If
        ' Now we need to go left if everything is 
        ' free else return false.
        containCheckColumn = column - 1
        For c = characterIndex - 1 To 0 Step -1
            If row < Rows.Count Then
                If containCheckColumn < Rows(row).Cells.Count Then
                    aCell = Rows(row).Cells( _
                        containCheckColumn).BaseIndex
                    If Cells(aCell).Labels(1).Text _
                        <> String.Empty Then
                        If c = characterIndex - 1 Then
                            ' If this is the letter connecting the two words 
                            ' and it has changed the word does not match the 
                            ' existing one, therefore we must return false.
                            Return False
                        Else
                            If Cells(aCell).Labels(1).Text _
                              <> myNewCrossword.Characters( _
                                c).Character Then
                                Return False
                            End If
                        End If
                    End If
                    ' Check top cell.
                    If row <> 0 Then
                        aCell = Rows(row - 1).Cells( _
                            containCheckColumn).BaseIndex
                        If Cells(aCell).Labels(1).Text _
                          <> String.Empty Then
                            Return False
                        End If
                    End If
                    ' Check bottom cell.
                    If row <> (Rows.Count - 1) Then
                        aCell = Rows(row + 1).Cells( _
                            containCheckColumn).BaseIndex
                        If Cells(aCell).Labels(1).Text _
                          <> String.Empty Then
                            Return False
                        End If
                    End If
                    containCheckColumn -= 1
                End If
            End If
        Next c

        ' Check if the first character isn't extending 
        ' the word horizontally.
        If startColumn <> 0 Then
            aCell = Rows(row).Cells(startColumn - _
                1).BaseIndex
            If Cells(aCell).Labels(1).Text _
                <> String.Empty Then
                Return False
            End If
        End If

        ' If everything is okay (free) go right else return false.
        If charsRight > Columns.Count - 1 - column Then
            Return False
        End If

        containCheckColumn = column + 1
        For c = characterIndex + 1 To _
            characterCount - 1
            aCell = Rows(row).Cells( _
                containCheckColumn).BaseIndex
            If Cells(aCell).Labels(1).Text _
                <> String.Empty Then
                If c = characterIndex + 1 Then
                    Return False
                Else
                    If Cells(aCell).Labels(1).Text <> _
                          myNewCrossword.Characters(c).Character Then
                        Return False
                    End If
                End If
            End If
            ' Check top cell.
            If row <> 0 Then
                aCell = Rows(row - 1).Cells( _
                    containCheckColumn).BaseIndex
                If Cells(aCell).Labels(1).Text _
                  <> String.Empty Then
                    Return False
                End If
            End If
            ' Check bottom cell.
            If row <> (Rows.Count - 1) Then
                aCell = Rows(row + 1).Cells( _
                    containCheckColumn).BaseIndex
                If Cells(aCell).Labels(1).Text _
                  <> String.Empty Then
                    Return False
                End If
            End If
            containCheckColumn += 1
        Next c

        ' Check if the last character isn't extending 
        ' the word horizontally.
        If endColumn _
        < (Columns.Count - 1) Then
            aCell = Rows(row).Cells( _
                endColumn + 1).BaseIndex
            If Cells(aCell).Labels(1).Text _
                <> String.Empty Then
                Return False
            End If
        End If

        ' If we get here, everything is free.
        Return True
    End Function

    ''' <summary>
    ''' Runs no fit checks itself; the caller runs CheckVerticalFit first. It always returns True.
    ''' The letter in a crossing cell is rewritten with the same value.
    ''' </summary>
    Private Function PlaceVerticalWord(ByVal _
        objNewCrossword As MyCrossword, _
        ByVal column As Integer, _
        ByVal startRow As Integer) _
        As Boolean
        Dim characterIndex As Integer
        Dim characterCount As Integer
        Dim cellIndex As Integer
        Dim numberText As String = String.Empty

        characterCount = objNewCrossword.Characters.Count
        For characterIndex = 0 To characterCount - 1
            ' Save work coordinates for this character.
            objNewCrossword.Characters( _
                characterIndex).Row = _
                    startRow + characterIndex
            objNewCrossword.Characters( _
                characterIndex).Column = column
            ' Place character at desired coordinates.
            
            cellIndex = Columns(column).Cells( _
                startRow + characterIndex).BaseIndex
            If characterIndex = 0 Then
                ' The shared counter is raised before use, so the number written here equals the
                ' position this word takes in MyCrosswords below. The first word is 0, the next is
                ' 1, and so on. PlaceIndexNumbers depends on that match.
                MyCrossword.CrosswordNumber += 1
                numberText = Cells.Item( _
                    cellIndex). _
                    Labels.Item(0).Text
                ' A cell where two words start keeps both numbers, for example "3|7".
                If numberText <> String.Empty Then
                    ' Label already holds a number, so append this one.
                    numberText += "|" & MyCrossword.CrosswordNumber. _
                        ToString(CultureInfo.CurrentCulture)
                Else
                    ' Label is empty, so set the number.
                    numberText = MyCrossword.CrosswordNumber. _
                        ToString(CultureInfo.CurrentCulture)
                End If
                Cells.Item( _
                    cellIndex).Labels.Item(0).Text = _
                        numberText
            End If
            Cells.Item( _
                cellIndex).Labels.Item(1).Text = _
                objNewCrossword.Characters( _
                  characterIndex).Character
            Cells.Item( _
                cellIndex).Labels.Item(1).OriginalTextCase = _
                    objNewCrossword.Characters( _
                        characterIndex).CharOriginalCase
            Cells.Item( _
                cellIndex).Labels.Item(1).Vertical = True
        Next characterIndex
        objNewCrossword.Orientation = _
            "down"
        MyCrosswords.Add(objNewCrossword)
        Return True
    End Function
    ''' <summary>
    ''' Runs no fit checks itself; the caller runs CheckHorizontalFit first. It always returns True.
    ''' </summary>
    Private Function PlaceHorizontalWord(ByVal _
        objNewCrossword As MyCrossword, _
        ByVal row As Integer, _
        ByVal startColumn As Integer) _
        As Boolean
        Dim characterIndex As Integer
        Dim characterCount As Integer
        Dim cellIndex As Integer

        Dim numberText As String = String.Empty

        characterCount = objNewCrossword.Characters.Count
        For characterIndex = 0 To characterCount - 1
            ' Save work coordinates for this character.
            objNewCrossword.Characters(characterIndex).Row = row
            objNewCrossword.Characters( _
                characterIndex).Column = _
                    startColumn + characterIndex
            ' Place character at desired coordinates.
            
            cellIndex = Rows(row).Cells( _
                startColumn + characterIndex).BaseIndex
            If characterIndex = 0 Then
                MyCrossword.CrosswordNumber += 1

                numberText = Cells.Item( _
                    cellIndex). _
                    Labels.Item(0).Text
                If numberText <> String.Empty Then
                    ' Label already holds a number, so append this one.
                    numberText += "|" & _
                        MyCrossword.CrosswordNumber.ToString( _
                         CultureInfo.CurrentCulture)
                Else
                    ' Label is empty, so set the number.
                    numberText = _
                        MyCrossword.CrosswordNumber. _
                        ToString(CultureInfo.CurrentCulture)
                End If
                Cells.Item( _
                    cellIndex).Labels.Item(0).Text = _
                    numberText
            End If
            Cells.Item( _
                cellIndex).Labels.Item(1).Text = _
                objNewCrossword.Characters( _
                  characterIndex).Character
            Cells.Item( _
                cellIndex).Labels.Item(1).OriginalTextCase = _
                    objNewCrossword.Characters( _
                        characterIndex).CharOriginalCase
            Cells.Item( _
                cellIndex).Labels.Item(1).Horizontal = True
        Next characterIndex
        objNewCrossword.Orientation = _
            "across"

        ' This is the list of successfully placed words. From here we can 
        ' create solutions and the answerkey.
        MyCrosswords.Add(objNewCrossword)
        Return True
    End Function

    ''' <summary>
    ''' Give each of the CrosswordCell objects a value, which represents the 
    ''' order of the cell in the grid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PlaceIndexNumbers()
        Dim indexValue As Integer
        Dim matchStart As Integer
        Dim matchEnd As Integer
        Dim cellID As Integer
        ' Cells is row-major, so display numbers run left to right and top to bottom, starting at
        ' 1.
        For Each aCell As CrosswordCell In Cells
            If aCell.Labels.Count = 0 Then

            Else
                If aCell.Labels.Item(0).Text <> String.Empty Then
                    indexValue += 1
                    ' If the label contains two word numbers, 
                    ' seperate the text.
                    If aCell.Labels.Item(0).Text.IndexOf("|", StringComparison.OrdinalIgnoreCase) > 0 Then
                        Dim values() As String
                        values = Split(aCell.Labels.Item(0).Text, "|")
                        ' The stored numbers are positions in MyCrosswords. Each word found there
                        ' has its Index replaced by the display number of its start cell.
                        matchStart = Integer.Parse(values(0), CultureInfo.CurrentCulture)
                        matchEnd = Integer.Parse(values(1), CultureInfo.CurrentCulture)
                        Try
                            ' Can result in errors if words are placed incorrectley, ie. 
                            ' when matching with a word where characters do not match.
                            MyCrosswords.Item(matchStart).Index = indexValue
                        Catch ex As ArgumentOutOfRangeException
                        End Try
                        Try
                            MyCrosswords.Item(matchEnd).Index = indexValue
                        Catch ex As ArgumentOutOfRangeException
                        End Try
                    Else
                        ' Just one number, so find match.
                        cellID = Integer.Parse(aCell.Labels.Item(0).Text, CultureInfo.CurrentCulture)
                        ' Can result in errors if words are placed incorrectley, 
                        ' ie. when matching with a word where characters do not match.
                        Try
                            MyCrosswords.Item(cellID).Index = indexValue
                        Catch ex As ArgumentOutOfRangeException
                        End Try
                    End If

                    ' After this the label holds only the display number and the list positions
                    ' are lost. Numbering must therefore run once, after all placement is done.
                    aCell.Labels.Item(0).Text = _
                        indexValue.ToString(CultureInfo.CurrentCulture)
                End If
            End If
        Next

    End Sub

End Class
End Namespace
