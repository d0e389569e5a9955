' A word-search activity: it picks and concatenates words, sizes a grid, asks a WordSearchTable to
' place the words, then builds parallel word-bank and clue-bank lists from the words that were
' placed. The m_activeWords collection is shared by every stage: generation fills it, placement
' marks its IsPlaced flags by index, the banks read those flags, and XML persistence saves and
' restores it with the grid. Generation depends on the order GenerateNewData, BuildTable,
' PlaceWords, CreateItems. Loading reads the words before BuildTable so the grid exists before its
' cells are read. Display calls RefreshTable with the available column width, then stacks
' instructions, a copy of the grid, the clue bank and the word bank.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Properties
Imports ZallaLor.VocabularyWF5.Properties.Common
Imports VisualHint.SmartPropertyGrid

Namespace Wordlists
  ''' <summary>
  ''' Holds the settings shown in the property grid and the generated grid state for one word-search
  ''' activity, and converts them to XML and display elements.
  ''' </summary>
  Public Class WordSearch
    Inherits WordlistActivity

#Region " Fields "
    ''' <summary>
    ''' Words for the current puzzle. MyTable.PlacedWordIndexes holds positions in this collection,
    ''' so its order must not change between placement and UpdatePlacedWords. GenerateNewData
    ''' replaces it, and ReadElement fills it from the saved ActiveWords list.
    ''' </summary>
    Private m_activeWords As New TCollection(Of WordItem)
#End Region

#Region " Properties "
    ''' <summary>
    ''' The letter grid. BuildTable sizes it, PlaceWords fills it, RefreshTable formats it for
    ''' drawing, and Clone gives each copy of the activity its own grid.
    ''' </summary>
    Public Property MyTable() As WordSearchTable = New WordSearchTable
    ''' <summary>
    ''' Direction flags read by GetSelectedDirections each time words are placed; they are saved
    ''' with both WriteElement and WriteOptions.
    ''' </summary>
    Public Property SearchDirections() As WordSearchDirections = New WordSearchDirections

    ''' <summary>
    ''' Passed to PerformConcatenation in GenerateNewData, so a change only takes effect when the
    ''' activity is generated again.
    ''' </summary>
    <Browsable(True), _
    PropertyValueDisplayedAs("Concatenation", _
      "No Concatenation", _
      "No Concatenation with Fill Letters")> _
    Public Property Concatenate() As ConcatenationEnumeration = ConcatenationEnumeration.Concatenation

    ''' <summary>
    ''' Passed to MyTable.Refresh, so toggling it changes the drawing without placing the words
    ''' again.
    ''' </summary>
    <Browsable(True), _
    PropertyValueDisplayedAs("", _
      "")> _
    Public Property FillLetters() As Boolean = True

    <Browsable(True), _
    PropertyValueDisplayedAs("Lowercase", _
      "Uppercase", _
      "Original Case")> _
    Public Property TextCase() As TextCaseExtendedEnumeration = Enumerations.TextCaseExtendedEnumeration.Uppercase

    <Browsable(True), _
PropertyValueDisplayedAs("Capsules", _
  "Lines")> _
Public Property KeyStyle() As KeyStyleEnumeration = Enumerations.KeyStyleEnumeration.Capsules

    ''' <summary>
    ''' No initializer here; the constructor sets it to 2, inside the validator's 1 to 10 range.
    ''' </summary>
    <Browsable(True), _
    PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
    Public Property KeylineWidth() As Integer

    ''' <summary>
    ''' Passed to MyTable.Build along with the grid dimensions.
    ''' </summary>
    <Browsable(True), _
    PropertyValueDisplayedAs("Rectangle", _
      "Frame", _
      "LShape", _
      "Holes")> _
    Public Property Shapes() As ShapesEnumeration = ShapesEnumeration.Rectangle

    ''' <summary>
    ''' Backing field for SquareSize, defaulting to 25 (a quarter inch, going by the property
    ''' comment).
    ''' </summary>
    Private _squareSize As Integer = 25
    <Browsable(True), _
    PropertyValidator(GetType(PropertyValidatorMinMax), 15, 50)> _
    Public Property SquareSize() As Integer
      Get
        Return _squareSize
      End Get
      Set(ByVal value As Integer)
        ' The setter also replaces Appearance.MyFont with a font of size CInt(value * 0.45) that
        ' keeps the name and style. Any font size chosen earlier is overwritten whenever
        ' SquareSize is assigned. For example, 25 gives 11.25, which becomes 11; 15 gives 6.75,
        ' which becomes 7; 50 gives 22.5, which CInt rounds to even, giving 22.
        _squareSize = value
        'Increase font size based on square size
        Appearance.MyFont = New Font(Appearance.MyFont.Name, CType(CInt(_squareSize * 0.45), Single), Appearance.MyFont.Style)
      End Set
    End Property

    ''' <summary>
    ''' When True, BuildTable ignores Rows and Columns and derives a square size from the active
    ''' words.
    ''' </summary>
    <Browsable(True), _
    PropertyValueDisplayedAs("", _
    "")> _
    Public Property AutoGridSize() As Boolean

    <Browsable(True), _
    PropertyValueDisplayedAs("", _
    "")> _
    Public Property GridLinesVisible() As Boolean = True

    <Browsable(True), _
    PropertyValueDisplayedAs("", _
    "")> _
    Public Property AllowLetterSharing() As Boolean = True

    ''' <summary>
    ''' Default grid line color; the editor attribute supplies the color dialog behind the ellipsis
    ''' button.
    ''' </summary>
    Private _gridLineColor As Color = Color.Gray
    <Browsable(True)> _
    <System.ComponentModel.Editor(GetType(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    <ForceEditor()> _
    Public Property GridLineColor() As Color
      Get
        Return _gridLineColor
      End Get
      Set(ByVal value As Color)
        _gridLineColor = value
      End Set
    End Property

    Private _gridLineWidth As Integer = 1
    <Browsable(True), _
       PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
       Public Property GridLineWidth() As Integer
      Get
        Return _gridLineWidth
      End Get
      Set(ByVal value As Integer)
        _gridLineWidth = value
      End Set
    End Property

    ''' <summary>
    ''' Used only when AutoGridSize is False; the 6 to 40 range matches the clamp that BuildTable
    ''' applies to automatic sizes.
    ''' </summary>
    <Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 6, 40)> _
        Public Property Columns() As Integer = 20

    <Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 6, 40)> _
        Public Property Rows() As Integer = 12

    ''' <summary>
    ''' Its Visible flag goes to MyTable.Build, its font and color go to MyTable.Refresh, and Clone
    ''' copies it separately.
    ''' </summary>
    Public Property Coordinates() As New CoordinatesProperties
    ''' <summary>
    ''' Its Active flag decides whether BadWordCheck asks the grid to count anything.
    ''' </summary>
    Public Property BadWordOptions() As New BadWordCheckProperties
#End Region

#Region " Methods "
    ''' <summary>
    ''' Fills the property grid: shared items from GetInitialProperties, then the word-search items,
    ''' then the direction, coordinate and bad-word sections, then GetFinalProperties. Items tagged
    ''' ActivityGenerate are the ones used during generation (word count, concatenation, letter
    ''' sharing, shape, size). Items tagged DocumentRefresh are the ones passed to RefreshTable or
    ''' used for display.
    ''' </summary>
    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
      ' A missing grid is rejected before any category is built.
      If propGrid Is Nothing Then
        Throw New ArgumentNullException("propGrid")
      End If

      Dim generateCategory As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
      Dim displayCategory As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
      Dim pe As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

      ' Every item below is appended under the category this returns, so it must run first.
      generateCategory = Me.GetInitialProperties(propGrid)

      'Generate category items
      displayCategory = propGrid.AppendProperty(generateCategory, 4, "Number of Words", Me, "NumberOfQuestions", "")
      ' The up-down editor works with the PropertyValidatorMinMax range declared on each numeric
      ' property.
      displayCategory.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      displayCategory.Property.Tag = VocabularyWF5.Enumerations.PropertyTagEnumeration.ActivityGenerate
      displayCategory.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."
      displayCategory = propGrid.AppendProperty(generateCategory, 2, "Show Unplaced Word Warning", Me, "ShowUnplacedWordWarning", "")
      displayCategory.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
      displayCategory.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
      displayCategory.Property.Tag = VocabularyWF5.Enumerations.PropertyTagEnumeration.DocumentRefresh
      displayCategory.Property.Comment = "Determine whether a warning will be shown when there are unplaced words."
      displayCategory = propGrid.AppendProperty(generateCategory, 3, "Concatenation", Me, "Concatenate", "")
      displayCategory.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      displayCategory.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
      ' Gives each radio option its own row; Concatenate shows three displayed values, so the row
      ' is three times as tall.
      displayCategory.Property.HeightMultiplier = displayCategory.Property.Value.GetDisplayedValues.Length
      displayCategory.Property.Comment = "Determine whether compound, hyphenated, and punctuated words or phrases are concatenated."
      displayCategory.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
      displayCategory = propGrid.AppendProperty(generateCategory, 2, "Allow Letter Sharing", Me, "AllowLetterSharing", "")
      displayCategory.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
      displayCategory.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
      displayCategory.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
      displayCategory.Property.Comment = "Determine whether the words are allowed to cross each other on shared letters."

      displayCategory = propGrid.AppendProperty(generateCategory, 3, "Text Case", Me, "TextCase", "")
      displayCategory.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      displayCategory.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
      displayCategory.Property.HeightMultiplier = displayCategory.Property.Value.GetDisplayedValues.Length
      displayCategory.Property.Comment = "Specify the case the activity text is displayed in."
      displayCategory.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh

      displayCategory = propGrid.AppendProperty(generateCategory, 3, "Key Style", Me, "KeyStyle", "")
      displayCategory.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      displayCategory.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
      displayCategory.Property.HeightMultiplier = displayCategory.Property.Value.GetDisplayedValues.Length
      displayCategory.Property.Comment = "Specify the style of the markers used to identify the answers."
      displayCategory.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh

      displayCategory = propGrid.AppendProperty(generateCategory, 4, "Key Line Width", Me, "KeylineWidth", "")
      displayCategory.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      displayCategory.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
      displayCategory.Property.Comment = "Set the line width of the key lines or capsules. Range 1 to 10."

      'Search Directions subcategory
      Me.SearchDirections.GetProperties(propGrid, generateCategory)

      ' From here on, items go into the Grid subcategory through pe, while displayCategory keeps
      ' pointing at that subcategory.
      displayCategory = propGrid.AppendSubCategory(generateCategory, 1, "Grid")
      pe = propGrid.AppendProperty(displayCategory, 3, "Shapes", Me, "Shapes", "")
      pe.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      pe.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
      pe.Property.HeightMultiplier = pe.Property.Value.GetDisplayedValues.Length
      pe.Property.Comment = "Specify the shape of the grid."
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate

      pe = propGrid.AppendProperty(displayCategory, 4, "Square Size", Me, "SquareSize", "")
      pe.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
      pe.Property.Comment = "Specify the size of the word search squares in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Activity fonts will be automatically adjusted for best fit. Range 15 to 50."

      pe = propGrid.AppendProperty(displayCategory, 4, "Columns", Me, "Columns", "")
      pe.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
      pe.Property.Comment = "Set the number of columns in the word search. Range 6 to 40. Value is overridden if Auto Grid Size is selected."

      pe = propGrid.AppendProperty(displayCategory, 4, "Rows", Me, "Rows", "")
      pe.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
      pe.Property.Comment = "Set the number of rows in the word search. Range 6 to 40. Value is overridden if Auto Grid Size is selected."

      pe = propGrid.AppendProperty(displayCategory, 2, "Auto Grid Size", Me, "AutoGridSize", "")
      pe.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
      pe.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
      pe.Property.Comment = "Determine whether the word search grid is automatically sized based on the number and length of words. If selected, will override values for columns and rows."

      pe = propGrid.AppendProperty(displayCategory, 2, "Fill Letters", Me, "FillLetters", "")
      pe.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
      pe.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
      pe.Property.Comment = "Determine whether empty squares in the word search grid are filled with random letters."

      pe = propGrid.AppendProperty(displayCategory, 2, "Grid Lines Visible", Me, "GridLinesVisible", "")
      pe.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
      pe.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
      pe.Property.Comment = "Specify the visibility of the grid lines."

      ' No feel is set; the Editor and ForceEditor attributes on GridLineColor supply the color
      ' dialog.
      pe = propGrid.AppendProperty(displayCategory, 1, "Grid Line Color", Me, "GridLineColor", "")
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
      pe.Property.Comment = "Specify the color used to display the grid lines. Press the ellipsis button to display the color selection dialog."

      pe = propGrid.AppendProperty(displayCategory, 4, "Grid Line Width", Me, "GridLineWidth", "")
      pe.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      pe.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
      pe.Property.Comment = "Set the width of the grid lines."


      'Table Numbering Coordinate display subcategory
      Me.Coordinates.GetProperties(propGrid, generateCategory)

    'Get Bad Words properties
    Me.BadWordOptions.GetProperties(propGrid)

      ' Runs last so the shared closing items follow all the word-search items.
      Me.GetFinalProperties(propGrid)

    End Sub

    ''' <summary>
    ''' Sets the identity, default instructions, and bank settings used by a new activity.
    ''' KeylineWidth has no initializer of its own, so its default of 2 is set here.
    ''' </summary>
    Public Sub New()
      Me.ElementName = "Wordlists.WordSearch"
      Me.Name = "Word Search"
      Me.Instructions.MyText = "Find the hidden words. The words have been placed horizontally, vertically, or diagonally. When you locate a word, draw a circle around it."
      Me.HasWordBank = True
      Me.HasCluesBank = True
      Me.HasSubNumbering = False
      Me.CluesBank.Visible = True
      Me.AnswerBank.Visible = True
      Me.KeylineWidth = 2
      Me.NumberOfQuestions = 10
    End Sub

    ''' <summary>
    ''' The order matters. BuildTable's automatic sizing reads the words chosen by GenerateNewData.
    ''' PlaceWords needs the built grid. CreateItems reads the IsPlaced flags that PlaceWords sets.
    ''' The base call runs only after the banks are filled.
    ''' </summary>
    Public Overrides Sub ExerciseSetGenerate()
      GenerateNewData()
      BuildTable()
      PlaceWords()
      CreateItems()
      MyBase.ExerciseSetGenerate()
    End Sub

    ''' <summary>
    ''' Rebuilds the word and clue banks from the IsPlaced flags stored in the loaded words, without
    ''' placing the words again.
    ''' </summary>
    Public Overrides Sub SetupAfterOpen()
      Me.CreateItems()
      MyBase.SetupAfterOpen()
    End Sub

    Public Overrides Sub Refresh()
      MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' The chosen words are replaced by their concatenated form according to Concatenate, so Word
    ''' may differ from OriginalWord afterwards.
    ''' </summary>
    Public Overrides Sub GenerateNewData()
      Me.m_activeWords = Me.GetActiveWords(Me.NumberOfQuestions, True)
      m_activeWords = WordlistActivity.PerformConcatenation(m_activeWords, Me.Concatenate)
    End Sub

    ''' <summary>
    ''' Turns the eight direction flags into a list in a fixed compass order. When all flags are
    ''' off, WestToEast is used, so placement always gets at least one direction.
    ''' </summary>
    Private Function GetSelectedDirections() As ArrayList
      'Collect the selected directions
      Dim selectedDirections As New ArrayList
      If SearchDirections.SearchWestToEast = True Then
        selectedDirections.Add(WordSearchDirectionEnumeration.WestToEast)
      End If
      If SearchDirections.SearchNorthwestToSoutheast = True Then
        selectedDirections.Add(WordSearchDirectionEnumeration.NorthwestToSoutheast)
      End If
      If SearchDirections.SearchNorthToSouth = True Then
        selectedDirections.Add(WordSearchDirectionEnumeration.NorthToSouth)
      End If
      If SearchDirections.SearchNortheastToSouthwest = True Then
        selectedDirections.Add(WordSearchDirectionEnumeration.NortheastToSouthwest)
      End If
      If SearchDirections.SearchEastToWest = True Then
        selectedDirections.Add(WordSearchDirectionEnumeration.EastToWest)
      End If
      If SearchDirections.SearchSoutheastToNorthwest = True Then
        selectedDirections.Add(WordSearchDirectionEnumeration.SoutheastToNorthwest)
      End If
      If SearchDirections.SearchSouthToNorth = True Then
        selectedDirections.Add(WordSearchDirectionEnumeration.SouthToNorth)
      End If
      If SearchDirections.SearchSouthwestToNortheast = True Then
        selectedDirections.Add(WordSearchDirectionEnumeration.SouthwestToNortheast)
      End If
      If selectedDirections.Count = 0 Then
        'If no checkboxes were selected, then select this option
        selectedDirections.Add(WordSearchDirectionEnumeration.WestToEast)
      End If
      Return selectedDirections
    End Function

    ''' <summary>
    ''' With AutoGridSize off, the stored Rows and Columns are used as they are. With it on, the
    ''' grid is square: the side is the larger of CInt(count * 0.7) and longest word + 2, clamped to
    ''' 6..40. For example, 10 words with a longest of 8 give 7 against 10, so the grid is 10x10.
    ''' Thirty words with a longest of 6 give 21 against 8, so it is 21x21. Three short words give
    ''' 5, which is raised to 6.
    ''' </summary>
    Private Sub BuildTable()
      Dim rowCount As Integer = Me.Rows
      Dim colCount As Integer = Me.Columns

      If AutoGridSize = True Then
        'Calculate the row and col count automatically
        Dim maxWordSize As Integer
        ' Measures Word, the concatenated form that is actually placed, not OriginalWord. An empty
        ' list leaves maxWordSize at 0 and ends at the 6x6 minimum.
        For Each word As WordItem In Me.m_activeWords
          If word.Word.Length > maxWordSize Then maxWordSize = word.Word.Length
        Next
        If CInt(m_activeWords.Count * 0.7) > maxWordSize + 2 Then
          rowCount = CInt(m_activeWords.Count * 0.7)
          colCount = CInt(m_activeWords.Count * 0.7)
        Else
          rowCount = maxWordSize + 2
          colCount = maxWordSize + 2
        End If
        If rowCount > 40 Then rowCount = 40
        If colCount > 40 Then colCount = 40
        If rowCount < 6 Then rowCount = 6
        If colCount < 6 Then colCount = 6
      End If
      MyTable.Build(colCount, rowCount, Me.Shapes, Coordinates.Visible)
    End Sub

    ''' <summary>
    ''' Passes a clone of the collection together with the selected directions. Afterwards it
    ''' records any unplaced words, marks placed words by index, and raises the bad-word warning
    ''' when the grid contains any bad words.
    ''' </summary>
    Private Sub PlaceWords()
      'Place current words in table
      MyTable.PlaceWords(CType(Me.m_activeWords.Clone, TCollection(Of WordItem)), _
        GetSelectedDirections, Me.AllowLetterSharing)

      'Display unplaced words warning
      If MyTable.UnplacedWords.Count > 0 Then
        ' SetUnplacedWords receives the table's list so the unplaced-word warning can name the
        ' missing words.
        Me.IsUnplacedWords = True
        Me.SetUnplacedWords(MyTable.UnplacedWords)
      Else
        ' With nothing unplaced, the flag is cleared and the table's list is emptied.
        Me.IsUnplacedWords = False
        MyTable.UnplacedWords.Clear()
      End If

      'Update the active word's IsPlaced property with the values in the grid
      UpdatePlacedWords(MyTable.PlacedWordIndexes)

      'Check for bad words
      If Me.BadWordCheck > 0 Then Me.ShowBadWordWarning = True

    End Sub

    ''' <summary>
    ''' Each entry is an index into m_activeWords. Only those words are set to True; words not
    ''' listed keep whatever IsPlaced value they already had.
    ''' </summary>
    Private Sub UpdatePlacedWords(ByVal placedWords As ArrayList)
      For i As Integer = 0 To placedWords.Count - 1
        Dim index As Integer = CInt(placedWords(i))
        Me.m_activeWords(index).IsPlaced = True
      Next
    End Sub

    ''' <summary>
    ''' Resets BadWordCount to 0 on every call, so with the check turned off the result is always 0.
    ''' Otherwise it stores and returns the count that MyTable reports.
    ''' </summary>
    Private Function BadWordCheck() As Integer
      'Check bad words based on current settings
      Me.BadWordCount = 0
      'Make sure Bad Word Check is turned on
      If BadWordOptions.Active = True Then
        Me.BadWordCount = Me.MyTable.BadWordCheck
      End If
      Return Me.BadWordCount
    End Function

    ''' <summary>
    ''' Rebuilds both banks from scratch, in word-list order, adding one clue and one original word
    ''' per placed word so the two lists stay index-aligned.
    ''' </summary>
    Private Sub CreateItems()
      Dim clueText As String = " "

      'Refresh Word Bank and Clues Bank items based on word list
      Me.WordBankWords.Clear()
      Me.CluesBankClues.Clear()
      For i As Integer = 0 To m_activeWords.Count - 1
        If m_activeWords(i).IsPlaced = True Then
          ' If ClueSets matches none of the three cases, clueText keeps its value from the
          ' previous placed word, or the initial single space.
          Select Case Me.CluesBank.ClueSets
            Case Is = ClueSetEnumeration.Clues1
              clueText = m_activeWords(i).Clue1
            Case Is = ClueSetEnumeration.Clues2
              clueText = m_activeWords(i).Clue2
            Case Is = ClueSetEnumeration.Clues3
              clueText = m_activeWords(i).Clue3
          End Select
          ' Blank clues become a single space rather than being skipped, so each clue still lines
          ' up with its word.
          If clueText.Trim = String.Empty Then clueText = " "
          Me.CluesBankClues.Add(clueText)
          Me.WordBankWords.Add(m_activeWords(i).OriginalWord)
        End If
      Next
    End Sub

    ''' <summary>
    ''' Sends all drawing settings (fonts, colors, key style, square size, case, fill, grid lines)
    ''' and the given width to the table. This is the only place the DocumentRefresh settings reach
    ''' it.
    ''' </summary>
    Public Sub RefreshTable(ByVal columnWidth As Integer)
      MyTable.Refresh(Me.Appearance.MyFont, Me.Appearance.MyColor, Me.Appearance.MyKeyColor, _
      columnWidth, Me.KeyStyle, Me.KeylineWidth, Me.SquareSize, Me.Coordinates.MyFont, Me.Coordinates.MyColor, _
      Me.TextCase, Me.FillLetters, Me.GridLinesVisible, Me.GridLineWidth, Me.GridLineColor)
    End Sub

    ''' <summary>
    ''' Both padding widths include the border line width, and the border is subtracted twice more.
    ''' With a 700 column, padding of 10 and a border of 2, the result is 700 - 12 - 12 - 4 = 672.
    ''' The grid is refreshed at that width before its size is used for layout.
    ''' </summary>
    Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
      Dim leftPadding As Integer = Me.Appearance.Padding.Left + Me.Appearance.Border.LineWidth
      Dim rightPadding As Integer = Me.Appearance.Padding.Right + Me.Appearance.Border.LineWidth
      Dim availableWidth As Integer = column.Width - leftPadding - rightPadding - (Me.Appearance.Border.LineWidth * 2)

      RefreshTable(availableWidth)

      Dim section As DisplayElement = Nothing
      Dim Stack As DisplayStack = Nothing

      Try
        section = New DisplayElement
        section.DataElementIndex = Me.Index
        section.DataSectionIndex = column.SectionIndex
        section.Width = column.Width
        section.BackgroundColor = Me.Appearance.MyBackgroundColor
        section.Padding = Me.Appearance.Padding
        section.Border = Me.Appearance.Border

        'Create a new stack
        Stack = New DisplayStack(availableWidth, leftPadding)
        ' Instructions go first in the stack, so the grid's top position is read from the stack
        ' after them.
        Me.Instructions.AddToDisplayRow(Stack, Me.Index, Me.Numbering.MyFont, Me.Numbering.MyColor)

        'Add the table to the Stack
        MyTable.ElementIndex = Me.Index
        MyTable.SectionIndex = column.SectionIndex
        ' Position the grid within the stack before cloning it, so the copy added to the stack
        ' carries these coordinates.
        MyTable.SetLocationLeft(Stack.CurrentLeft, Stack.Width)
        MyTable.SetLocationTop(Stack.CurrentTop)
        Stack.MyItems.Add(CType(MyTable.Clone, Item))
        ' Moving CurrentTop and growing the stack height by the grid height keeps later stack
        ' items below the grid.
        Stack.CurrentTop += MyTable.Height
        Stack.Height += MyTable.Height

        'Add the Stack to the section
        section.Height += Stack.Height
        section.DisplayStacks.Add(Stack)

        'Add CluesBank
        Me.CluesBank.AddToDisplayElement(section)
        'Add WordBank
        Me.WordBank.AddToDisplayElement(section)

        ' After the banks are added, vertical padding and the top and bottom borders complete the
        ' section height, which is then added to the column.
        section.Height += (Me.Appearance.Padding.Top + Me.Appearance.Padding.Bottom + Me.Appearance.Border.LineWidth * 2)
        column.Height += section.Height
        column.Elements.Add(section)

      Finally
      End Try
    End Sub

    ''' <summary>
    ''' Intercepts only the coordinate-font button; every other property id goes to the base class.
    ''' </summary>
    Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
      If propertyId = PropertyIdEnumeration.ButtonEditTableNumberingFont Then
        Return EditMyTableNumberingFont()
      Else
        Return MyBase.EditItem(propertyId)
      End If
    End Function

    ''' <summary>
    ''' The dialog edits a copy of the font, so Coordinates.MyFont changes only on OK. Returns
    ''' whether the font was changed.
    ''' </summary>
    Private Function EditMyTableNumberingFont() As Boolean
      Using fontForm As New FormFontDialog
        fontForm.HideColorOption = True
        fontForm.MyFont = CType(Me.Coordinates.MyFont.Clone, Font)
        Dim result As DialogResult = fontForm.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
          Me.Coordinates.MyFont = CType(fontForm.MyFont.Clone, Font)
          Return True
        Else
          Return False
        End If
      End Using
    End Function

    ''' <summary>
    ''' Re-runs the bad-word count only when the dialog returns OK, and shows the warning only for a
    ''' positive count. The method returns True whatever the dialog result.
    ''' </summary>
    Public Overrides Function EditBadWords() As Boolean
      Using form As New FormBadWordOptions
        Dim result As DialogResult = form.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
          'Check bad words based on current settings
          If BadWordCheck() > 0 Then
            Me.ShowBadWordWarning = True
          End If
        End If
      End Using
      Return True
    End Function

    ''' <summary>
    ''' Writes one namespaced element containing the General properties, coordinate and direction
    ''' settings, the active words, the grid, and then the base values. ReadElement reads the same
    ''' parts back.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
      If writer Is Nothing Then
        Throw New ArgumentNullException("writer")
      End If

      'Start element
      writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

      'Write standard values and values in General category of property grid
      writer = XmlUtilities.WriteProperties(writer, Me, "General")

      'Write Table values
      writer = Me.Coordinates.WriteProperties(writer)
      ' Direction flags are saved here and in WriteOptions, so they survive in both full documents
      ' and options-only files.
      writer = Me.SearchDirections.WriteProperties(writer)

      'Write active words collection
      writer = m_activeWords.WriteXml(writer, "ActiveWords")

      'Write puzzle table values
      writer = MyTable.WriteTable(writer)

      'Write shared values
      writer = MyBase.WriteElement(writer)

      'Close element
      writer.WriteEndElement()

      Return writer
    End Function

    ''' <summary>
    ''' Writes the same settings as WriteElement but leaves out the active words and the grid, so
    ''' only options are stored.
    ''' </summary>
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
      If writer Is Nothing Then
        Throw New ArgumentNullException("writer")
      End If

      'Write standard values and values in General category of property grid
      writer = XmlUtilities.WriteProperties(writer, Me, "General")

      'Write table values
      writer = Me.Coordinates.WriteProperties(writer)
      writer = Me.SearchDirections.WriteProperties(writer)

      'Write shared values
      writer = MyBase.WriteOptions(writer)

      Return writer
    End Function

    ''' <summary>
    ''' A null iterator is ignored without reading anything. The words are read before BuildTable,
    ''' because automatic sizing depends on them.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
      If myIterator Is Nothing = False Then

        'Read standard values and values in General category of property grid
        XmlUtilities.ReadProperties(myIterator, Me, "General")

        'Read table values
        Me.Coordinates.ReadProperties(myIterator)
        Me.SearchDirections.ReadProperties(myIterator)

        'Read active words collection
        m_activeWords.ReadXml(myIterator, "ActiveWords", "Wordlists.WordItem")

        'Read puzzle table values
        BuildTable()
        ' ReadTable fills a grid whose dimensions BuildTable has just set from the loaded Rows,
        ' Columns, Shapes, AutoGridSize and words.
        MyTable.ReadTable(myIterator)

        'Read shared values
        MyBase.ReadElement(myIterator)
      End If
    End Sub

    ''' <summary>
    ''' Mirrors WriteOptions: it reads settings only, leaving the current words and grid alone.
    ''' </summary>
    Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
      If myIterator Is Nothing = False Then
        'Read standard values and values in General category of property grid
        XmlUtilities.ReadProperties(myIterator, Me, "General")

        'Read table values
        Me.Coordinates.ReadProperties(myIterator)
        Me.SearchDirections.ReadProperties(myIterator)

        'Read shared values
        MyBase.ReadOptions(myIterator)
      End If
    End Sub
#End Region

#Region " IClonable Interface "
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy, so only Coordinates and MyTable are given separate
    ''' copies here. Other reference fields, such as m_activeWords, SearchDirections and
    ''' BadWordOptions, still refer to the same objects unless CloneBase replaces them.
    ''' </summary>
    Public Overrides Function Clone() As Object
      'Clone value and reference types
      Dim element As WordSearch = CType(Me.MemberwiseClone, WordSearch)
      element.Coordinates = CType(Me.Coordinates.Clone, CoordinatesProperties)
      element.MyTable = CType(Me.MyTable.Clone, WordSearchTable)

      'Clone base values
      element = CType(Me.CloneBase(element), WordSearch)

      Return element
    End Function
#End Region

  End Class
End Namespace
