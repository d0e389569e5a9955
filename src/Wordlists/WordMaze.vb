' Builds and manages a word maze activity: words are drawn from the word list, laid into a grid
' table as a trail, and the placed words and their clues are fed to the word bank and clues bank.
' Generation runs in a fixed order. GenerateNewData picks and concatenates the active words,
' BuildTable sizes the table, places the words and marks which ones were placed, and CreateItems
' fills the banks from the placed words only. The active word collection and MyTable are the state
' shared by these steps, by XML reading and writing, and by layout, where AddToDisplayColumn
' refreshes the table's formatting, positions it and adds a copy of it to a display stack ahead of
' the two banks.
Option Explicit On

Imports System.Math
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections
Imports VisualHint.SmartPropertyGrid

Namespace Wordlists

    Public Class WordMaze
        Inherits WordlistActivity

#Region " Member Variables "

        ''' <summary>
        ''' Words chosen for the current generation, in the order returned by GetActiveWords.
        ''' BuildTable sets IsPlaced on entries by their position here, and CreateItems reads that
        ''' flag, so the collection must not be reordered between placing and filling the banks.
        ''' </summary>
        Private m_activeWords As New TCollection(Of WordItem)
#End Region

#Region " Properties "


        ''' <summary>
        ''' Holds the grid and the word placement. Build recreates it in both BuildTable and
        ''' ReadElement, and Clone gives each copy its own instance.
        ''' </summary>
        Private _myTable As New WordMazeTable
        Public Property MyTable() As WordMazeTable
            Get
                Return _myTable
            End Get
            Set(ByVal Value As WordMazeTable)
                _myTable = Value
            End Set
        End Property

        ''' <summary>
        ''' Grid width in squares. The validator attribute bounds grid input to 10 through 40, and
        ''' the value is passed to MyTable.Build when the table is generated or read back.
        ''' </summary>
        Private _columns As Integer = 28
        <System.ComponentModel.Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 10, 40)> _
        Public Property Columns() As Integer
            Get
                Return _columns
            End Get
            Set(ByVal Value As Integer)
                _columns = Value
            End Set
        End Property

        ''' <summary>
        ''' Grid height in squares, with the same 10 to 40 bounds as Columns; the default of 12 rows
        ''' with 28 columns gives 336 squares.
        ''' </summary>
        Private _rows As Integer = 12
        <System.ComponentModel.Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 10, 40)> _
        Public Property Rows() As Integer
            Get
                Return _rows
            End Get
            Set(ByVal Value As Integer)
                _rows = Value
            End Set
        End Property

        Private _allowDiagonal As Boolean
        <System.ComponentModel.Browsable(True), _
        PropertyValueDisplayedAs("", "")> _
        Public Property AllowDiagonal() As Boolean
            Get
                Return _allowDiagonal
            End Get
            Set(ByVal Value As Boolean)
                _allowDiagonal = Value
            End Set
        End Property

        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
        <System.ComponentModel.Browsable(True), _
        PropertyValueDisplayedAs("Lowercase", "Uppercase", "Original Case")> _
        Public Property TextCase() As TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(ByVal Value As TextCaseExtendedEnumeration)
                _textCase = Value
            End Set
        End Property

        Private _squareSize As Integer = 25
        <System.ComponentModel.Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 15, 50)> _
        Public Property SquareSize() As Integer
            Get
                Return _squareSize
            End Get
            Set(ByVal Value As Integer)
                _squareSize = Value
                ' The font is rescaled on every size change to 45 percent of the square and
                ' converted by CInt, which rounds to nearest with ties to even: 25 gives 11.25 and
                ' so 11, 15 gives 6.75 and so 7, and 50 gives 22.5 and so 22. Name and style are
                ' kept, so a font chosen earlier only loses its size.
                Appearance.MyFont = New Font(Appearance.MyFont.Name, CInt(Value * 0.45), Appearance.MyFont.Style)
            End Set
        End Property

        Private _concatenate As ConcatenationEnumeration = ConcatenationEnumeration.Concatenation
        <System.ComponentModel.Browsable(True), _
        PropertyValueDisplayedAs("Concatenation", "No Concatenation", "No Concatenation with Fill Letters")> _
        Public Property Concatenate() As ConcatenationEnumeration
            Get
                Return _concatenate
            End Get
            Set(ByVal Value As ConcatenationEnumeration)
                _concatenate = Value
            End Set
        End Property

        Private _keylineWidth As Integer = 2
        <System.ComponentModel.Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property KeylineWidth() As Integer
            Get
                Return _keylineWidth
            End Get
            Set(ByVal Value As Integer)
                _keylineWidth = Value
            End Set
        End Property

        Private _gridLineColor As Color = Color.Gray
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Editor(GetType(VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
        <ForceEditor()> _
        Public Property GridLineColor() As Color
            Get
                Return _gridLineColor
            End Get
            Set(ByVal Value As Color)
                _gridLineColor = Value
            End Set
        End Property

        Private _gridLineWidth As Integer = 1
        <System.ComponentModel.Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property GridLineWidth() As Integer
            Get
                Return _gridLineWidth
            End Get
            Set(ByVal Value As Integer)
                _gridLineWidth = Value
            End Set
        End Property

        Private _badWordOptions As New BadWordCheckProperties
        Public Property BadWordOptions() As BadWordCheckProperties
            Get
                Return _badWordOptions
            End Get
            Set(ByVal Value As BadWordCheckProperties)
                _badWordOptions = Value
            End Set
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Appends this activity's options under the parent returned by GetInitialProperties. Each
        ''' option is bound by passing this instance and the property name as a string, so the names
        ''' must match the public properties exactly. Options that change which words are used or
        ''' where they go are tagged ActivityGenerate, while those that only change drawing are
        ''' tagged DocumentRefresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            ' get the base class initial properties
            ' get all future properties as children and concatenate on the default parent
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim parent As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
            Dim child As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

            parent = GetInitialProperties(propGrid)

            child = propGrid.AppendProperty(parent, 4, "Number of Words", Me, "NumberOfQuestions", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            child.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            child.Property.Comment = "Set the number of words used in the activity. Range 1 to 100."

            child = propGrid.AppendProperty(parent, 2, "Show Unplaced Word Warning", Me, "ShowUnplacedWordWarning", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            child.Property.Value.Look = New PropertyCheckboxLook
            child.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            child.Property.Comment = "Determine whether a warning will be shown when there are unplaced words."

            child = propGrid.AppendProperty(parent, 2, "Randomized", Me, "Randomized", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            child.Property.Value.Look = New PropertyCheckboxLook
            child.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            child.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

            child = propGrid.AppendProperty(parent, 2, "Allow Diagonal Placement", Me, "AllowDiagonal", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            child.Property.Value.Look = New PropertyCheckboxLook
            child.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            child.Property.Comment = "Determine whether letters in the hidden words can be placed diagonally to each other."

            child = propGrid.AppendProperty(parent, 3, "Text Case", Me, "TextCase", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            child.Property.Value.Look = New PropertyRadioButtonLook()
            ' The row height is multiplied by the number of displayed values, so each of the three
            ' radio buttons gets its own line.
            child.Property.HeightMultiplier = child.Property.Value.GetDisplayedValues().Length
            child.Property.Comment = "Specify the case the activity text is displayed in."
            child.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            child = propGrid.AppendProperty(parent, 3, "Concatenation", Me, "Concatenate", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            child.Property.Value.Look = New PropertyRadioButtonLook()
            child.Property.HeightMultiplier = child.Property.Value.GetDisplayedValues().Length
            child.Property.Comment = "Determine whether compound, hyphenated, and punctuated words or phrases are concatenated."
            child.Property.Tag = PropertyTagEnumeration.ActivityGenerate

            child = propGrid.AppendProperty(parent, 4, "Columns", Me, "Columns", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            child.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            child.Property.Comment = "Set the number of columns for the word maze. Range 10 to 40."

            child = propGrid.AppendProperty(parent, 4, "Rows", Me, "Rows", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            child.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            child.Property.Comment = "Set the number of rows for the word maze. Range 10 to 40."

            child = propGrid.AppendProperty(parent, 4, "Square Size", Me, "SquareSize", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            child.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            child.Property.Comment = "Specify the size of the trail squares in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). The activity font will be automatically adjusted for best fit. Range 15 to 50."

            child = propGrid.AppendProperty(parent, 4, "Key Line Width", Me, "KeylineWidth", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            child.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            child.Property.Comment = "Set the line width of the secret trail line."

            child = propGrid.AppendProperty(parent, 1, "Grid Line Color", Me, "GridLineColor", "")
            child.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            child.Property.Comment = "Specify the color used to display the grid lines. Press the ellipsis button to display the color selection dialog."

            child = propGrid.AppendProperty(parent, 4, "Grid Line Width", Me, "GridLineWidth", "")
            child.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            child.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            child.Property.Comment = "Set the width of the grid lines."

            ' The bad word options add their own entries to the grid before the base class appends
            ' its closing properties.
            BadWordOptions.GetProperties(propGrid)

            ' get the base class final properties
            ' get all future properties as children and concatenate on the default parent
            GetFinalProperties(propGrid)

        End Sub

        Public Sub New()

            ' ElementName is also the name of the XML element that WriteElement opens, so it marks
            ' this activity type in saved files.
            ElementName = "Wordlists.WordMaze"
            Name = "Word Maze"
            Instructions.MyText = "Beginning with the circled letter, use the clues to find and mark the trail of letters of all the connected words through the maze to the last letter. The path can wander up, down, left, right, and diagonally."

            ' Both banks are enabled because CreateItems adds one word and one clue for each
            ' placed word.
            HasWordBank = True
            HasCluesBank = True
            CluesBank.Visible = True
            HasSubNumbering = False

            ' by default, gap-filling activities use a separated clues numbering area
            CluesBank.IgnoreNumberingDirection = True

        End Sub

        ''' <summary>
        ''' Order matters here. BuildTable needs the freshly chosen active words, and CreateItems
        ''' reads the IsPlaced flags that BuildTable sets, so the base call runs only after the
        ''' table and banks are rebuilt.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            ' called when document is opened and user has selected a new db stream and options

            ' clear the data first in case the exercise set add fails - we don't want the old data hanging around
            GenerateNewData()
            BuildTable()
            CreateItems()

            MyBase.ExerciseSetGenerate()

        End Sub

        ''' <summary>
        ''' Nothing is placed here. The banks are rebuilt from the active words read by ReadElement,
        ''' so the IsPlaced values those words carry decide what appears in them.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            ' after the activity structure is loaded from disk and deserialized, 
            ' and before the max col widths are set, recreate items

            CreateItems()

            ' children don't need to re-create items

            MyBase.SetupAfterOpen()

        End Sub

        ''' <summary>
        ''' Adds no maze-specific work; in this class the table is rebuilt only through BuildTable
        ''' and ReadElement.
        ''' </summary>
        Public Overrides Sub Refresh()
            ' does the base for children
            ' recreate the parents and children

            MyBase.Refresh()

        End Sub

        Public Overrides Sub ExerciseSetUpdate()
            ' called when the user has selected options and clicked refresh, but not generate, from the property window

            MyBase.ExerciseSetUpdate()

        End Sub

        ''' <summary>
        ''' Selection happens before concatenation, so NumberOfQuestions counts words taken from the
        ''' list and the concatenation mode is applied to that subset. The result replaces the
        ''' previous collection entirely.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            ' when a new generate is requested, the words are randomly selected from the database stream
            m_activeWords = GetActiveWords(NumberOfQuestions, Randomized)
            m_activeWords = PerformConcatenation(m_activeWords, Concatenate)

        End Sub

        ''' <summary>
        ''' Lays out a fresh grid of Columns by Rows, places the active words and records the
        ''' outcome on this activity.
        ''' </summary>
        Private Sub BuildTable()

            MyTable.Build(Columns, Rows)

            ' returns true if all words were placed
            MyTable.PlaceWords(m_activeWords, AllowDiagonal)

            ' A non-empty unplaced list raises the unplaced flag and is handed on for the warning;
            ' an empty one resets the flag to False.
            If MyTable.UnplacedWords.Count > 0 Then
                IsUnplacedWords = True
                SetUnplacedWords(MyTable.UnplacedWords)
            Else
                IsUnplacedWords = False
                MyTable.UnplacedWords.Clear()
            End If


            ' Marks placed words by index into m_activeWords, so the indexes from the table must
            ' follow the order in which the words were passed to PlaceWords.
            UpdatePlacedWords(MyTable.PlacedWordIndexes)

            'Check for bad words
            If BadWordCheck() > 0 Then ShowBadWordWarning = True

        End Sub

        ''' <summary>
        ''' The count is reset to zero on every call, so with the options inactive it reports 0 and
        ''' BuildTable leaves ShowBadWordWarning as it was; only a positive count sets that flag.
        ''' </summary>
        Private Function BadWordCheck() As Integer
            BadWordCount = 0
            If BadWordOptions.Active Then
                BadWordCount = MyTable.BadWordCheck()
            End If
            Return BadWordCount
        End Function

        Private Sub UpdatePlacedWords(ByVal placedWords As ArrayList)
            Dim wordIndex As Integer
            Dim i As Integer
            ' For an empty list cnt is -1 and the loop does not run; with indexes 0 and 2, only
            ' the first and third active words become placed.
            Dim cnt As Integer = placedWords.Count - 1

            For i = 0 To cnt
                wordIndex = CInt(placedWords(i))
                m_activeWords(wordIndex).IsPlaced = True
            Next
        End Sub

        Private Sub CreateItems()
            ' add the words and clues to the wordbank and cluesbank
            ' all of the words and clues are added to the banks in the original order
            ' just the placed values (first entries in list) are used

            Me.WordBankWords.Clear()
            Me.CluesBankClues.Clear()

            Dim myClue As String = String.Empty
            Dim myWord As WordItem

            ' Unplaced words are skipped, so the word bank and clues bank grow in step and entry n
            ' of each refers to the same word.
            For Each myWord In m_activeWords
                If myWord.IsPlaced Then
                    WordBankWords.Add(myWord.OriginalWord)
                    ' The clue text is chosen by the clues bank setting, so switching ClueSets
                    ' changes which of the three clues is listed for every word.
                    Select Case CluesBank.ClueSets
                        Case ClueSetEnumeration.Clues1
                            myClue = myWord.Clue1
                        Case ClueSetEnumeration.Clues2
                            myClue = myWord.Clue2
                        Case ClueSetEnumeration.Clues3
                            myClue = myWord.Clue3
                    End Select
                    ' A blank or whitespace clue becomes a single space instead of being dropped,
                    ' which keeps the clue list the same length as the word list.
                    If myClue.Trim = String.Empty Then myClue = " "
                    CluesBankClues.Add(myClue)
                End If
            Next

        End Sub

        Public Sub RefreshTable(ByVal columnWidth As Integer)

            ' Pushes the current appearance and maze options into the table together with the
            ' usable width, so its size is current before layout reads MyTable.Height.
            MyTable.Refresh(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, SquareSize, _
                    TextCase, KeylineWidth, GridLineColor, GridLineWidth, columnWidth)
        End Sub

        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            ' Each items AddToDisplayColumn method adds itself to the column, sets size and location, 
            ' and returns the height of the column

            Dim leftBorderWidth As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
            Dim rightBorderWidth As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth
            Dim innerColumnWidth As Integer = column.Width - leftBorderWidth - rightBorderWidth _
                    - (Appearance.Border.LineWidth * 2)

            RefreshTable(innerColumnWidth)

            Dim myElement As DisplayElement = Nothing
            Dim items As DisplayStack = Nothing

            Try

                myElement = New DisplayElement

                ' set a reference to the parent data element
                ' this allows the displayelement properties to be updated
                ' when the data element changes
                myElement.DataElementIndex = Index
                myElement.DataSectionIndex = column.SectionIndex

                myElement.Width = column.Width

                myElement.BackgroundColor = Appearance.MyBackgroundColor
                myElement.Padding = Appearance.Padding
                myElement.Border = Appearance.Border

                ' The stack starts at the left border offset and spans only the inner width, so
                ' the instructions and the table are laid out inside the padding and border.
                items = New DisplayStack(innerColumnWidth, leftBorderWidth)

                Instructions.AddToDisplayRow(items, Index, Numbering.MyFont, Numbering.MyColor)

                ' numbers, instructions, shadowboxes, answer are first and using numbering area
                MyTable.ElementIndex = Index
                MyTable.SectionIndex = column.SectionIndex
                ' Location is set on MyTable before it is cloned, so the copy placed in the stack
                ' carries this position. Later changes to MyTable do not reach that copy until
                ' layout runs again.
                MyTable.SetLocationLeft(items.CurrentLeft, items.Width)
                MyTable.SetLocationTop(items.CurrentTop)
                items.MyItems.Add(CType(MyTable.Clone, Item))
                ' Both the stack's running top and its total height grow by the table height, so
                ' anything added below starts after the maze.
                items.CurrentTop += MyTable.Height
                items.Height += MyTable.Height

                myElement.Height += items.Height
                myElement.DisplayStacks.Add(items)

                ' The clues bank is attached before the word bank, which sets their order inside
                ' the element.
                CluesBank.AddToDisplayElement(myElement)
                WordBank.AddToDisplayElement(myElement)

                ' Vertical padding and both border lines are added only after all content, so the
                ' element height covers the frame as well, and the column grows by that total.
                myElement.Height += (Appearance.Padding.Top + Appearance.Padding.Bottom + (Appearance.Border.LineWidth * 2))

                column.Height += myElement.Height
                column.Elements.Add(myElement)

            Finally

            End Try
        End Sub

        ''' <summary>
        ''' On OK, the words are picked again and the table and banks rebuilt from them. The return
        ''' value is True in every case.
        ''' </summary>
        Public Overrides Function EditBadWords() As Boolean
            ' bad word options is in finalproperties

            Using optionsForm As New ZallaLor.VocabularyWF5.Properties.Forms.FormBadWordOptions
                Dim result As DialogResult = optionsForm.ShowDialog()

                ' On cancel nothing is regenerated, and the current table and banks stay as they
                ' are.
                If result = DialogResult.OK Then
                    ExerciseSetGenerate()
                End If
            End Using

            Return True

        End Function

        ''' <summary>
        ''' Writes, in this order, the general properties, the active words, the table with its
        ''' placement and then the base class content, all inside one element; ReadElement reads
        ''' them back in the same order.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = m_activeWords.WriteXml(writer, "ActiveWords")
            ' note: use custom write/read methods
            ' mytable writes the word array (with geometry)
            writer = MyTable.WriteTable(writer)
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()

            Return writer

        End Function

        ''' <summary>
        ''' Saves only the general option values plus the base options, without the words or the
        ''' table that WriteElement also writes.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyBase.WriteOptions(writer)

            Return writer

        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

            If myIterator IsNot Nothing Then

                ' General properties must be read first, since the Columns and Rows they hold size
                ' the table that Build creates before ReadTable fills it.
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                m_activeWords.ReadXml(myIterator, "ActiveWords", "Wordlists.WordItem")

                ' build the table to clear out active words
                MyTable.Build(Columns, Rows)

                ' read the table word placement and correct answers
                MyTable.ReadTable(myIterator)

                MyBase.ReadElement(myIterator)

            End If

        End Sub

        ''' <summary>
        ''' Mirrors WriteOptions: only the general settings and the base options are read, so the
        ''' active words and the table are left as they are.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                MyBase.ReadOptions(myIterator)
            End If

        End Sub

        ''' <summary>
        ''' The memberwise copy shares every reference with this instance. CloneBase then handles
        ''' the base class members, and the table is cloned last so that changes to one maze's grid
        ''' do not show in the other.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim c As WordMaze

            ' first do a simple copy, getting all of the reference types
            c = CType(MyBase.MemberwiseClone, WordMaze)
            ' now clone the reference types that require clones
            c = CType(MyBase.CloneBase(c), WordMaze)
            c.MyTable = CType(MyTable.Clone, WordMazeTable)

            Return c

        End Function

#End Region

    End Class

End Namespace
