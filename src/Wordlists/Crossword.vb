' Models a crossword activity: it holds the activity's settings, builds the grid from the word
' list, and lays the grid, clues and word bank out on the page. GenerateNewData picks the active
' words and builds a TempCrosswordTable. It copies the result into MyTable and keeps the placed
' words in m_myCrosswords. CreateWordBank and CreateCluesBankItems then read those collections, so
' they must run after a build. A saved document keeps the active words, the table and both clue
' lists but not m_myCrosswords, so SetupAfterOpen rebuilds the banks from the loaded data without
' regenerating. AddToDisplayColumn calls RefreshTable, which regenerates the grid when a changed
' page height no longer leaves enough room for it.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Globalization

Namespace Wordlists
    Public Class Crossword
        Inherits WordlistActivity

        ''' <summary>
        ''' Words placed by the last build, each carrying its clue number (Index), Orientation, Clue
        ''' and a WordIndex into m_activeWords. GenerateNewData replaces it whole, and it is never
        ''' written to or read from XML.
        ''' </summary>
        Private m_myCrosswords As New ZallaLor.VocabularyWF5.MyCollections.TCollection(Of MyCrossword)
        ''' <summary>
        ''' Words chosen for the current build, after any concatenation. UpdateWordPlacement sets
        ''' their IsPlaced flags. They are saved as "ActiveWords", so the word bank can be rebuilt
        ''' after a file is opened.
        ''' </summary>
        Private m_activeWords As New ZallaLor.VocabularyWF5.MyCollections.TCollection(Of WordItem)

        ''' <summary>
        ''' Grid shown on the page. GenerateNewData fills it through Transfer, it is saved and
        ''' loaded with WriteTable and ReadTable, and AddToDisplayColumn places a clone of it in the
        ''' layout.
        ''' </summary>
        Private _myTable As New CrosswordTable
        Public Property MyTable() As CrosswordTable
            Get
                Return _myTable
            End Get
            Set(value As CrosswordTable)
                _myTable = value
            End Set
        End Property

        ''' <summary>
        ''' Formats the Across and Down clue lists. Its ClueSets go into the build, and Create is
        ''' given the two item lists below.
        ''' </summary>
        Private _crosswordCluesBank As New ZallaLor.VocabularyWF5.DocData.CrosswordCluesBank
        Public Property CrosswordCluesBank() As ZallaLor.VocabularyWF5.DocData.CrosswordCluesBank
            Get
                Return _crosswordCluesBank
            End Get
            Set(value As ZallaLor.VocabularyWF5.DocData.CrosswordCluesBank)
                _crosswordCluesBank = value
            End Set
        End Property

        ''' <summary>
        ''' Across list. Item 0 is a heading holding Headings.Across with no clue number, followed
        ''' by the across clues in ascending clue number.
        ''' </summary>
        Private _cluesBankItems1 As New ZallaLor.VocabularyWF5.MyCollections.TCollection(Of CrosswordCluesItem)
        Public ReadOnly Property CluesBankItems1() As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of CrosswordCluesItem)
            Get
                Return _cluesBankItems1
            End Get
        End Property

        ''' <summary>
        ''' Down list, built the same way: the Headings.Down heading first, then every clue whose
        ''' orientation is not "across".
        ''' </summary>
        Private _cluesBankItems2 As New ZallaLor.VocabularyWF5.MyCollections.TCollection(Of CrosswordCluesItem)
        Public ReadOnly Property CluesBankItems2() As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of CrosswordCluesItem)
            Get
                Return _cluesBankItems2
            End Get
        End Property

        ''' <summary>
        ''' When True, GenerateNewData passes the active words through PerformConcatenation before
        ''' building.
        ''' </summary>
        Private _concatenate As Boolean = True
        <Browsable(True), VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs("", "")>
        Public Property Concatenate() As Boolean
            Get
                Return _concatenate
            End Get
            Set(value As Boolean)
                _concatenate = value
            End Set
        End Property

        ''' <summary>
        ''' Square edge length used by the build and the table refresh. The grid validator limits
        ''' edits to 15 through 50.
        ''' </summary>
        Private _squareSize As Integer = 25
        <VisualHint.SmartPropertyGrid.PropertyValidator(GetType(VisualHint.SmartPropertyGrid.PropertyValidatorMinMax), 15, 50),
         Browsable(True)>
        Public Property SquareSize() As Integer
            Get
                Return _squareSize
            End Get
            Set(value As Integer)
                _squareSize = value
                ' Scales the activity font to 45% of the square size. CInt uses banker's rounding,
                ' so 25 gives 11.25 → 11, 15 gives 6.75 → 7, and 50 gives 22.5 → 22. Any
                ' assignment, including one made while reading a file, replaces Appearance.MyFont.
                Appearance.MyFont = New Font(Appearance.MyFont.Name, CInt(_squareSize * 0.45),
                                             Appearance.MyFont.Style)
            End Set
        End Property

        Private _squareColor As Color = Color.White
        <VisualHint.SmartPropertyGrid.ForceEditor(), Browsable(True), Editor(GetType(Properties.Editors.EditorColor),
                                                                             GetType(UITypeEditor))>
        Public Property SquareColor() As Color
            Get
                Return _squareColor
            End Get
            Set(value As Color)
                _squareColor = value
            End Set
        End Property

        ''' <summary>
        ''' Passed to TempCrosswordTable.Build to decide whether words with no crossing may still be
        ''' placed.
        ''' </summary>
        Private _allowUnconnected As Boolean = True
        <Browsable(True), VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs("", "")>
        Public Property AllowUnconnected() As Boolean
            Get
                Return _allowUnconnected
            End Get
            Set(value As Boolean)
                _allowUnconnected = value
            End Set
        End Property

        ''' <summary>
        ''' Passed to MyTable.Refresh. The three display names in the attribute become the three
        ''' radio buttons in the grid.
        ''' </summary>
        Private _textCase As Enumerations.TextCaseExtendedEnumeration = Enumerations.TextCaseExtendedEnumeration.
            Uppercase
        <Browsable(True), VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs(
            "Lowercase", "Uppercase", "Original Case")>
        Public Property TextCase() As Enumerations.TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(value As Enumerations.TextCaseExtendedEnumeration)
                _textCase = value
            End Set
        End Property

        Private _gridLineColor As Color = Color.Gray
        <VisualHint.SmartPropertyGrid.ForceEditor(), Browsable(True), Editor(GetType(Properties.Editors.EditorColor),
                                                                             GetType(UITypeEditor))>
        Property GridLineColor() As Color
            Get
                Return _gridLineColor
            End Get
            Set(value As Color)
                _gridLineColor = value
            End Set
        End Property

        Private _orphanedSquareColor As Color = Color.Silver
        <VisualHint.SmartPropertyGrid.ForceEditor(), Browsable(True),
         Editor(GetType(Properties.Editors.EditorColor), GetType(UITypeEditor))>
        Public Property OrphanedSquareColor() As Color
            Get
                Return _orphanedSquareColor
            End Get
            Set(value As Color)
                _orphanedSquareColor = value
            End Set
        End Property

        ''' <summary>
        ''' Text chosen through the crossword hints editor. It starts as "None", and ReadOptions
        ''' maps some older values back to "None".
        ''' </summary>
        Private _hints As String = "None"
        <Browsable(True), TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric)),
         Editor(GetType(Properties.Editors.EditorCrosswordHints), GetType(UITypeEditor))>
        Public Property Hints() As String
            Get
                Return _hints
            End Get
            Set(value As String)
                _hints = value
            End Set
        End Property

        Private _hintsColor As Color = Color.Black
        <VisualHint.SmartPropertyGrid.ForceEditor(), Browsable(True),
         Editor(GetType(Properties.Editors.EditorColor), GetType(UITypeEditor))>
        Public Property HintsColor() As Color
            Get
                Return _hintsColor
            End Get
            Set(value As Color)
                _hintsColor = value
            End Set
        End Property

        Private _numberingColor As Color = Color.Black
        <VisualHint.SmartPropertyGrid.ForceEditor(), Browsable(True),
         Editor(GetType(Properties.Editors.EditorColor), GetType(UITypeEditor))>
        Public Property NumberingColor() As Color
            Get
                Return _numberingColor
            End Get
            Set(value As Color)
                _numberingColor = value
            End Set
        End Property

        ''' <summary>
        ''' Text form of NumberingFont, shown in the grid row that opens the font dialog. Only the
        ''' NumberingFont setter keeps it in step.
        ''' </summary>
        Private _editNumberingFont As String = String.Empty
        Public Property EditNumberingFont() As String
            Get
                Return _editNumberingFont
            End Get
            Set(value As String)
                _editNumberingFont = value
            End Set
        End Property

        Private _numberingFont As Font
        <Browsable(True)>
        Public Property NumberingFont() As Font
            Get
                Return _numberingFont
            End Get
            Set(value As Font)
                _numberingFont = value
                If _numberingFont IsNot Nothing Then
                    ' Uses the invariant culture so the size always has a dot, for example "Arial,
                    ' 8.4, Regular".
                    EditNumberingFont = String.Format(CultureInfo.InvariantCulture, "{0}, {1}, {2}", _numberingFont.Name,
                                                      _numberingFont.Size, _numberingFont.Style)
                Else
                    EditNumberingFont = String.Empty
                End If
            End Set
        End Property

        ''' <summary>
        ''' Page height at the time of the last build. RefreshTable compares it with the workspace's
        ''' height to notice a page change.
        ''' </summary>
        Private _currentPageHeight As Integer
        <Browsable(True)>
        Public Property CurrentPageHeight() As Integer
            Get
                Return _currentPageHeight
            End Get
            Set(value As Integer)
                _currentPageHeight = value
            End Set
        End Property

        ''' <summary>
        ''' Fills the property grid with this activity's rows, in the order listed. Rows that change
        ''' the layout are tagged ActivityGenerate; rows that only change looks are tagged
        ''' DocumentRefresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim tmpEnumerator As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
            Dim currentEnumerator As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
            Dim categoryEnumerator As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

            ' Rows come after the common rows that GetInitialProperties adds, and they hang off
            ' the enumerator it returns.
            tmpEnumerator = GetInitialProperties(propGrid)
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 4, "Number of Words", Me, "NumberOfQuestions",
                                                        "")
            currentEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            currentEnumerator.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 2, "Show Unplaced Word Warning", Me,
                                                        "ShowUnplacedWordWarning", "")
            currentEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentEnumerator.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook()
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator.Property.Comment =
                "Determine whether a warning will be shown when there are unplaced words."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 2, "Concatenate", Me, "Concatenate", "")
            currentEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentEnumerator.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook()
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            currentEnumerator.Property.Comment =
                "Determine whether compound, hyphenated, and punctuated words or phrases are concatenated."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 4, "Square Size", Me, "SquareSize", "")
            currentEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            currentEnumerator.Property.Comment =
                "Specify the size of the crossword squares in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Activity fonts will be automatically adjusted for best fit. Range 15 to 50."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 1, "Square Background Color", Me, "SquareColor",
                                                        "")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator.Property.Comment =
                "Specify the color used for the background of the crossword squares. Press the ellipsis button to display the color selection dialog."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 2, "Allow Unconnected", Me, "AllowUnconnected",
                                                        "")
            currentEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentEnumerator.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook()
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            currentEnumerator.Property.Comment =
                "Allows words that cannot be connected to other words to be placed in crossword with no connection."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 3, "Text Case", Me, "TextCase", "")
            currentEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            currentEnumerator.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook()
            ' Gives the row one line per displayed value, which is three for TextCase, so each
            ' radio button sits on its own line.
            currentEnumerator.Property.HeightMultiplier = currentEnumerator.Property.Value.GetDisplayedValues().
                Length
            currentEnumerator.Property.Comment = "Specify the case the activity text is displayed in."
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 1, "Line Color", Me, "GridLineColor", "")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator.Property.Comment =
                "Specify the color used to display the boxes around the words. Press the ellipsis button to display the color selection dialog."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 1, "Orphaned Square Color", Me,
                                                        "OrphanedSquareColor", "")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator.Property.Comment =
                "Specify the color used for single enclosed blank squares. Press the ellipsis button to display the color selection dialog."
            ' This id is the one EditItem checks, so pressing this row's button opens
            ' EditMyNumberingFont.
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, Enumerations.PropertyIdEnumeration.ButtonEditNumberingFont, "Numbering Font", Me, "EditNumberingFont",
                                                        "")
            currentEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator.Property.Comment =
                "The font used to display the crossword numbering. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 1, "Numbering Color", Me, "NumberingColor", "")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator.Property.Comment =
                "Specify the color used to display the crossword numbering. Press the ellipsis button to display the color selection dialog."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 1, "Hints", Me, "Hints", "")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator.Property.Comment = "Add or clear hints."
            currentEnumerator = propGrid.AppendProperty(tmpEnumerator, 1, "Hints Color", Me, "HintsColor", "")
            currentEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            currentEnumerator.Property.Comment =
                "Specify the color used to display the hints. Press the ellipsis button to display the color selection dialog."

            ' The appearance, instructions, word bank and clue bank each add their own rows after
            ' the activity's rows.
            Appearance.GetProperties(propGrid)
            Instructions.GetProperties(propGrid)
            WordBank.GetProperties(propGrid)
            CrosswordCluesBank.GetProperties(propGrid)
        End Sub

        Public Sub New()
            ElementName = "Wordlists.Crossword"
            Name = "Crossword"
            Instructions.MyText = "Using the Across and Down clues, write the correct words in the numbered grid below."
            ' Numbering uses 60% of the activity font size, so a 14-point font gives 8.4 points.
            ' Assigning through the property also sets EditNumberingFont.
            NumberingFont = New Font(Appearance.MyFont.Name, CSng(Appearance.MyFont.Size * 0.6),
                                     Appearance.MyFont.Style)
            NumberingColor = Appearance.MyColor
            HasCrosswordCluesBank = True
            HasWordBank = True
            HasSubNumbering = False
            NumberOfQuestions = 10
        End Sub

        ''' <summary>
        ''' The order matters. The build must come first, because the word bank reads IsPlaced flags
        ''' and the clue items read m_myCrosswords.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateWordBank()
            CreateCluesBankItems()
            CrosswordCluesBank.Create(CluesBankItems1, CluesBankItems2)
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' Rebuilds the banks from the active words and clue items restored by ReadElement, without
        ''' building a new grid.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            CreateWordBank()
            CrosswordCluesBank.Create(CluesBankItems1, CluesBankItems2)
            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' Only the clue bank's formatting is refreshed here; the rest is left to the base class.
        ''' </summary>
        Public Overrides Sub Refresh()
            CrosswordCluesBank.RefreshFormat()
            MyBase.Refresh()
        End Sub

        Public Overrides Sub GenerateNewData()
            ' Recorded so RefreshTable can tell later whether the page height has changed since
            ' this build.
            CurrentPageHeight = FormWorkspace.CurrentPageHeight
            m_activeWords = GetActiveWords(NumberOfQuestions, True)
            If Concatenate Then m_activeWords = PerformConcatenation(m_activeWords)
            ' Measures the instructions at the width left between the left and right padding, so
            ' the build can leave room for them above the grid.
            Dim instructionsHeight As Integer = StringUtilities.GetInstructionsHeight(Instructions.MyText,
                                                                                     Instructions.MyFont,
                                                                                     FormWorkspace.CurrentPageWidth -
                                                                                     Appearance.Padding.Left -
                                                                                     Appearance.Padding.Right,
                                                                                     Instructions.Spacing)
            Dim myTemp As New TempCrosswordTable
            ' The build gets the total vertical and horizontal padding and the clue sets. Both
            ' results below come from this one temporary table.
            myTemp.Build(m_activeWords, AllowUnconnected, SquareSize, instructionsHeight,
                         Appearance.Padding.Top + Appearance.Padding.Bottom,
                         Appearance.Padding.Left + Appearance.Padding.Right, CrosswordCluesBank.ClueSets)
            m_myCrosswords = myTemp.MyCrosswords
            MyTable.Transfer(myTemp)

            ' The unplaced-word list is rebuilt from scratch on every build, and IsUnplacedWords
            ' is True only when at least one word did not fit.
            UnplacedWords.Clear()
            If myTemp.UnplacedWords.Count > 0 Then
                IsUnplacedWords = True
                For i As Integer = 0 To myTemp.UnplacedWords.Count - 1
                    UnplacedWords.Add(myTemp.UnplacedWords(i).Word)
                Next
            Else
                IsUnplacedWords = False
            End If

            UpdateWordPlacement()
        End Sub

        ''' <summary>
        ''' Marks each placed word as placed. WordIndex is a zero-based position in m_activeWords,
        ''' so it must refer to the same collection that was passed to Build.
        ''' </summary>
        Private Sub UpdateWordPlacement()
            Dim index As Integer
            For i As Integer = 0 To m_myCrosswords.Count - 1
                index = m_myCrosswords(i).WordIndex
                m_activeWords(index).IsPlaced = True
            Next
        End Sub

        ''' <summary>
        ''' Lists the OriginalWord of each placed word in active-word order, rather than the form
        ''' written into the grid.
        ''' </summary>
        Private Sub CreateWordBank()
            WordBankWords.Clear()
            For i As Integer = 0 To m_activeWords.Count - 1
                If m_activeWords(i).IsPlaced Then
                    WordBankWords.Add(m_activeWords(i).OriginalWord)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Rebuilds both clue lists with their headings. The outer loop walks clue numbers 1
        ''' through the number of placed words, and the inner loop scans every placed word for that
        ''' number. This yields lists in ascending order, and a number that starts both an across
        ''' and a down word appears once in each list. For example, 1 across, 1 down and 2 down give
        ''' Across: heading, 1 and Down: heading, 1, 2.
        ''' </summary>
        Private Sub CreateCluesBankItems()
            Dim tempItem As CrosswordCluesItem = Nothing
            Try
                CluesBankItems1.Clear()
                CluesBankItems2.Clear()
                tempItem = New CrosswordCluesItem
                tempItem.Clue = CrosswordCluesBank.Headings.Across
                CluesBankItems1.Add(tempItem)
                tempItem = New CrosswordCluesItem
                tempItem.Clue = CrosswordCluesBank.Headings.Down
                CluesBankItems2.Add(tempItem)
                For i As Integer = 0 To m_myCrosswords.Count - 1
                    For Each myCrossword As MyCrossword In m_myCrosswords
                        If myCrossword.Index = i + 1 Then
                            tempItem = New CrosswordCluesItem
                            tempItem.Clue = myCrossword.Clue
                            tempItem.ClueNumber = CStr(myCrossword.Index)
                            ' Only the exact lowercase text "across" goes to list 1; every other
                            ' orientation goes to the Down list.
                            If myCrossword.Orientation = "across" Then
                                CluesBankItems1.Add(tempItem)
                            Else
                                CluesBankItems2.Add(tempItem)
                            End If
                        End If
                    Next
                Next i
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Refreshes the table's formatting for the given column width, and regenerates the grid
        ''' first when needed.
        ''' </summary>
        Public Sub RefreshTable(columnWidth As Integer)
            ' Regenerates only when the page height has changed and the new height is under the
            ' table height plus 100. With a 600-high table, a change to 650 rebuilds the grid,
            ' while a change to 800 only records the new height.
            If CurrentPageHeight <> FormWorkspace.CurrentPageHeight Then
                CurrentPageHeight = FormWorkspace.CurrentPageHeight
                If CurrentPageHeight < MyTable.Height + 100 Then
                    GenerateNewData()
                    ' After regeneration, rebuilds the word bank, the WordBank display and both
                    ' clue lists, because all of them come from the new build.
                    CreateWordBank()
                    WordBank.Create(WordBankWords)
                    CreateCluesBankItems()
                    CrosswordCluesBank.Create(CluesBankItems1, CluesBankItems2)
                End If
            End If
            ' Always applied, with or without regeneration, so formatting changes reach the table.
            MyTable.Refresh(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, columnWidth, SquareSize,
                            TextCase, GridLineColor, OrphanedSquareColor, Appearance.MyBackgroundColor,
                            Hints, HintsColor, NumberingColor, NumberingFont, SquareColor)
        End Sub

        ''' <summary>
        ''' When the change covers clues, the clue font and the heading font both get the new font;
        ''' other targets are left to the base class.
        ''' </summary>
        Public Overrides Sub ApplyGlobalFontChange(applyChangeTo As Structures.ApplyFormatChange, newFont As Font)
            If applyChangeTo.Clues Then
                CrosswordCluesBank.MyFont = newFont
                CrosswordCluesBank.Headings.MyFont = newFont
            End If
            MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
        End Sub

        Public Overrides Sub ApplyGlobalFontColorChange(applyChangeTo As Structures.ApplyFormatChange,
                                                        newColor As Color)
            If applyChangeTo.Clues Then
                CrosswordCluesBank.MyColor = newColor
                CrosswordCluesBank.Headings.MyColor = newColor
            End If
            MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
        End Sub

        ''' <summary>
        ''' Adds the activity's data and layout to the passed column. </summary>
        ''' <param name="column">The column to add to.</param>
        Friend Overrides Sub AddToDisplayColumn(column As DisplayColumn)
            ' The offset on each side is padding plus border width. The table width also loses two
            ' more border widths: a 700 column with padding 10 and 10 and border 2 gives 700 − 12
            ' − 12 − 4 = 672.
            Dim leftRightBorder As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
            Dim rightBoarder As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth
            Dim tableWidth As Integer = column.Width - leftRightBorder - rightBoarder - ((Appearance.Border.LineWidth)*2)


            ' Runs before layout so MyTable.Height reflects any regeneration or refresh.
            RefreshTable(tableWidth)

            Dim tmpDisplayElement As DisplayElement = Nothing
            Dim tmpDisplayStack As DisplayStack = Nothing
            Try
                tmpDisplayElement = New DisplayElement()
                tmpDisplayElement.DataElementIndex = Me.Index
                tmpDisplayElement.DataSectionIndex = column.SectionIndex
                tmpDisplayElement.Width = column.Width
                tmpDisplayElement.BackgroundColor = Appearance.MyBackgroundColor
                tmpDisplayElement.Padding = Appearance.Padding
                tmpDisplayElement.Border = Appearance.Border
                ' The stack spans the table width and starts at the left offset. The instructions
                ' are added first, and the table sits at the stack's current position after them.
                tmpDisplayStack = New DisplayStack(tableWidth, leftRightBorder)
                Instructions.AddToDisplayRow(tmpDisplayStack, Index, Numbering.MyFont, Numbering.MyColor)
                MyTable.ElementIndex = Index
                MyTable.SectionIndex = column.SectionIndex
                MyTable.SetLocationLeft(tmpDisplayStack.CurrentLeft, tmpDisplayStack.Width)
                MyTable.SetLocationTop(tmpDisplayStack.CurrentTop)
                ' The layout gets the object returned by Clone, not MyTable itself. The stack's
                ' top and height then grow by the table height.
                tmpDisplayStack.MyItems.Add(CType(MyTable.Clone(), Items.Item))
                tmpDisplayStack.CurrentTop += MyTable.Height
                tmpDisplayStack.Height += MyTable.Height
                tmpDisplayElement.Height += tmpDisplayStack.Height
                tmpDisplayElement.DisplayStacks.Add(tmpDisplayStack)
                ' The clue bank is added only when at least one of the Across and Down lists is
                ' shown.
                If CrosswordCluesBank.HideAcross = False OrElse CrosswordCluesBank.HideDown = False Then
                    CrosswordCluesBank.AddToDisplayElement(tmpDisplayElement)
                End If
                WordBank.AddToDisplayElement(tmpDisplayElement)
                ' The element height is the sum of the stack, clue bank and word bank heights plus
                ' top and bottom padding and two border widths; the column then grows by that
                ' total.
                tmpDisplayElement.Height += Appearance.Padding.Top + Appearance.Padding.Bottom +
                                            ((Appearance.Border.LineWidth)*2)
                column.Height += tmpDisplayElement.Height
                column.Elements.Add(tmpDisplayElement)
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Routes the three font buttons to their dialogs and passes any other id to the base
        ''' class. The result is True only when the user confirmed a change.
        ''' </summary>
        Public Overrides Function EditItem(propertyId As Enumerations.PropertyIdEnumeration) As Boolean
            Select Case propertyId
                Case Enumerations.PropertyIdEnumeration.ButtonEditCluesFont
                    Return EditMyCluesFont()
                Case Enumerations.PropertyIdEnumeration.ButtonEditFont2
                    Return EditMyCluesHeadingFont()
                Case Enumerations.PropertyIdEnumeration.ButtonEditNumberingFont
                    Return EditMyNumberingFont()
                Case Else
                    Return MyBase.EditItem(propertyId)
            End Select
        End Function


        ''' <summary>
        ''' The dialog edits a clone, so Cancel leaves the font untouched. Assigning the result
        ''' through NumberingFont also updates EditNumberingFont.
        ''' </summary>
        Private Function EditMyNumberingFont() As Boolean
            Using dlg As New FormFontDialog()
                dlg.HideColorOption = True
                dlg.MyFont = CType(NumberingFont.Clone, System.Drawing.Font)
                If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    NumberingFont = CType(dlg.MyFont.Clone, System.Drawing.Font)
                    Return True
                End If
                Return False
            End Using
        End Function

        Private Function EditMyCluesFont() As Boolean
            Using dlg As New FormFontDialog()
                dlg.HideColorOption = True
                dlg.MyFont = CType(CrosswordCluesBank.MyFont.Clone, System.Drawing.Font)
                If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    CrosswordCluesBank.MyFont = CType(dlg.MyFont.Clone, System.Drawing.Font)
                    Return True
                End If
                Return False
            End Using
        End Function

        Private Function EditMyCluesHeadingFont() As Boolean
            Using dlg As New FormFontDialog()
                dlg.HideColorOption = True
                dlg.MyFont = CType(CrosswordCluesBank.Headings.MyFont.Clone, System.Drawing.Font)
                If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    CrosswordCluesBank.Headings.MyFont = CType(dlg.MyFont.Clone, System.Drawing.Font)
                    Return True
                End If
                Return False
            End Using
        End Function

        ''' <summary>
        ''' Writes the settings, active words, table, both clue lists and clue bank options, then
        ''' the base data, in the order that ReadElement reads them back.
        ''' </summary>
        Friend Overrides Function WriteElement(writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = m_activeWords.WriteXml(writer, "ActiveWords")
            writer = MyTable.WriteTable(writer)
            writer = CluesBankItems1.WriteXml(writer, "ClueItems1")
            writer = CluesBankItems2.WriteXml(writer, "ClueItems2")
            writer = CrosswordCluesBank.WriteOptionsXml(writer)
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Saves only settings and clue bank options, with no generated words, table or clues.
        ''' </summary>
        Public Overrides Function WriteOptions(writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = CrosswordCluesBank.WriteOptionsXml(writer)
            writer = MyBase.WriteOptions(writer)
            Return writer
        End Function

        ''' <summary>
        ''' A missing iterator leaves the activity unchanged. The clue bank reads from a clone of
        ''' the iterator, so its navigation does not move the iterator that the base class reads
        ''' next.
        ''' </summary>
        Public Overrides Sub ReadElement(myIterator As Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            m_activeWords.ReadXml(myIterator, "ActiveWords", "Wordlists.WordItem")
            MyTable.ReadTable(myIterator)
            CluesBankItems1.ReadXml(myIterator, "ClueItems1", "Wordlists.CrosswordCluesItem")
            CluesBankItems2.ReadXml(myIterator, "ClueItems2", "Wordlists.CrosswordCluesItem")
            CrosswordCluesBank.ReadOptionsXml(myIterator.Clone)
            MyBase.ReadElement(myIterator)
        End Sub

        Public Overrides Sub ReadOptions(myIterator As Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            CrosswordCluesBank.ReadOptionsXml(myIterator.Clone)

            'handle pre version 3.1.8.12 file compatibility
            MyBase.ReadOptions(myIterator)
            ' A Hints value that is a single digit from 0 to 7 becomes "None"; any other text is
            ' kept as read.
            Select Case Hints
                Case "0", "1", "2", "3", "4", "5", "6", "7"
                    Hints = "None"
            End Select
        End Sub

        Public Overrides Function Clone() As Object
            ' MemberwiseClone shares references. The table, clue bank and clue lists are copied
            ' here; the word collections are replaced, not refilled, on each build.
            Dim my As Crossword = CType(MemberwiseClone(), Crossword)
            my._cluesBankItems1 = CType(CluesBankItems1.Clone, TCollection(Of CrosswordCluesItem))
            my._cluesBankItems2 = CType(CluesBankItems2.Clone, TCollection(Of CrosswordCluesItem))
            my.MyTable = CType(MyTable.Clone, CrosswordTable)
            my.CrosswordCluesBank = CType(CrosswordCluesBank.Clone, DocData.CrosswordCluesBank)
            ' CloneBase completes the copy for the base-class members and returns the finished
            ' clone.
            my = CType(CloneBase(my), Crossword)
            Return my
        End Function

    End Class

End Namespace
