' Builds a multiple-choice spelling activity. Each active word becomes a value set: its Choices
' string lists the word and its misspellings under shuffled letters, its Answer is the letter of
' the unchanged word, and it carries an optional clue. ExerciseSetGenerate runs GenerateNewData,
' CreateExercises and CreateStructure in that order. After a file is read, SetupAfterOpen rebuilds
' exercises and structure from the stored value sets instead of generating new ones.
' RefreshStructure gives every SpellingChallengeExercise its fonts and colors before measuring it,
' and AdjustQuestionsToFitColumnWidth later fits the exercises to a column. WriteElement and
' ReadElement persist options and value sets under matching section names.
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.Exercises
Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Wordlists.SpellingChallengeValueSet
Imports System.Drawing.Design
Imports System.Xml
Imports System.Globalization
Imports ZallaLor.VocabularyWF5.Properties.Editors

Namespace Wordlists

#Region " Spelling Challenge Class "

    Public Class SpellingChallenge : Inherits WordlistActivity

#Region " Variables "

        ''' <summary>Collection of value sets for questions of this activity.</summary>
        Private _valueSets As New TCollection(Of SpellingChallengeValueSet)

        ''' <summary>Number of choices.</summary>
        Private _numberOfChoices As Integer = 4
        ''' <summary>Set of clues to use.</summary>
        Private _clueSets As ClueSet2Enumeration = ClueSet2Enumeration.Clues1
        ''' <summary>Text Case.</summary>
        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
        ''' <summary>Lettering Case.</summary>
        Private _letteringCase As TextCaseEnumeration = TextCaseEnumeration.Uppercase

        ''' <summary>Font - text string.</summary>
        Private _editCluesFont As String = String.Empty
        ''' <summary>Font.</summary>
        Private _cluesFont As Font
        ''' <summary>Color.</summary>
        Private _cluesColor As Color = Color.Black

        ''' <summary>Bad Words.</summary>
        Private _badWordOptions As New BadWordCheckProperties()

#End Region

#Region " Properties "

        ''' <summary>Hide to disable base functionality.</summary>
        Public Shadows ReadOnly Property ValueSets() As TCollection(Of SpellingChallengeValueSet)
            Get
                ' Shadows the base ValueSets so callers get a collection typed to
                ' SpellingChallengeValueSet. There is no setter, and apart from its initializer
                ' only Clone replaces the field.
                Return _valueSets
            End Get
        End Property

        ''' <summary>
        ''' The setter stores any value; the 2 to 6 range comes only from the validator attribute in
        ''' the grid. GenerateNewData depends on that limit, since it has six letters and six
        ''' candidate words to hand out.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 2, 6)> _
        Public Property NumberOfChoices() As Integer
            Get
                Return _numberOfChoices
            End Get
            Set(ByVal value As Integer)
                _numberOfChoices = value
            End Set
        End Property

        <Browsable(True), PropertyValueDisplayedAs("None", "Clues 1", "Clues 2", "Clues 3")> _
        Public Property ClueSets() As ClueSet2Enumeration
            Get
                Return _clueSets
            End Get
            Set(ByVal value As ClueSet2Enumeration)
                _clueSets = value
            End Set
        End Property

        ''' <summary>
        ''' TextCase is applied to every choice word through StringUtilities.ChangeTextCase, while
        ''' LetteringCase below only sets the case of the letter labels.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("Lowercase", "Uppercase", "Original Case")> _
        Public Property TextCase() As TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(ByVal value As TextCaseExtendedEnumeration)
                _textCase = value
            End Set
        End Property

        <Browsable(True), PropertyValueDisplayedAs("Lowercase", "Uppercase")> _
        Public Property LetteringCase() As TextCaseEnumeration
            Get
                Return _letteringCase
            End Get
            Set(ByVal value As TextCaseEnumeration)
                _letteringCase = value
            End Set
        End Property

        ''' <summary>Text string.</summary>
        Public Property EditCluesFont() As String
            Get
                ' Display text only. The CluesFont setter rewrites it, and it is what the Clues
                ' Font grid row shows; the font itself is edited through EditItem, not through
                ' this setter.
                Return _editCluesFont
            End Get
            Set(ByVal value As String)
                _editCluesFont = value
            End Set
        End Property


        ''' <summary>Clues Font.</summary>
        <Browsable(True)> _
        Public Property CluesFont() As Font
            Get
                Return _cluesFont
            End Get
            Set(ByVal value As Font)
                _cluesFont = value
                'also, update display property
                If _cluesFont IsNot Nothing Then
                    ' Uses invariant culture, so a 10.5-point bold font reads "name, 10.5, Bold"
                    ' whatever the user's locale. A Nothing font leaves the text empty.
                    EditCluesFont = String.Format(CultureInfo.InvariantCulture, _
                                                   "{0}, {1}, {2}", _
                                                   _cluesFont.Name, _
                                                   _cluesFont.Size, _
                                                   _cluesFont.Style)
                Else
                    EditCluesFont = String.Empty
                End If
            End Set
        End Property

        <Browsable(True), _
        ForceEditor(), _
        Editor(GetType(EditorColor), GetType(UITypeEditor))> _
        Public Property CluesColor() As Color
            Get
                Return _cluesColor
            End Get
            Set(ByVal Value As Color)
                _cluesColor = Value
            End Set
        End Property

        ''' <summary>Bad Words.</summary>
        Public Property BadWordOptions() As BadWordCheckProperties
            Get
                Return _badWordOptions
            End Get
            Set(ByVal Value As BadWordCheckProperties)
                _badWordOptions = Value
            End Set
        End Property

#End Region

#Region " Overriden Functions "

        ''' <summary>Shows the Browser.</summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)

            If propGrid Is Nothing Then
                Throw New System.ArgumentNullException("propGrid")
            End If

            ' The activity's own rows go between GetInitialProperties and GetFinalProperties. Each
            ' AppendProperty binds a row to a property of Me by its name as a string, so renaming
            ' a property means changing that string here too.
            Dim mainEnum As PropertyEnumerator = GetInitialProperties(propGrid)
            Dim subEnum As PropertyEnumerator = Nothing
            Dim lastEnum As PropertyEnumerator = Nothing

            'general
            subEnum = propGrid.AppendProperty(mainEnum, 4, "Number of Words", Me, "NumberOfQuestions", "")
            subEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            subEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            subEnum.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

            subEnum = propGrid.AppendProperty(mainEnum, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
            subEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            subEnum.Property.Value.Look = New PropertyCheckboxLook()
            subEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            subEnum.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

            subEnum = propGrid.AppendProperty(mainEnum, 2, "Randomized", Me, "Randomized", "")
            subEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            subEnum.Property.Value.Look = New PropertyCheckboxLook()
            subEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            subEnum.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

            subEnum = propGrid.AppendProperty(mainEnum, 3, "Clue Set", Me, "ClueSets", "")
            subEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            subEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook()
            ' HeightMultiplier equals the number of displayed values so each radio button gets its
            ' own row; for Clue Set that is the four labels from the PropertyValueDisplayedAs
            ' attribute.
            subEnum.Property.HeightMultiplier = subEnum.Property.Value.GetDisplayedValues.Length
            subEnum.Property.Comment = "Specify the set of clues to use in the activity."
            subEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate

            ' This row binds to the text EditCluesFont, not to the Font itself. Its id
            ' ButtonEditFont2 is what EditItem matches to open the font dialog.
            subEnum = propGrid.AppendProperty(mainEnum, PropertyIdEnumeration.ButtonEditFont2, "Clues Font", Me, "EditCluesFont", "")
            subEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            subEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            subEnum.Property.Comment = "The font used to display the clues text. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            subEnum = propGrid.AppendProperty(mainEnum, 1, "Clues Color", Me, "CluesColor", "")
            subEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            subEnum.Property.Comment = "The color used to display the clues text. Press the ellipsis button to display the color selection dialog."

            'choices
            subEnum = propGrid.AppendSubCategory(mainEnum, 1, "Choices")

            ' These rows sit under the Choices subcategory, so subEnum is their parent and
            ' lastEnum holds each new row.
            lastEnum = propGrid.AppendProperty(subEnum, 4, "Number of Choices", Me, "NumberOfChoices", "")
            lastEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            lastEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            lastEnum.Property.Comment = "Set the number of choices for each item. Range is 2 to 6."

            lastEnum = propGrid.AppendProperty(subEnum, 3, "Choices Case", Me, "TextCase", "")
            lastEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            lastEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook()
            lastEnum.Property.HeightMultiplier = lastEnum.Property.Value.GetDisplayedValues.Length
            lastEnum.Property.Comment = "Specify the case the choices text is displayed in."
            lastEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate

            lastEnum = propGrid.AppendProperty(subEnum, 3, "Lettering Case", Me, "LetteringCase", "")
            lastEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            lastEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook()
            lastEnum.Property.HeightMultiplier = lastEnum.Property.Value.GetDisplayedValues.Length
            lastEnum.Property.Comment = "Specify the case the lettering is displayed in."
            lastEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate

            ' The bad-word options append their own rows before the base class closes the grid.
            BadWordOptions.GetProperties(propGrid)

            GetFinalProperties(propGrid)

        End Sub

#End Region

#Region " Constructors "

        ''' <summary>Primary Constructor.</summary>
        Public Sub New()
            MyBase.New()

            ' ElementName is also the XML element tag that WriteElement opens, so changing it
            ' changes what is written to files.
            ElementName = "Wordlists.SpellingChallenge"
            Name = "Spelling Challenge"

            Appearance.HasVerticalSpacing = True

            Instructions.MyText = "For each question below a number of similar words appear, but only one is spelled correctly and matches the clue that is provided. Write the letter of the correctly spelled word in the space by the question number."
            Appearance.HasAnswerLines = True

            ' Clones the application default so later edits to this activity's font do not alter
            ' the shared settings object. Assigning through CluesFont also fills EditCluesFont.
            CluesFont = CType(My.Forms.FormWorkspace.AppSettings.DefaultCluesFont.Clone(), Font)
            CluesColor = My.Forms.FormWorkspace.AppSettings.DefaultCluesColor

        End Sub

#End Region

#Region " Generate Data Functions "

        ''' <summary>Generate random value sets.</summary>
        Public Overrides Sub ExerciseSetGenerate()

            'go through all questions
            GenerateNewData()
            ' Order matters: CreateExercises builds one item per value set made by
            ' GenerateNewData, and CreateStructure needs those items to exist. The base call comes
            ' last.
            CreateExercises()
            CreateStructure()

            MyBase.ExerciseSetGenerate()

        End Sub

        ''' <summary>Once loaded from file, set up values.</summary>
        Public Overrides Sub SetupAfterOpen()

            ' Value sets are already filled when the file is loaded, so no new data is generated.
            ' Exercises and structure are rebuilt from them, and RefreshStructure applies fonts
            ' and sizes before the base setup runs.
            CreateExercises()
            CreateStructure()
            RefreshStructure()

            MyBase.SetupAfterOpen()

        End Sub

        ''' <summary>Allows refreshing of document.</summary>
        Public Overrides Sub Refresh()

            ' The base refresh runs first; then every exercise gets the current fonts, colors and
            ' dimensions.
            MyBase.Refresh()

            'refresh structure
            RefreshStructure()

        End Sub

        ''' <summary>Update Value Sets.</summary>
        Public Overrides Sub ExerciseSetUpdate()

            'do all the work
            MyBase.ExerciseSetUpdate()

        End Sub

        ''' <summary>Generate randomized words.</summary>
        Public Overrides Sub GenerateNewData()

            'create variables
            Dim words As TCollection(Of WordItem) = Nothing
            Dim activeWords As Integer = Nothing
            Dim alphabet As String = Nothing

            Dim activeWordsList As ArrayList = Nothing
            Dim valueSet As SpellingChallengeValueSet = Nothing

            'format
            Dim wordCorrect As String() = Nothing
            Dim word1 As String() = Nothing
            Dim word2 As String() = Nothing
            Dim word3 As String() = Nothing
            Dim word4 As String() = Nothing

            Dim choiceNumbers As TCollection(Of Integer) = Nothing

            'get active words randomized
            words = GetActiveWords(NumberOfQuestions, Randomized)

            'get number of items
            activeWords = words.Count

            'create a list of the active words so we can populate arrays
            activeWordsList = New ArrayList()
            ' ReDim with upper bound activeWords gives activeWords + 1 slots (indexes 0 to
            ' activeWords). Only 0 to activeWords - 1 are filled below, one per word.
            ReDim wordCorrect(activeWords)
            ReDim word1(activeWords)
            ReDim word2(activeWords)
            ReDim word3(activeWords)
            ReDim word4(activeWords)

            ' Only the word text is kept. Position i here matches position i in words, which the
            ' later loops rely on to pair choices with clues.
            For i As Integer = 0 To words.Count - 1
                activeWordsList.Add(words(i).Word)
            Next

            'for all words, create misspellings
            Dim word As String = String.Empty
            Dim misspelled(4) As String
            For i As Integer = 0 To activeWordsList.Count - 1

                ' Words that are blank after trimming are skipped, leaving their slots in all five
                ' arrays as Nothing. The untrimmed text is still what appears as the unchanged
                ' word in the choices.
                word = CStr(activeWordsList(i)).Trim
                If word Is Nothing Then
                    Continue For
                ElseIf word = String.Empty Then
                    Continue For
                End If

                ' Asks for five variants. Element 0 goes into wordCorrect despite its name, and
                ' the unchanged word is added separately as candidate 0 in the choice loop, giving
                ' up to six candidates per word.
                misspelled = SpellingUtilities.GetMisspellings(word, 5)
                wordCorrect(i) = misspelled(0)
                word1(i) = misspelled(1)
                word2(i) = misspelled(2)
                word3(i) = misspelled(3)
                word4(i) = misspelled(4)

            Next 'For i As Integer = 0 To activeWordsList.Count - 1

            'create formatted words array
            Dim formattedWords(6) As String
            ' formattedWords has seven slots (0 to 6) and is reused across questions. Only 0 to
            ' NumberOfChoices - 1 are written, so higher slots stay Nothing and add nothing when
            ' the six are joined.
            Dim formattedAnswers(activeWords) As String
            Dim formattedCorrect(activeWords) As String

            'create a string holding possible choices
            alphabet = StringUtilities.GetSubsetOfAlphabet(6, LetteringCase)

            'how many choices do we want to display?
            Dim choices As String = String.Empty
            ' Loops over words.Count again, so index i lines up with activeWordsList and the
            ' arrays filled above.
            For i As Integer = 0 To words.Count - 1

                'get random set
                choiceNumbers = Utilities.GetRandomizedIntegers(NumberOfChoices)
                ' choiceNumbers(j) picks which candidate sits behind letter j. With
                ' NumberOfChoices = 4 and choiceNumbers {2, 0, 3, 1}, the string becomes "A.
                ' word1", "   B. unchanged word", "   C. word2", "   D. wordCorrect", joined, and
                ' the answer is B.
                For j As Integer = 0 To NumberOfChoices - 1

                    'extra spacing at front
                    If j = 0 Then
                        ' The first choice gets no leading gap; each later one is preceded by
                        ' three spaces.
                        choices = String.Empty
                    Else
                        choices = "   "
                    End If

                    'if random number says to display even word, then write first
                    Select Case choiceNumbers(j)

                        ' Case 0 is the only case that records an answer: the letter shown beside
                        ' the unchanged word.
                        Case 0
                            'format - (spaces)(Answer). (display letter) ... (text)
                            formattedWords(j) = String.Format("{0}{1}. {2}", _
                                                               choices, alphabet.Substring(j, 1), StringUtilities.ChangeTextCase(CStr(activeWordsList(i)), TextCase))
                            formattedCorrect(i) = alphabet.Substring(j, 1)

                        Case 1
                            formattedWords(j) = String.Format("{0}{1}. {2}", _
                                                               choices, alphabet.Substring(j, 1), StringUtilities.ChangeTextCase(wordCorrect(i), TextCase))

                        Case 2
                            formattedWords(j) = String.Format("{0}{1}. {2}", _
                                                               choices, alphabet.Substring(j, 1), StringUtilities.ChangeTextCase(word1(i), TextCase))

                        Case 3
                            formattedWords(j) = String.Format("{0}{1}. {2}", _
                                                               choices, alphabet.Substring(j, 1), StringUtilities.ChangeTextCase(word2(i), TextCase))

                        Case 4
                            formattedWords(j) = String.Format("{0}{1}. {2}", _
                                                               choices, alphabet.Substring(j, 1), StringUtilities.ChangeTextCase(word3(i), TextCase))

                        Case 5
                            formattedWords(j) = String.Format("{0}{1}. {2}", _
                                                               choices, alphabet.Substring(j, 1), StringUtilities.ChangeTextCase(word4(i), TextCase))

                    End Select 'Select Case choiceNumbers(j)

                Next

                'now set the answer by linking all choices
                formattedAnswers(i) = _
                    formattedWords(0) & _
                    formattedWords(1) & _
                    formattedWords(2) & _
                    formattedWords(3) & _
                    formattedWords(4) & _
                    formattedWords(5)

            Next 'For i As Integer = 0 To words.Count - 1

            'initialize duplicate count and value sets
            DuplicateCount = 0
            ' Resets before rebuilding. DuplicateCount restarts at 0, but this method only ever
            ' sets IsDuplicates to True and never clears it.
            ValueSets.Clear()

            'initialize the list and default it to showing all items
            Dim count As Integer = Nothing
            ' count starts at 0 and advances with the For Each, so the nth word pairs with
            ' formattedAnswers(n) and formattedCorrect(n).
            For Each currentWord As WordItem In words

                'initialize, assign
                valueSet = New SpellingChallengeValueSet()
                valueSet.Choices = formattedAnswers(count)
                valueSet.Answer = formattedCorrect(count)

                ' The clue comes from the word item field chosen by ClueSets; None gives an empty
                ' string, not Nothing.
                Select Case ClueSets
                    Case ClueSet2Enumeration.None
                        valueSet.Clue = String.Empty
                    Case ClueSet2Enumeration.Clues1
                        valueSet.Clue = currentWord.Clue1
                    Case ClueSet2Enumeration.Clues2
                        valueSet.Clue = currentWord.Clue2
                    Case ClueSet2Enumeration.Clues3
                        valueSet.Clue = currentWord.Clue3
                End Select

                'check for duplicates
                If IsDuplicate(valueSet) Then
                    ' IsDuplicate only checks sets already added, so the first of a repeated group
                    ' is not counted: three sets with equal Choices give DuplicateCount 2.
                    ' Duplicates are still added.
                    DuplicateCount += 1
                End If

                'add new, unique valueset
                ValueSets.Add(valueSet)
                count += 1

            Next

            'if there are duplicates, then set duplicates property to show warning
            If DuplicateCount > 0 Then
                IsDuplicates = True
            End If

        End Sub

        ''' <summary>Check for duplicate valueset.</summary>
        Private Function IsDuplicate(ByVal valueSet As SpellingChallengeValueSet) As Boolean

            'check all existing value sets
            For i As Integer = 0 To ValueSets.Count - 1

                'check for same word
                If ValueSets(i).Choices = valueSet.Choices Then
                    ' Equality is on the whole Choices string, including letters, spacing and
                    ' case; clue and answer are not compared.
                    Return True
                End If

            Next

            'not a duplicate
            Return False

        End Function

#End Region

#Region " Create Functions "

        ''' <summary>Create exercises based on value sets.</summary>
        Public Sub CreateExercises()

            'remove items
            Dim itm As SpellingChallengeExercise = Nothing
            ' Items are rebuilt from scratch: earlier exercise objects are dropped, and each value
            ' set gets one exercise whose ExerciseIndex is its position in ValueSets.
            Items.Clear()

            'add items as needed
            For i As Integer = 0 To ValueSets.Count - 1
                itm = New SpellingChallengeExercise(ValueSets(i))
                itm.ExerciseIndex = i
                Items.Add(itm)
            Next

        End Sub

        ''' <summary>Create structure for all exercises.</summary>
        Public Sub CreateStructure()

            ' Each entry in Items is cast to ActivityItem; an item of another type would raise
            ' InvalidCastException.
            Dim item As Items.ActivityItem

            'go through each item
            For Each container As Item In Items

                'get item
                item = CType(container, Items.ActivityItem)

                'component items
                item.CreateStructure()

            Next

        End Sub

        ''' <summary>Refresh structure for all exercises.</summary>
        Public Sub RefreshStructure()

            'refresh structure
            For Each container As Item In Items

                'refresh items
                Dim item As SpellingChallengeExercise = CType(container, SpellingChallengeExercise)
                ' Body text, key, answer-line settings and dash style come from Appearance, while
                ' the clue text uses this activity's own CluesFont and CluesColor. Numbering gets
                ' its own font and color through RefreshExerciseNumber.
                item.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, CluesFont, CluesColor, Appearance.MyAnswerLineDashStyle)
                item.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)

            Next

            'now that all fonts are set, set dimensions of items
            For Each container As Item In Items

                'get item
                Dim item As SpellingChallengeExercise = CType(container, SpellingChallengeExercise)
                item.CalculateDimensions()

            Next

        End Sub

#End Region

#Region " Change Functions "

        ''' <summary>Recalculates dimensions when column width is known.</summary>
        Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)

            'grab the longest answer label width and then adjust column width by
            'this amount.
            Dim maxAnswerLabelWidth, adjustedColumnWidth As Integer
            ' maxAnswerLabelWidth starts at 0, so with no items the adjusted width is columnWidth
            ' - 8 and the second loop does nothing.
            For Each container As Item In Items
                Dim item As SpellingChallengeExercise = CType(container, SpellingChallengeExercise)
                ' Keeps the largest label width over all items; AcquireAnswerLabelWidth is called
                ' a second time to store it.
                If item.AcquireAnswerLabelWidth() > maxAnswerLabelWidth Then maxAnswerLabelWidth = item.AcquireAnswerLabelWidth()
            Next

            'take out answer label width and add padding
            adjustedColumnWidth = columnWidth - maxAnswerLabelWidth - 8

            'recalculate dimensions
            For Each container As Item In Items

                'get item
                Dim item As SpellingChallengeExercise = CType(container, SpellingChallengeExercise)
                ' Every item gets the same two widths. For a 400-wide column and a widest label of
                ' 30, each item is recalculated with 362 (400 - 30 - 8) and 30.
                item.RecalculateDimensions(adjustedColumnWidth, maxAnswerLabelWidth)

            Next

        End Sub

        ''' <summary>Edit global font change for a specific object.</summary>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)

            'override base font for answer - user can still change it by
            'over riding back to base font
            If applyChangeTo.Clues Then
                ' The Clues flag decides whether the global font also replaces the clue font; the
                ' base class handles the other targets. Going through CluesFont keeps
                ' EditCluesFont in step.
                CluesFont = newFont
            End If

            MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)

        End Sub

        ''' <summary>Edit global font change for a specific object.</summary>
        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)

            'override base color for answer - user can still change it by
            'over riding back to base color
            If applyChangeTo.Clues Then
                ' Same rule for color: the clue color changes only when the Clues flag is set.
                CluesColor = newColor
            End If

            MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)

        End Sub

        ''' <summary>Allows you to edit specific properties.</summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean

            Select Case propertyId
                ' ButtonEditFont2 is the id given to the Clues Font row in GetProperties; any
                ' other id goes to the base class.
                Case PropertyIdEnumeration.ButtonEditFont2
                    Return EditMyCluesFont()

                Case Else
                    Return MyBase.EditItem(propertyId)

            End Select

        End Function

        ''' <summary>Edits the clues font.</summary>
        Private Function EditMyCluesFont() As Boolean

            'get new font information
            Using frmFont As FormFontDialog = New FormFontDialog()

                'set properties
                frmFont.HideColorOption = True
                ' The dialog works on a copy, so cancelling leaves CluesFont untouched. CluesFont
                ' must not be Nothing here, or the Clone call throws.
                frmFont.MyFont = CType(CluesFont.Clone(), Font)
                If frmFont.ShowDialog() = DialogResult.OK Then
                    ' A copy of the dialog's font is stored, so the activity does not share the
                    ' dialog's Font object. True tells the caller the font changed.
                    CluesFont = CType(frmFont.MyFont.Clone(), Font)
                    Return True
                Else
                    Return False
                End If

            End Using

        End Function

        ''' <summary>Allows ability to edit words.</summary>
        Public Overrides Function EditBadWords() As Boolean

            Using frmBadWords As New FormBadWordOptions()
                Dim result As DialogResult = frmBadWords.ShowDialog()

                'refresh all items to reflect change
                If result = DialogResult.OK Then
                    ' Accepting the dialog regenerates the whole activity, rebuilding value sets,
                    ' exercises and structure. The function returns True whether or not the dialog
                    ' was accepted.
                    ExerciseSetGenerate()
                End If

            End Using

            Return True

        End Function

#End Region

#Region " Output Functions "

        ''' <summary>Writes element into the .hwp file.</summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter

            'check for null
            If writer Is Nothing Then
                Throw New System.ArgumentNullException("writer")
            End If

            'tag base
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")

            'write other properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'write value sets and items
            writer = ValueSets.WriteXml(writer, "ValueSets")

            'write parent information
            writer = MyBase.WriteElement(writer)

            'end tag
            writer.WriteEndElement()

            'return the element
            Return writer

        End Function

        ''' <summary>Writes options into the .hwp file.</summary>
        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter

            'check for null
            If writer Is Nothing Then
                Throw New System.ArgumentNullException("writer")
            End If

            'write other properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'write parent information
            writer = MyBase.WriteOptions(writer)

            'return the element
            Return writer

        End Function

        ''' <summary>Reads element under the Reader child nodes.</summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

            ' Reads sections in the order WriteElement writes them: General properties, then the
            ' ValueSets collection (items named Wordlists.SpellingChallengeValueSet), then the
            ' base element. A null iterator reads nothing.
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.SpellingChallengeValueSet")
                MyBase.ReadElement(myIterator)
            End If

        End Sub

        ''' <summary>Reads options from the .hwp file.</summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

            If myIterator IsNot Nothing Then
                ' Like WriteOptions, this reads only the General properties and base options, with
                ' no value sets.
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                MyBase.ReadOptions(myIterator)
            End If

        End Sub

#End Region

#Region " Clone "

        'clone a worksheet exercise.
        Public Overloads Overrides Function Clone() As Object

            'copy
            Dim myClone As SpellingChallenge = CType(Me.MemberwiseClone(), SpellingChallenge)

            'clone element collection
            myClone._valueSets = CType(Me.ValueSets.Clone(), TCollection(Of SpellingChallengeValueSet))

            'do base class too
            myClone = CType(CloneBase(myClone), SpellingChallenge)

            'return results
            Return myClone

        End Function

#End Region

    End Class

#End Region

End Namespace
