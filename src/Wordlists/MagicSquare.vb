' Builds a magic-square matching exercise from a word list. GenerateNewData picks 9 or 16 words
' and one stored arrangement of the numbers 1 to 9 or 1 to 16. CreateItems then turns these into a
' clue bank in word order and a word bank reordered by the square's numbers, and BuildTable hands
' the letter and number strings to the MagicSquareTable. The chosen words, NumberValues and
' LetterValues are shared state, so CreateItems and BuildTable depend on GenerateNewData or
' ReadElement having filled them first. AddToDisplayColumn lays out the instructions, a clone of
' the table, and the clue and word banks.
Imports System.Xml
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items

Imports VisualHint.SmartPropertyGrid

Namespace Wordlists

    ''' <summary>
    ''' Holds the square size, grid styling and the generated puzzle data. A new exercise runs
    ''' generate, create and build in that order; a reopened document skips generation and rebuilds
    ''' from what ReadElement restored.
    ''' </summary>
    Public Class MagicSquare
        Inherits WordlistActivity

        ''' <summary>
        ''' Words chosen for the current square. Each word's position is also the position of its
        ''' clue, so word index plus one is the number that belongs in the square. WriteElement
        ''' saves this list under ActiveWords.
        ''' </summary>
        Private m_activeWords As New TCollection(Of WordItem)
        Private _myTable As New MagicSquareTable
        ''' <summary>
        ''' Defaults to 3 x 3; GenerateNewData draws 16 words only for FourByFour.
        ''' </summary>
        Private _squareSize As SquareSizeEnumeration = SquareSizeEnumeration.ThreeByThree
        ''' <summary>
        ''' Pipe-joined uppercase letters, one per square cell, rebuilt by GenerateNewData; three
        ''' letters X, Y, Z would become "X|Y|Z".
        ''' </summary>
        Private _letterValues As String = String.Empty
        ''' <summary>
        ''' Pipe-joined cell numbers in row order from AcquireMagicSquare9 or AcquireMagicSquare16;
        ''' CreateItems parses each part back with CInt.
        ''' </summary>
        Private _numberValues As String = String.Empty

        Private _gridLineColor As Color = Color.Gray
        ''' <summary>
        ''' Only the property grid validator on GridLineWidth keeps this within 1 to 10; the setter
        ''' itself accepts any value.
        ''' </summary>
        Private _gridLineWidth As Integer = 1

#Region " Properties "

        Public Property MyTable() As MagicSquareTable
            Get
                Return _myTable
            End Get
            Set(ByVal Value As MagicSquareTable)
                ' Clone replaces this with a copy so a cloned activity gets its own table.
                _myTable = Value
            End Set
        End Property


        ''' <summary>
        ''' The grid shows the two sizes as "3 X 3" and "4 X 4"; GetProperties sizes the radio
        ''' buttons by the count of these displayed values.
        ''' </summary>
        <System.ComponentModel.Browsable(True), PropertyValueDisplayedAs("3 X 3", "4 X 4")> _
        Public Property SquareSize() As SquareSizeEnumeration
            Get
                Return _squareSize
            End Get
            Set(ByVal Value As SquareSizeEnumeration)
                _squareSize = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property LetterValues() As String
            Get
                Return _letterValues
            End Get
            Set(ByVal Value As String)
                _letterValues = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property NumberValues() As String
            Get
                Return _numberValues
            End Get
            Set(ByVal Value As String)
                _numberValues = Value
            End Set
        End Property

        ''' <summary>
        ''' Edited through the EditorColor dialog, which ForceEditor keeps available from the
        ''' ellipsis button.
        ''' </summary>
        <System.ComponentModel.Browsable(True), System.ComponentModel.Editor(GetType(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor()> _
        Public Property GridLineColor() As Color
            Get
                Return _gridLineColor
            End Get
            Set(ByVal Value As Color)
                _gridLineColor = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property GridLineWidth() As Integer
            Get
                Return _gridLineWidth
            End Get
            Set(ByVal Value As Integer)
                _gridLineWidth = Value
            End Set
        End Property

#End Region

#Region " Interface Methods "

        ''' <summary>
        ''' Appends this activity's three settings between the base class's initial and final
        ''' properties, all under the common enumerator that GetInitialProperties returns.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then
                Throw New ArgumentNullException("propGrid")
            End If

            Dim commonEnumerator As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
            Dim e As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

            commonEnumerator = MyBase.GetInitialProperties(propGrid)

            'Generate Tab
            e = propGrid.AppendProperty(commonEnumerator, 3, "Size", Me, "SquareSize", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            e.Property.Value.Look = New PropertyRadioButtonLook
            ' There are two displayed values, so the row is two lines tall, one line per radio
            ' button.
            e.Property.HeightMultiplier = e.Property.Value.GetDisplayedValues.Length
            e.Property.Comment = "Set the size of the magic square. The rows, columns, and diagonals of a 3x3 square all add to 15 and a 4x4 square to 34."
            ' Size is tagged ActivityGenerate, while the two grid-line settings below are tagged
            ' DocumentRefresh.
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate

            'View
            e = propGrid.AppendProperty(commonEnumerator, 1, "Grid Line Color", Me, "GridLineColor", "")
            e.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            e.Property.Comment = "Specify the color used to display the grid lines. Press the ellipsis button to display the color selection dialog."

            e = propGrid.AppendProperty(commonEnumerator, 4, "Grid Line Width", Me, "GridLineWidth", "")
            ' The up-down control works with the 1 to 10 validator declared on GridLineWidth.
            e.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            e.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            e.Property.Comment = "Set the width of the grid lines."

            MyBase.GetFinalProperties(propGrid)
        End Sub

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Sets the element name that WriteElement uses for the XML element, then configures both
        ''' banks. The word bank gets no user-set order or numbering style because CreateItems
        ''' forces both.
        ''' </summary>
        Public Sub New()
            'Set Element Properties
            ElementName = "Wordlists.MagicSquare"
            Name = "Magic Square"

            'Instructions
            Instructions.MyText = "Match the words with the clues provided. Once the match is made, the number of the correct clue is placed in the proper space of the square that is marked by the letter of the matching word. If the words and clues are matched correctly, the magic square columns, rows, and diagonals, will add up to the same number."

            'WordBank
            HasWordBank = True
            WordBank.HasWordOrder = False 'Not Random, Just Letters Used
            ' Numbering style is not offered because CreateItems always labels the word bank with
            ' uppercase letters, the same case as LetterValues.
            WordBank.HasNumberingStyle = False

            'CluesBank
            HasCluesBank = True
            CluesBank.Visible = True
            HasSubNumbering = False
            CluesBank.IgnoreNumberingDirection = True
        End Sub

#End Region

#Region " Overriden Methods "

        ''' <summary>
        ''' The order matters: CreateItems and BuildTable read the words and strings that
        ''' GenerateNewData has just written, and the base call comes last.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            'This will generate a new data and refresh all displays
            GenerateNewData()

            CreateItems()
            BuildTable()

            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' GenerateNewData is not called here. The words, NumberValues and LetterValues come from
        ''' ReadElement, so reopening rebuilds the same square instead of drawing a new one.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            CreateItems()
            BuildTable()

            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' Adds nothing to the base refresh; table styling is applied during layout through
        ''' RefreshTable.
        ''' </summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
        End Sub

        ''' <summary>
        ''' Draws one word per cell, picks a square of matching size and rewrites both pipe strings.
        ''' The word and clue banks are left alone here; CreateItems rebuilds them afterwards.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Dim rowsNeeded As Integer
            Dim letters() As Char

            ' FourByFour needs 16 words and every other size needs 9.
            If SquareSize = SquareSizeEnumeration.FourByFour Then
                rowsNeeded = 16
            Else
                rowsNeeded = 9
            End If

            'Generate new list of words
            m_activeWords = GetActiveWords(rowsNeeded, Randomized)

            'Create square
            If SquareSize = SquareSizeEnumeration.ThreeByThree Then
                ' Letters and numbers are drawn for the same cell count, so both strings split
                ' into 9 parts here, or into 16 below.
                letters = StringUtilities.GetSubsetOfAlphabet(9, TextCaseEnumeration.Uppercase).ToCharArray
                NumberValues = AcquireMagicSquare9()
            Else
                letters = StringUtilities.GetSubsetOfAlphabet(16, TextCaseEnumeration.Uppercase).ToCharArray
                NumberValues = AcquireMagicSquare16()
            End If

            ' Cleared first because the loop appends. The separator goes before every letter
            ' except the first, so there is no trailing pipe.
            LetterValues = String.Empty

            For i As Integer = 0 To letters.Length - 1
                If i <> 0 Then LetterValues += "|"
                LetterValues += CStr(letters(i))
            Next
        End Sub

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Rebuilds both banks from m_activeWords and NumberValues. Clues are added in word order,
        ''' so clue k (counting from 1) belongs to m_activeWords(k - 1). The word bank is then
        ''' filled in cell order, taking for each cell the word whose clue number is that cell's
        ''' value. With NumberValues "8|3|4|1|5|9|6|7|2", the first word bank entry is
        ''' m_activeWords(7), whose clue is the 8th, so the first cell receives 8.
        ''' </summary>
        Private Sub CreateItems()
            Dim clue As String = " "
            Dim currentIndex As Integer

            WordBankWords.Clear()
            CluesBankClues.Clear()

            For count As Integer = 0 To m_activeWords.Count - 1
                ' The clue set chosen on the clue bank decides which of the word's three clues is
                ' used.
                Select Case CluesBank.ClueSets
                    Case ClueSetEnumeration.Clues1
                        clue = m_activeWords(count).Clue1
                    Case ClueSetEnumeration.Clues2
                        clue = m_activeWords(count).Clue2
                    Case ClueSetEnumeration.Clues3
                        clue = m_activeWords(count).Clue3
                End Select
                ' A blank clue becomes a single space rather than being skipped. This keeps every
                ' clue at the same position as its word, so the numbers in the square still point
                ' at the right clues.
                If clue.Trim = String.Empty Then clue = " "
                CluesBankClues.Add(clue)
            Next

            ' NumberValues must already be set, and m_activeWords must hold at least as many words
            ' as the largest number (9 or 16), because each number minus one is used as a word
            ' index.
            For Each value As String In Split(NumberValues, "|")
                currentIndex = CInt(value) - 1
                WordBankWords.Add(m_activeWords(currentIndex).OriginalWord)
            Next

            ' Original order keeps the words in the cell order built above, and uppercase
            ' numbering labels them with letters of the same case as LetterValues.
            WordBank.WordOrder = WordOrderEnumeration.Original
            WordBank.Numbering = AnswerBankNumberingEnumeration.Uppercase
        End Sub

        ''' <summary>
        ''' Returns one of eight fixed 3 x 3 arrangements as a pipe string in row order. Each case
        ''' offsets anchor 5 by -4 to +4, so the cells hold 1 to 9 with 5 in the centre cell. Case 0
        ''' gives "8|3|4|1|5|9|6|7|2", whose rows 8+3+4, 1+5+9 and 6+7+2 each make 15.
        ''' </summary>
        Private Shared Function AcquireMagicSquare9() As String
            Dim cells(9) As String
            Dim magicSquare As String = String.Empty
            Dim i As Integer
            Dim anchor, multiplier As Single

            ' Randomize reseeds from the timer, and Int(Rnd() * 8) yields 0 to 7, one value for
            ' each Case below.
            Randomize()
            i = CInt(Int(Rnd() * 8))
            ' With multiplier 1 the Single results are whole numbers, so CStr produces plain
            ' digits such as "8" that CInt in CreateItems can read back.
            anchor = 5
            multiplier = 1

            Select Case i
                Case 0
                    cells(0) = CStr((anchor + 3) * multiplier)
                    cells(1) = CStr((anchor - 2) * multiplier)
                    cells(2) = CStr((anchor - 1) * multiplier)
                    cells(3) = CStr((anchor - 4) * multiplier)
                    cells(4) = CStr((anchor) * multiplier)
                    cells(5) = CStr((anchor + 4) * multiplier)
                    cells(6) = CStr((anchor + 1) * multiplier)
                    cells(7) = CStr((anchor + 2) * multiplier)
                    cells(8) = CStr((anchor - 3) * multiplier)
                Case 1
                    cells(0) = CStr((anchor - 3) * multiplier)
                    cells(1) = CStr((anchor + 2) * multiplier)
                    cells(2) = CStr((anchor + 1) * multiplier)
                    cells(3) = CStr((anchor + 4) * multiplier)
                    cells(4) = CStr((anchor) * multiplier)
                    cells(5) = CStr((anchor - 4) * multiplier)
                    cells(6) = CStr((anchor - 1) * multiplier)
                    cells(7) = CStr((anchor - 2) * multiplier)
                    cells(8) = CStr((anchor + 3) * multiplier)
                Case 2
                    cells(0) = CStr((anchor - 1) * multiplier)
                    cells(1) = CStr((anchor + 4) * multiplier)
                    cells(2) = CStr((anchor - 3) * multiplier)
                    cells(3) = CStr((anchor - 2) * multiplier)
                    cells(4) = CStr((anchor) * multiplier)
                    cells(5) = CStr((anchor + 2) * multiplier)
                    cells(6) = CStr((anchor + 3) * multiplier)
                    cells(7) = CStr((anchor - 4) * multiplier)
                    cells(8) = CStr((anchor + 1) * multiplier)
                Case 3
                    cells(0) = CStr((anchor + 1) * multiplier)
                    cells(1) = CStr((anchor - 4) * multiplier)
                    cells(2) = CStr((anchor + 3) * multiplier)
                    cells(3) = CStr((anchor + 2) * multiplier)
                    cells(4) = CStr((anchor) * multiplier)
                    cells(5) = CStr((anchor - 2) * multiplier)
                    cells(6) = CStr((anchor - 3) * multiplier)
                    cells(7) = CStr((anchor + 4) * multiplier)
                    cells(8) = CStr((anchor - 1) * multiplier)
                Case 4
                    cells(0) = CStr((anchor + 1) * multiplier)
                    cells(1) = CStr((anchor + 2) * multiplier)
                    cells(2) = CStr((anchor - 3) * multiplier)
                    cells(3) = CStr((anchor - 4) * multiplier)
                    cells(4) = CStr((anchor) * multiplier)
                    cells(5) = CStr((anchor + 4) * multiplier)
                    cells(6) = CStr((anchor + 3) * multiplier)
                    cells(7) = CStr((anchor - 2) * multiplier)
                    cells(8) = CStr((anchor - 1) * multiplier)
                Case 5
                    cells(0) = CStr((anchor - 3) * multiplier)
                    cells(1) = CStr((anchor + 4) * multiplier)
                    cells(2) = CStr((anchor - 1) * multiplier)
                    cells(3) = CStr((anchor + 2) * multiplier)
                    cells(4) = CStr((anchor) * multiplier)
                    cells(5) = CStr((anchor - 2) * multiplier)
                    cells(6) = CStr((anchor + 1) * multiplier)
                    cells(7) = CStr((anchor - 4) * multiplier)
                    cells(8) = CStr((anchor + 3) * multiplier)
                Case 6
                    cells(0) = CStr((anchor - 1) * multiplier)
                    cells(1) = CStr((anchor - 2) * multiplier)
                    cells(2) = CStr((anchor + 3) * multiplier)
                    cells(3) = CStr((anchor + 4) * multiplier)
                    cells(4) = CStr((anchor) * multiplier)
                    cells(5) = CStr((anchor - 4) * multiplier)
                    cells(6) = CStr((anchor - 3) * multiplier)
                    cells(7) = CStr((anchor + 2) * multiplier)
                    cells(8) = CStr((anchor + 1) * multiplier)
                Case 7
                    cells(0) = CStr((anchor + 3) * multiplier)
                    cells(1) = CStr((anchor - 4) * multiplier)
                    cells(2) = CStr((anchor + 1) * multiplier)
                    cells(3) = CStr((anchor - 2) * multiplier)
                    cells(4) = CStr((anchor) * multiplier)
                    cells(5) = CStr((anchor + 2) * multiplier)
                    cells(6) = CStr((anchor - 1) * multiplier)
                    cells(7) = CStr((anchor + 4) * multiplier)
                    cells(8) = CStr((anchor - 3) * multiplier)
            End Select

            ' Joins only cells 0 to 8, putting a pipe before every cell after the first.
            For i = 0 To 8
                If i = 0 Then
                    magicSquare = cells(i)
                Else
                    magicSquare += "|" + cells(i)
                End If
            Next

            Return magicSquare
        End Function

        ''' <summary>
        ''' Uses the same approach for 4 x 4, with ten fixed arrangements of 1 to 16 in row order.
        ''' In case 0 the rows 1+8+10+15, 12+13+3+6, 7+2+16+9 and 14+11+5+4 each make 34.
        ''' </summary>
        Private Shared Function AcquireMagicSquare16() As String
            Dim cells(16) As String
            Dim magicSquare As String = String.Empty
            Dim i As Integer
            Dim anchor, multiplier As Single

            Randomize()
            ' Int(Rnd() * 10) yields 0 to 9, one value for each of the ten branches.
            i = CInt(Int(Rnd() * 10))
            ' With anchor 0, anchor * multiplier adds nothing, so each cell is exactly the number
            ' listed.
            anchor = 0
            multiplier = 1

            If i = 0 Then
                cells(0) = CStr(1 + (anchor * multiplier))
                cells(1) = CStr(8 + (anchor * multiplier))
                cells(2) = CStr(10 + (anchor * multiplier))
                cells(3) = CStr(15 + (anchor * multiplier))
                cells(4) = CStr(12 + (anchor * multiplier))
                cells(5) = CStr(13 + (anchor * multiplier))
                cells(6) = CStr(3 + (anchor * multiplier))
                cells(7) = CStr(6 + (anchor * multiplier))
                cells(8) = CStr(7 + (anchor * multiplier))
                cells(9) = CStr(2 + (anchor * multiplier))
                cells(10) = CStr(16 + (anchor * multiplier))
                cells(11) = CStr(9 + (anchor * multiplier))
                cells(12) = CStr(14 + (anchor * multiplier))
                cells(13) = CStr(11 + (anchor * multiplier))
                cells(14) = CStr(5 + (anchor * multiplier))
                cells(15) = CStr(4 + (anchor * multiplier))
            ElseIf i = 1 Then
                cells(0) = CStr(3 + (anchor * multiplier))
                cells(1) = CStr(6 + (anchor * multiplier))
                cells(2) = CStr(9 + (anchor * multiplier))
                cells(3) = CStr(16 + (anchor * multiplier))
                cells(4) = CStr(13 + (anchor * multiplier))
                cells(5) = CStr(12 + (anchor * multiplier))
                cells(6) = CStr(7 + (anchor * multiplier))
                cells(7) = CStr(2 + (anchor * multiplier))
                cells(8) = CStr(8 + (anchor * multiplier))
                cells(9) = CStr(1 + (anchor * multiplier))
                cells(10) = CStr(14 + (anchor * multiplier))
                cells(11) = CStr(11 + (anchor * multiplier))
                cells(12) = CStr(10 + (anchor * multiplier))
                cells(13) = CStr(15 + (anchor * multiplier))
                cells(14) = CStr(4 + (anchor * multiplier))
                cells(15) = CStr(5 + (anchor * multiplier))
            ElseIf i = 2 Then
                cells(0) = CStr(4 + (anchor * multiplier))
                cells(1) = CStr(14 + (anchor * multiplier))
                cells(2) = CStr(7 + (anchor * multiplier))
                cells(3) = CStr(9 + (anchor * multiplier))
                cells(4) = CStr(15 + (anchor * multiplier))
                cells(5) = CStr(1 + (anchor * multiplier))
                cells(6) = CStr(12 + (anchor * multiplier))
                cells(7) = CStr(6 + (anchor * multiplier))
                cells(8) = CStr(10 + (anchor * multiplier))
                cells(9) = CStr(8 + (anchor * multiplier))
                cells(10) = CStr(13 + (anchor * multiplier))
                cells(11) = CStr(3 + (anchor * multiplier))
                cells(12) = CStr(5 + (anchor * multiplier))
                cells(13) = CStr(11 + (anchor * multiplier))
                cells(14) = CStr(2 + (anchor * multiplier))
                cells(15) = CStr(16 + (anchor * multiplier))
            ElseIf i = 3 Then
                cells(0) = CStr(6 + (anchor * multiplier))
                cells(1) = CStr(3 + (anchor * multiplier))
                cells(2) = CStr(16 + (anchor * multiplier))
                cells(3) = CStr(9 + (anchor * multiplier))
                cells(4) = CStr(15 + (anchor * multiplier))
                cells(5) = CStr(10 + (anchor * multiplier))
                cells(6) = CStr(5 + (anchor * multiplier))
                cells(7) = CStr(4 + (anchor * multiplier))
                cells(8) = CStr(1 + (anchor * multiplier))
                cells(9) = CStr(8 + (anchor * multiplier))
                cells(10) = CStr(11 + (anchor * multiplier))
                cells(11) = CStr(14 + (anchor * multiplier))
                cells(12) = CStr(12 + (anchor * multiplier))
                cells(13) = CStr(13 + (anchor * multiplier))
                cells(14) = CStr(2 + (anchor * multiplier))
                cells(15) = CStr(7 + (anchor * multiplier))
            ElseIf i = 4 Then
                cells(0) = CStr(16 + (anchor * multiplier))
                cells(1) = CStr(7 + (anchor * multiplier))
                cells(2) = CStr(9 + (anchor * multiplier))
                cells(3) = CStr(2 + (anchor * multiplier))
                cells(4) = CStr(10 + (anchor * multiplier))
                cells(5) = CStr(1 + (anchor * multiplier))
                cells(6) = CStr(15 + (anchor * multiplier))
                cells(7) = CStr(8 + (anchor * multiplier))
                cells(8) = CStr(5 + (anchor * multiplier))
                cells(9) = CStr(14 + (anchor * multiplier))
                cells(10) = CStr(4 + (anchor * multiplier))
                cells(11) = CStr(11 + (anchor * multiplier))
                cells(12) = CStr(3 + (anchor * multiplier))
                cells(13) = CStr(12 + (anchor * multiplier))
                cells(14) = CStr(6 + (anchor * multiplier))
                cells(15) = CStr(13 + (anchor * multiplier))
            ElseIf i = 5 Then
                cells(0) = CStr(7 + (anchor * multiplier))
                cells(1) = CStr(13 + (anchor * multiplier))
                cells(2) = CStr(12 + (anchor * multiplier))
                cells(3) = CStr(2 + (anchor * multiplier))
                cells(4) = CStr(4 + (anchor * multiplier))
                cells(5) = CStr(10 + (anchor * multiplier))
                cells(6) = CStr(15 + (anchor * multiplier))
                cells(7) = CStr(5 + (anchor * multiplier))
                cells(8) = CStr(14 + (anchor * multiplier))
                cells(9) = CStr(8 + (anchor * multiplier))
                cells(10) = CStr(1 + (anchor * multiplier))
                cells(11) = CStr(11 + (anchor * multiplier))
                cells(12) = CStr(9 + (anchor * multiplier))
                cells(13) = CStr(3 + (anchor * multiplier))
                cells(14) = CStr(6 + (anchor * multiplier))
                cells(15) = CStr(16 + (anchor * multiplier))
            ElseIf i = 6 Then
                cells(0) = CStr(9 + (anchor * multiplier))
                cells(1) = CStr(2 + (anchor * multiplier))
                cells(2) = CStr(16 + (anchor * multiplier))
                cells(3) = CStr(7 + (anchor * multiplier))
                cells(4) = CStr(15 + (anchor * multiplier))
                cells(5) = CStr(8 + (anchor * multiplier))
                cells(6) = CStr(10 + (anchor * multiplier))
                cells(7) = CStr(1 + (anchor * multiplier))
                cells(8) = CStr(4 + (anchor * multiplier))
                cells(9) = CStr(11 + (anchor * multiplier))
                cells(10) = CStr(5 + (anchor * multiplier))
                cells(11) = CStr(14 + (anchor * multiplier))
                cells(12) = CStr(6 + (anchor * multiplier))
                cells(13) = CStr(13 + (anchor * multiplier))
                cells(14) = CStr(3 + (anchor * multiplier))
                cells(15) = CStr(12 + (anchor * multiplier))
            ElseIf i = 7 Then
                cells(0) = CStr(14 + (anchor * multiplier))
                cells(1) = CStr(2 + (anchor * multiplier))
                cells(2) = CStr(11 + (anchor * multiplier))
                cells(3) = CStr(7 + (anchor * multiplier))
                cells(4) = CStr(15 + (anchor * multiplier))
                cells(5) = CStr(3 + (anchor * multiplier))
                cells(6) = CStr(10 + (anchor * multiplier))
                cells(7) = CStr(6 + (anchor * multiplier))
                cells(8) = CStr(1 + (anchor * multiplier))
                cells(9) = CStr(13 + (anchor * multiplier))
                cells(10) = CStr(8 + (anchor * multiplier))
                cells(11) = CStr(12 + (anchor * multiplier))
                cells(12) = CStr(4 + (anchor * multiplier))
                cells(13) = CStr(16 + (anchor * multiplier))
                cells(14) = CStr(5 + (anchor * multiplier))
                cells(15) = CStr(9 + (anchor * multiplier))
            ElseIf i = 8 Then
                cells(0) = CStr(8 + (anchor * multiplier))
                cells(1) = CStr(11 + (anchor * multiplier))
                cells(2) = CStr(13 + (anchor * multiplier))
                cells(3) = CStr(2 + (anchor * multiplier))
                cells(4) = CStr(1 + (anchor * multiplier))
                cells(5) = CStr(14 + (anchor * multiplier))
                cells(6) = CStr(12 + (anchor * multiplier))
                cells(7) = CStr(7 + (anchor * multiplier))
                cells(8) = CStr(10 + (anchor * multiplier))
                cells(9) = CStr(5 + (anchor * multiplier))
                cells(10) = CStr(3 + (anchor * multiplier))
                cells(11) = CStr(16 + (anchor * multiplier))
                cells(12) = CStr(15 + (anchor * multiplier))
                cells(13) = CStr(4 + (anchor * multiplier))
                cells(14) = CStr(6 + (anchor * multiplier))
                cells(15) = CStr(9 + (anchor * multiplier))
            ElseIf i = 9 Then
                cells(0) = CStr(10 + (anchor * multiplier))
                cells(1) = CStr(11 + (anchor * multiplier))
                cells(2) = CStr(5 + (anchor * multiplier))
                cells(3) = CStr(8 + (anchor * multiplier))
                cells(4) = CStr(15 + (anchor * multiplier))
                cells(5) = CStr(2 + (anchor * multiplier))
                cells(6) = CStr(16 + (anchor * multiplier))
                cells(7) = CStr(1 + (anchor * multiplier))
                cells(8) = CStr(6 + (anchor * multiplier))
                cells(9) = CStr(7 + (anchor * multiplier))
                cells(10) = CStr(9 + (anchor * multiplier))
                cells(11) = CStr(12 + (anchor * multiplier))
                cells(12) = CStr(3 + (anchor * multiplier))
                cells(13) = CStr(14 + (anchor * multiplier))
                cells(14) = CStr(4 + (anchor * multiplier))
                cells(15) = CStr(13 + (anchor * multiplier))
            End If

            ' Joins cells 0 to 15 the same way as the 3 x 3 version.
            For i = 0 To 15
                If i = 0 Then
                    magicSquare = cells(i)
                Else
                    magicSquare += "|" + cells(i)
                End If
            Next

            Return magicSquare
        End Function

        ''' <summary>
        ''' Passes both pipe strings to the table; after GenerateNewData they have the same number
        ''' of parts. Both the generate and open paths call this after CreateItems.
        ''' </summary>
        Private Sub BuildTable()
            MyTable.Build(LetterValues, NumberValues)
        End Sub

        ''' <summary>
        ''' Applies the activity's font, text and key colours and the grid line settings to the
        ''' table at the given width.
        ''' </summary>
        Public Sub RefreshTable(ByVal columnWidth As Integer)
            MyTable.Refresh(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, columnWidth, GridLineColor, GridLineWidth)
        End Sub

#End Region

#Region " Friend Methods "

        ''' <summary>
        ''' Lays this activity out as one DisplayElement appended to the column. A stack holds the
        ''' instructions and a clone of the table, then the clue bank and word bank are added, then
        ''' padding and border. The column's height grows by the element's final height.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            Dim leftIndent As Integer
            Dim rightIndent As Integer
            Dim contentWidth As Integer
            Dim element As DisplayElement = Nothing
            Dim stack As DisplayStack = Nothing

            leftIndent = Appearance.Padding.Left + Appearance.Border.LineWidth
            rightIndent = Appearance.Padding.Right + Appearance.Border.LineWidth
            ' For example, a column width of 600 with padding 10 on each side and border 1 gives
            ' indents of 11 and a content width of 600 - 11 - 11 - 2 = 576.
            contentWidth = column.Width - leftIndent - rightIndent - Appearance.Border.LineWidth * 2

            ' The table is refreshed at the content width before it is positioned and its Height
            ' is read below.
            RefreshTable(contentWidth)

            Try
                element = New DisplayElement
                element.DataElementIndex = Index
                element.DataSectionIndex = column.SectionIndex
                element.Width = column.Width
                element.BackgroundColor = Appearance.MyBackgroundColor
                element.Padding = Appearance.Padding
                element.Border = Appearance.Border

                stack = New DisplayStack(contentWidth, leftIndent)

                ' Instructions come first in the stack and use the numbering font and colour.
                Instructions.AddToDisplayRow(stack, Index, Numbering.MyFont, Numbering.MyColor)

                'Add my table
                MyTable.ElementIndex = Index
                MyTable.SectionIndex = column.SectionIndex
                ' The table is placed at the stack's current cursor, and the stack then advances
                ' by the table's height.
                MyTable.SetLocationLeft(stack.CurrentLeft, stack.Width)
                MyTable.SetLocationTop(stack.CurrentTop)
                ' A clone goes into the stack, so the displayed item is a separate object from
                ' MyTable, which later layouts refresh and position again.
                stack.MyItems.Add(CType(MyTable.Clone, Item))
                stack.CurrentTop += MyTable.Height
                stack.Height += MyTable.Height

                ' At this point the stack's height covers the instructions and the table.
                element.Height += stack.Height
                element.DisplayStacks.Add(stack)

                ' Both banks are added to the element after the stack, and each adds its own
                ' content to the element.
                CluesBank.AddToDisplayElement(element)
                WordBank.AddToDisplayElement(element)

                ' Padding and border are added once, after the stack and both banks have
                ' contributed their heights.
                element.Height += Appearance.Padding.Top + Appearance.Padding.Bottom + Appearance.Border.LineWidth * 2

                column.Height += element.Height

                column.Elements.Add(element)
            Finally
            End Try
        End Sub

#End Region

#Region " Xml I/O "

        ''' <summary>
        ''' Writes one element named by ElementName, holding the General properties, then the
        ''' ActiveWords list, then the base nodes. ReadElement reads them back in the same order.
        ''' Saving the chosen words is what lets SetupAfterOpen rebuild the banks without drawing
        ''' new words.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If

            writer.WriteStartElement(ElementName, "http://www.zallalor.com")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")                 'Write Properties
            writer = m_activeWords.WriteXml(writer, "ActiveWords")                       'Write ActiveWords list
            writer = MyBase.WriteElement(writer)                                         'Write Standard Nodes

            writer.WriteEndElement()

            Return writer
        End Function

        ''' <summary>
        ''' Writes settings only. Unlike WriteElement, there is no ActiveWords list and no enclosing
        ''' element.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If

            writer = XmlUtilities.WriteProperties(writer, Me, "General")                 'Write Properties
            writer = MyBase.WriteOptions(writer)                                         'Write Standard Nodes
            Return writer
        End Function

        ''' <summary>
        ''' A missing iterator leaves the activity unchanged. m_activeWords must be read here before
        ''' SetupAfterOpen calls CreateItems.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            'Passed iterator should be a "group" type.

            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")                                          'Read Properties
                m_activeWords.ReadXml(myIterator, "ActiveWords", "Wordlists.WordItem")                          'Read ActiveWords 
                MyBase.ReadElement(myIterator)                                                                  'Read Standard nodes
            End If
        End Sub

        ''' <summary>
        ''' Mirrors WriteOptions: it reads properties and base options, but no words.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")  'Read Properties
                MyBase.ReadOptions(myIterator)                          'Read Standard nodes
            End If
        End Sub

#End Region

#Region " Clone "

        ''' <summary>
        ''' MemberwiseClone is shallow, so the table is replaced by its own clone to keep the two
        ''' activities from sharing one MagicSquareTable. m_activeWords is not replaced here and
        ''' stays the same collection in both objects.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim NewMagicSquare As MagicSquare = CType(Me.MemberwiseClone, MagicSquare)

            NewMagicSquare.MyTable = CType(MyTable.Clone, MagicSquareTable)

            ' The base class finishes the copy, and its cast return value, not the earlier local,
            ' is what gets returned.
            NewMagicSquare = CType(MyBase.CloneBase(NewMagicSquare), MagicSquare)

            Return NewMagicSquare
        End Function

#End Region

    End Class

End Namespace
