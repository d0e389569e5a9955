' Builds a missing-letters word activity. GenerateNewData takes the active words, optionally
' concatenates them, and hides letters according to Letters: vowels, consonants, a custom comma
' list, a fixed count, or about 60% at random. Hidden letters become the Replacement marker, and
' each result is stored as a value set. CreateExercises turns every value set into an exercise
' item, CreateStructure lays the items out, and RefreshStructure applies text case, formatting and
' a shared answer-line width. ExerciseSetGenerate runs the full chain. SetupAfterOpen skips
' generation and rebuilds items from value sets read back by ReadElement, which reads the same
' sections that WriteElement saves.
Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Properties.TypeConverters

Namespace Wordlists
    Public Class MissingLetters
        Inherits WordlistActivity

        ''' <summary>
        ''' One value set per question, holding the answer word, its masked form, clue and text
        ''' case. GenerateNewData or ReadElement fills it, and CreateExercises builds items from it.
        ''' </summary>
        Private _valueSets As New TCollection(Of MissingLettersValueSet)
        Private _letters As MissingLettersEnumeration = MissingLettersEnumeration.Vowels
        ''' <summary>
        ''' Comma-separated letters or letter groups, parsed by GetCustomLetters and used only when
        ''' Letters is Custom.
        ''' </summary>
        Private _custom As String = "ei,ai,ea"
        ''' <summary>
        ''' Mapped to a marker string in GenerateNewData. None leaves the marker empty, so hidden
        ''' letters are dropped with no placeholder.
        ''' </summary>
        Private _replacement As ReplacementEnumeration = ReplacementEnumeration.Dot
        ''' <summary>
        ''' True gives one marker per hidden letter. False collapses each run of consecutive hidden
        ''' letters into a single marker.
        ''' </summary>
        Private _differentiation As Boolean = True
        ''' <summary>
        ''' Copied into every value set during generation and copied again by RefreshStructure.
        ''' </summary>
        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
        ''' <summary>
        ''' When True, GenerateNewData passes the word list through PerformConcatenation before any
        ''' letters are hidden.
        ''' </summary>
        Private _concatenate As Boolean = True

#Region "Properties"

        ''' <summary>
        ''' Read-only, so callers can change the contents but not swap the collection. Clone
        ''' replaces the field directly instead.
        ''' </summary>
        Public ReadOnly Property ValueSets() As TCollection(Of MissingLettersValueSet)
            Get
                Return _valueSets
            End Get
        End Property

        <Browsable(True), TypeConverter(GetType(ConverterGeneric))>
        <Editor(GetType(EditorMissingLetters), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property Letters() As MissingLettersEnumeration
            Get
                Return _letters
            End Get
            Set(ByVal value As MissingLettersEnumeration)
                _letters = value
            End Set
        End Property

        <Browsable(True)>
        Public Property Custom() As String
            Get
                Return _custom
            End Get
            Set(ByVal value As String)
                _custom = value
            End Set
        End Property

        <Browsable(True)>
        <PropertyValueDisplayedAs("None", "Dot", "Dash", "Underline")>
        Public Property Replacement() As ReplacementEnumeration
            Get
                Return _replacement
            End Get
            Set(ByVal value As ReplacementEnumeration)
                _replacement = value
            End Set
        End Property

        <Browsable(True), PropertyValueDisplayedAs("", "")>
        Public Property Differentiation() As Boolean
            Get
                Return _differentiation
            End Get
            Set(ByVal value As Boolean)
                _differentiation = value
            End Set
        End Property

        <Browsable(True)>
        <PropertyValueDisplayedAs("Lowercase", "Uppercase", "Original Case")>
        Public Property TextCase() As TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(ByVal value As TextCaseExtendedEnumeration)
                _textCase = value
            End Set
        End Property

        <Browsable(True), PropertyValueDisplayedAs("", "")>
        Public Property Concatenate() As Boolean
            Get
                Return _concatenate
            End Get
            Set(ByVal value As Boolean)
                _concatenate = value
            End Set
        End Property

#End Region

#Region "Get Properties"

        ''' <summary>
        ''' Builds the property grid in three steps: base entries from GetInitialProperties, then
        ''' this activity's settings and a Letters subcategory, then GetFinalProperties. Each entry
        ''' binds a grid row to a property of Me by name and sets a tag for the change. TextCase
        ''' alone is tagged ActivityUpdate, because RefreshStructure can reapply it to existing
        ''' value sets without hiding new letters.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim propEnum, catParent, subCatParent As PropertyEnumerator
            ' Every setting below is appended under the enumerator returned here.
            propEnum = GetInitialProperties(propGrid)

            'Settings
            catParent = propEnum

            ' NumberOfQuestions is inherited; the comment gives its range as 1 to 100, edited with
            ' an up-down control.
            propEnum = propGrid.AppendProperty(catParent, 4, "Number of Words", Me, "NumberOfQuestions", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

            propEnum = propGrid.AppendProperty(catParent, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

            propEnum = propGrid.AppendProperty(catParent, 2, "Randomized", Me, "Randomized", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

            'Letters
            propEnum = propGrid.AppendSubCategory(catParent, 1, "Letters")

            subCatParent = propGrid.AppendProperty(propEnum, 1, "Letters", Me, "Letters", "")
            subCatParent.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            subCatParent.Property.Comment = "Specify which letters to hide."

            subCatParent = propGrid.AppendProperty(propEnum, 1, "Custom", Me, "Custom", "")
            subCatParent.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            subCatParent.Property.Comment = "Determine the letters and letter combinations to hide when Custom is selected in the Missing Letters list. Separate the letters and letter combinations with commas."

            subCatParent = propGrid.AppendProperty(propEnum, 3, "Replacement", Me, "Replacement", "")
            subCatParent.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            subCatParent.Property.Value.Look = New PropertyRadioButtonLook
            ' Sets the row height to the number of displayed values so each radio button gets its
            ' own line, for example four for the None, Dot, Dash and Underline labels.
            subCatParent.Property.HeightMultiplier = subCatParent.Property.Value.GetDisplayedValues.Length
            subCatParent.Property.Comment = "Specify the character marker to use in place of missing letters."
            subCatParent.Property.Tag = PropertyTagEnumeration.ActivityGenerate

            subCatParent = propGrid.AppendProperty(propEnum, 2, "Differentiated Replacement", Me, "Differentiation", "")
            subCatParent.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            subCatParent.Property.Value.Look = New PropertyCheckboxLook
            subCatParent.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            subCatParent.Property.Comment = "Determine whether a replacement marker is used for each missing letter in a group of consecutive missing letters or a single marker is used for the entire group."

            subCatParent = propGrid.AppendProperty(propEnum, 3, "Text Case", Me, "TextCase", "")
            subCatParent.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            subCatParent.Property.Value.Look = New PropertyRadioButtonLook
            ' TextCase has three displayed values, so its row is three lines high.
            subCatParent.Property.HeightMultiplier = subCatParent.Property.Value.GetDisplayedValues.Length
            subCatParent.Property.Comment = "Specify the case the activity text is displayed in."
            subCatParent.Property.Tag = PropertyTagEnumeration.ActivityUpdate

            ' Appended to the settings category, not to the Letters subcategory.
            propEnum = propGrid.AppendProperty(catParent, 2, "Concatenate", Me, "Concatenate", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Determine whether compound, hyphenated, and punctuated words or phrases are concatenated."

            'Don't call base class because this class adds properties (above) to base class properties

            GetFinalProperties(propGrid)
        End Sub

#End Region

#Region "Initialize Form"

        ''' <summary>
        ''' Sets the defaults for a new activity: word bank and clue bank enabled, two columns with
        ''' answer lines, and ten questions.
        ''' </summary>
        Public Sub New()
            ElementName = "Wordlists.MissingLetters"
            Name = "Missing Letters"
            Instructions.MyText = "There are letters missing in each word below. Print the complete word on the blank line beside each word with missing letters."
            HasWordBank = True
            HasCluesBank = True
            Appearance.HasVerticalSpacing = True
            Appearance.HasColumns = True
            Appearance.HasAnswerLines = True
            Appearance.Columns = 2
            NumberOfQuestions = 10
        End Sub

        ''' <summary>
        ''' The order matters here. CreateExercises reads the value sets that GenerateNewData just
        ''' built, and CreateStructure works on the items that CreateExercises created.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            'If this is a custom activity, first we need to prepare data
            GenerateNewData()
            'Create the new activity data
            CreateExercises()
            'Create the visual layout of the items
            CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' ReadElement has already filled the value sets, so no new words are generated.
        ''' RefreshStructure then applies formatting and answer-line widths to the rebuilt items.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            'Create the items from the loaded _valueSets
            CreateExercises()
            'Create the visual layout of the items
            CreateStructure()
            RefreshStructure()
            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' The base refresh runs first, then the exercises are reformatted and remeasured.
        ''' </summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            RefreshStructure()
        End Sub

        ''' <summary>
        ''' Adds nothing beyond the base update.
        ''' </summary>
        Public Overrides Sub ExerciseSetUpdate()
            MyBase.ExerciseSetUpdate()
        End Sub

#End Region

#Region "Generate Data"

        ''' <summary>
        ''' For each word it builds one value set, retrying when the masked form matches one already
        ''' stored. Only the random-count branch gives a different result on a retry; the vowel,
        ''' consonant and custom branches give the same output every time.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Dim words As TCollection(Of WordItem)
            Dim word, modified As String
            Dim valueSet As MissingLettersValueSet
            Dim marker As String
            Dim skip As Boolean
            Dim i, index As Integer

            Try
                ' Gets up to NumberOfQuestions words from the word list, shuffled when Randomized
                ' is set.
                words = GetActiveWords(NumberOfQuestions, Randomized)
                If Concatenate Then words = PerformConcatenation(words)

                word = String.Empty
                modified = String.Empty
                ' Resets all output state so that generating again replaces the previous questions
                ' instead of adding to them.
                DuplicateCount = 0
                ValueSets.Clear()
                WordBankWords.Clear()
                CluesBankClues.Clear()

                ' Underline uses a three-character marker, which matters for the run merging in
                ' the Custom branch.
                marker = String.Empty
                Select Case Me.Replacement
                    Case ReplacementEnumeration.Dot : marker = "•"
                    Case ReplacementEnumeration.Dash : marker = "-"
                    Case ReplacementEnumeration.Underline : marker = " _ "
                End Select

                For Each item As WordItem In words
                    'Because we only want to skip the first character at the beginning of two adjacent replacement characters
                    'we need to reset this before creating each new value set
                    valueSet = New MissingLettersValueSet

                    ' Counts the attempts for this word; the loop stops after 51 attempts at most.
                    index = 0
                    Do
                        word = item.Word

                        modified = String.Empty

                        Select Case Letters

                            Case MissingLettersEnumeration.Custom
                                ' Entries come back trimmed and lowercased; blank entries are
                                ' Nothing and are skipped by the next check.
                                Dim customLetters() As String = GetCustomLetters()
                                Dim letter As String
                                Dim rStr As String = String.Empty
                                modified = word

                                For i = 0 To customLetters.Length - 1
                                    letter = customLetters(i)
                                    If letter <> String.Empty Then
                                        rStr = String.Empty
                                        ' With Differentiation each character of the entry gets
                                        ' its own marker, so "ei" becomes "••" with Dot. Without
                                        ' it the whole entry becomes one marker.
                                        If Me.Differentiation Then
                                            For e As Integer = 0 To letter.Length - 1
                                                rStr += marker
                                            Next
                                        Else
                                            rStr = marker
                                        End If
                                        ' Entries are applied in list order on the
                                        ' already-modified text, so an earlier entry takes
                                        ' precedence over a later one that overlaps it.
                                        ' Matching ignores case, so uppercase letters in the word
                                        ' are hidden as well.
                                        modified = Replace(modified, letter, rStr, 1, -1, CompareMethod.Text)
                                    End If
                                Next

                                If Not Me.Differentiation Then
                                    skip = False
                                    ' Scanning from the end removes every marker whose right
                                    ' neighbour was also a marker, leaving one marker per run.
                                    ' Adjacent runs from different custom entries merge as well.
                                    ' Only one-character markers are compared here; longer
                                    ' markers are merged after this loop.
                                    For i = modified.Length - 1 To 0 Step -1
                                        ' Example with Dot: "a••b" is scanned from the right. At
                                        ' index 2 nothing is removed and skip becomes True, then
                                        ' the marker at index 1 is removed, giving "a•b". With
                                        ' Dash, a hyphen already in the word looks the same as a
                                        ' marker and is merged the same way.
                                        If modified.Substring(i, 1) = marker Then
                                            If skip Then modified = modified.Remove(i, 1)
                                            skip = True
                                        Else
                                            skip = False
                                        End If
                                    Next
                                    ' A marker longer than one character never equals a
                                    ' single-character substring, so the loop above leaves it
                                    ' alone. Repeated replacement collapses " _  _ " into " _ ".
                                    If marker.Length > 1 Then
                                        Do While modified.Contains(marker & marker)
                                            modified = modified.Replace(marker & marker, marker)
                                        Loop
                                    End If
                                End If

                            ' Each character is lowercased with the current culture and compared
                            ' against a, e, i, o and u; "y" is not treated as a vowel. Example
                            ' without Differentiation: "queue" gives "q•", because skip suppresses
                            ' every marker after the first one in a run.
                            Case MissingLettersEnumeration.Vowels
                                skip = False
                                For i = 0 To word.Length - 1
                                    Select Case word.Substring(i, 1).ToLower(Globalization.CultureInfo.CurrentCulture)
                                        Case "a", "e", "i", "o", "u"
                                            If Me.Differentiation Then
                                                modified += marker
                                            Else
                                                If Not skip Then
                                                    modified += marker
                                                    skip = True
                                                End If
                                            End If
                                            Continue For
                                    End Select
                                    ' Any character that is not hidden is copied as it is,
                                    ' including its case, digits, spaces and punctuation. It also
                                    ' ends the current run of hidden letters.
                                    modified += word.Substring(i, 1)
                                    skip = False
                                Next

                            ' Only the 21 listed lowercase letters are hidden; vowels, digits,
                            ' punctuation and accented letters stay visible.
                            Case MissingLettersEnumeration.Consonants
                                skip = False
                                For i = 0 To word.Length - 1
                                    Select Case word.Substring(i, 1).ToLower(Globalization.CultureInfo.CurrentCulture)
                                        Case "b", "c", "d", "f", "g", "h", "j", "k", "l", "m", _
                                             "n", "p", "q", "r", "s", "t", "v", "w", "x", "y", "z"
                                            If Me.Differentiation Then
                                                modified += marker
                                            Else
                                                If Not skip Then
                                                    modified += marker
                                                    skip = True
                                                End If
                                            End If
                                            Continue For
                                    End Select
                                    modified += word.Substring(i, 1)
                                    skip = False
                                Next

                            ' Covers Random and the fixed counts from One to Six. It hides letters
                            ' at randomly chosen positions, so each retry can give a new masked
                            ' form.
                            Case Else
                                'Deal with all other options
                                'Randomly remove the appropriate amount of letters
                                Dim len As Integer = word.Length
                                ' In Visual Basic the bound gives len + 1 elements; only indexes 0
                                ' to len - 1 are filled and read.
                                Dim wordArray(len) As String
                                Dim k As Integer
                                For k = 0 To len - 1
                                    wordArray(k) = word.Substring(k, 1)
                                Next

                                'Specify amount of letters to remove depending upon length of the word
                                Dim limitLetters As Integer

                                'Set the limit of missing letters based on word length and enumeration chosen
                                If Letters = MissingLettersEnumeration.Random Then
                                    ' CType rounds, so a 5-letter word hides 3 letters and a
                                    ' 7-letter word hides 4 (4.2 rounds down).
                                    limitLetters = CType(len * 0.6, Integer)
                                Else
                                    ' A fixed count from One to Six. The cap below keeps at least
                                    ' one letter visible, so Six on a 4-letter word hides 3, and a
                                    ' one-letter word hides nothing.
                                    limitLetters = MissingLettersFromEnumeration(Letters)
                                End If

                                'Prevents infinite loop if limit is greater than word length
                                'And ensures at least one letter is missing
                                If limitLetters >= len Then limitLetters = len - 1

                                'Generate an array of the required number of random and 
                                'non-repeating numbers for the characters in the word
                                Dim randomArray As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(len)
                                ' Hides the positions listed in the first limitLetters entries of
                                ' the random index order. For "house" with Two, two different
                                ' positions are replaced.
                                For k = 0 To limitLetters - 1
                                    wordArray(randomArray(k)) = marker
                                Next

                                skip = False
                                'Use the randomized array to blank out the selected letters
                                For k = 0 To len - 1
                                    ' A character that already equals the marker, such as a hyphen
                                    ' when Dash is chosen, is treated as hidden here.
                                    If wordArray(k) = marker Then
                                        ' The single-line If with Else If means that without
                                        ' Differentiation only the first marker of a run is added,
                                        ' matching the other branches.
                                        If Me.Differentiation Then modified += wordArray(k) Else If Not skip Then modified += wordArray(k) : skip = True
                                    Else
                                        modified += wordArray(k)
                                        skip = False
                                    End If
                                Next

                        End Select

                        ' The answer is the original word, while the masked form was built from
                        ' item.Word.
                        valueSet.Word = item.OriginalWord
                        valueSet.ModifiedWord = modified
                        valueSet.TextCase = Me.TextCase

                        'If there are clues, retrieve them from the selected clue set
                        Select Case CluesBank.ClueSets
                            ' The clue comes from whichever of the three clue sets the clue bank
                            ' selects; with any other setting the value set keeps its own clue.
                            Case ClueSetEnumeration.Clues1 : valueSet.Clue = item.Clue1
                            Case ClueSetEnumeration.Clues2 : valueSet.Clue = item.Clue2
                            Case ClueSetEnumeration.Clues3 : valueSet.Clue = item.Clue3
                        End Select

                        ' A blank or whitespace-only clue is stored as a single space.
                        If valueSet.Clue.Trim = String.Empty Then valueSet.Clue = " "

                        'If modified is not a duplicate of a previous item
                        If Not IsDuplicate(valueSet) Then
                            'add the word to the wordbank
                            WordBankWords.Add(item.OriginalWord)
                            'add the clue to the cluesbank
                            CluesBankClues.Add(valueSet.Clue)
                            'add the valueSet to the valuesets collection
                            ValueSets.Add(valueSet)
                            ' A unique masked form is accepted at once and ends the retries for
                            ' this word.
                            Exit Do
                            'Otherwise check the index, add a duplicate item if necessary and continue
                        Else
                            'This is when the system decides to allow duplicates to enable the required number of questions to occur
                            If index = 50 Then
                                'add the word to the wordbank
                                WordBankWords.Add(item.OriginalWord)
                                'add the clue to the cluesbank
                                CluesBankClues.Add(valueSet.Clue)
                                'add the valueSet to the valuesets collection
                                ValueSets.Add(valueSet)
                                'increment the duplicate counter
                                DuplicateCount += 1
                            End If
                        End If

                        ' On a duplicate, attempt index 50 adds the value set anyway and raises
                        ' DuplicateCount, and index 51 then ends the loop. Each word therefore
                        ' adds exactly one value set.
                        index += 1
                        If index > 50 Then Exit Do
                    Loop
                Next

                ' Only ever sets the flag to True; nothing in this method sets it back to False.
                If DuplicateCount > 0 Then IsDuplicates = True
            Finally
            End Try

        End Sub

        ''' <summary>
        ''' Compares masked forms only, so different words can collide. For example, "cat" and "cut"
        ''' with Vowels both give "c•t".
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As MissingLettersValueSet) As Boolean
            For i As Integer = 0 To ValueSets.Count - 1
                If ValueSets.Item(i).ModifiedWord = valueSet.ModifiedWord Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Splits Custom on commas, trims each piece and lowercases it. The result has one slot per
        ''' piece, and blank pieces stay Nothing, so "ei, ,ai" gives {"ei", Nothing, "ai"}.
        ''' </summary>
        Private Function GetCustomLetters() As String()
            Dim iSpaces As Integer
            Dim customArray() As String
            Dim tStr As String = String.Empty
            Dim separator As String = ","
            Dim s As String = String.Empty
            Dim arrayString() As String

            s = Custom

            arrayString = Split(s, separator)
            ReDim customArray(UBound(arrayString))
            For iSpaces = 0 To UBound(arrayString)
                tStr = Trim(arrayString(iSpaces))
                ' Lowercasing has no effect on matching, because the Replace in GenerateNewData
                ' compares text without regard to case.
                If tStr <> String.Empty Then customArray(iSpaces) = tStr.ToLower(Globalization.CultureInfo.CurrentCulture)
            Next
            Return customArray
        End Function

#End Region

#Region "Refresh and Add _values to MissingLetterExercise"

        ''' <summary>
        ''' Maps the counted options One to Six to their numbers. Every other option returns 1, but
        ''' Random is handled in GenerateNewData before this is called.
        ''' </summary>
        Public Shared Function MissingLettersFromEnumeration(ByVal missingLetters As MissingLettersEnumeration) As Integer
            Select Case missingLetters
                Case MissingLettersEnumeration.One : Return 1
                Case MissingLettersEnumeration.Two : Return 2
                Case MissingLettersEnumeration.Three : Return 3
                Case MissingLettersEnumeration.Four : Return 4
                Case MissingLettersEnumeration.Five : Return 5
                Case MissingLettersEnumeration.Six : Return 6
                Case Else : Return 1
            End Select
        End Function

#End Region

#Region "Create Items"

        ''' <summary>
        ''' Rebuilds the item list from scratch: one exercise per value set, with ExerciseIndex
        ''' equal to the value set's position.
        ''' </summary>
        Public Sub CreateExercises()
            Dim exercise As MissingLettersExercise = Nothing
            Me.Items.Clear()
            Try
                'Create the exercise item
                For i As Integer = 0 To ValueSets.Count - 1
                    exercise = New MissingLettersExercise(ValueSets(i))
                    exercise.ExerciseIndex = i
                    Me.Items.Add(exercise)
                Next
            Finally
            End Try
        End Sub

#End Region

#Region "Create Structure"

        ''' <summary>
        ''' Each item builds its own layout.
        ''' </summary>
        Public Sub CreateStructure()
            Dim item As ActivityItem
            For Each item In Items
                item.CreateStructure()
            Next
        End Sub

#End Region

#Region "Refresh Structure"

        ''' <summary>
        ''' Runs in a fixed order: text case is pushed into the value sets, each exercise is
        ''' reformatted and renumbered, the answer-line width is shared, and dimensions are
        ''' calculated last so they use that width. Every item is cast to MissingLettersExercise,
        ''' which is the only type CreateExercises adds.
        ''' </summary>
        Public Sub RefreshStructure()
            For Each _valueset As MissingLettersValueSet In ValueSets
                _valueset.TextCase = Me.TextCase
            Next

            For Each exercise As MissingLettersExercise In Items
                exercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, Appearance.MyAnswerLineDashStyle)
                exercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next

            'Set the Answer Line
            SetAnswerLines()

            Dim exercise2 As MissingLettersExercise

            For Each exercise2 In Items
                exercise2.CalculateDimensions()
            Next
        End Sub

        ''' <summary>
        ''' Gives every exercise the same answer-line width, equal to the widest answer label. For
        ''' example, widths 80, 120 and 95 all become 120. With no items nothing changes.
        ''' </summary>
        Public Sub SetAnswerLines()
            'Loop through all exercises to determine the longest word in the entire set
            Dim maxWidth As Integer
            Dim exerciseWidth As Integer
            Dim exercise As MissingLettersExercise
            For Each exercise In Items
                exerciseWidth = exercise.AcquireAnswerLabelWidth()
                If (exerciseWidth > maxWidth) Then
                    maxWidth = exerciseWidth
                End If
            Next

            'Set the width of answer lines for every exercise in the document
            For Each exercise In Items
                exercise.AnswerLineWidth = maxWidth
            Next
        End Sub

#End Region

#Region "Clone"

        ''' <summary>
        ''' MemberwiseClone copies fields shallowly, so the value-set collection is replaced with
        ''' its own clone to keep the copy from sharing it. CloneBase then handles the inherited
        ''' state.
        ''' </summary>
        Public Overrides Function Clone() As Object

            Dim obj As MissingLetters = DirectCast(MemberwiseClone(), MissingLetters)
            obj._valueSets = DirectCast(ValueSets.Clone(), TCollection(Of MissingLettersValueSet))

            obj = DirectCast(CloneBase(obj), MissingLetters)

            Return obj

        End Function

#End Region

#Region "Xml Methods for Saving"

        ''' <summary>
        ''' Writes one element named by ElementName. It contains this class's General properties,
        ''' then the ValueSets section, then the base class content. ReadElement reads these same
        ''' sections back.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement(ElementName, "http://www.zallalor.com")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            writer = ValueSets.WriteXml(writer, "ValueSets")

            writer = MyBase.WriteElement(writer)

            writer.WriteEndElement()

            Return writer
        End Function

        ''' <summary>
        ''' Saves settings only and leaves out the generated value sets.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function

#End Region

#Region "Xml Methods for Opening"

        ''' <summary>
        ''' A Nothing iterator is ignored. Value sets are read into the existing collection, and
        ''' SetupAfterOpen later builds items from them.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                'General
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                'ValueSets
                ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.MissingLettersValueSet")

                MyBase.ReadElement(myIterator)
            End If
        End Sub

        ''' <summary>
        ''' Reads the same General settings that WriteOptions saves, then defers to the base class;
        ''' no value sets are loaded.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                'General
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                MyBase.ReadOptions(myIterator)
            End If
        End Sub

#End Region

    End Class
End Namespace
