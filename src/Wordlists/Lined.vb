' Implements a word list activity in which each selected word becomes a numbered exercise with an
' answer line, while the words and their clues also fill a word bank and a clues bank.
' GenerateNewData picks the words and builds one LinedValueSet per word. CreateExercises then
' wraps each value set in a LinedExercise at the same position, and CreateStructure and
' RefreshStructure lay out those exercises. ExerciseSetGenerate runs the whole chain on new data,
' while SetupAfterOpen rebuilds the exercises from value sets read back by ReadElement, so an
' opened document keeps its word selection.
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid

Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Exercise
Imports ZallaLor.VocabularyWF5.Exercises
Imports ZallaLor.VocabularyWF5.Properties
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
    Public Class Lined
        Inherits WordlistActivity

#Region "Member Variables"
        ''' <summary>
        ''' One entry per selected word, in the order GenerateNewData added them; CreateExercises
        ''' uses each position as the exercise index.
        ''' </summary>
        Private _valueSets As TCollection(Of LinedValueSet) = New TCollection(Of LinedValueSet)
        ''' <summary>
        ''' Starts as Uppercase, unlike the word bank settings, which default to original case.
        ''' </summary>
        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
        Private _removePunctuation As Boolean
        Private _showWords As Boolean = True
#End Region

#Region "Properties"
        ''' <summary>
        ''' Read-only, so callers change the contents but not the collection itself; only Clone
        ''' replaces the field.
        ''' </summary>
        Public ReadOnly Property ValueSets() As TCollection(Of LinedValueSet)
            Get
                Return _valueSets
            End Get
        End Property
        <Browsable(True), PropertyValueDisplayedAs("Lowercase", "Uppercase", "Original Case")> Public Property TextCase() As TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(ByVal Value As TextCaseExtendedEnumeration)
                _textCase = Value
            End Set
        End Property
        <Browsable(True), PropertyValueDisplayedAs("", "")> Public Property RemovePunctuation() As Boolean
            Get
                Return _removePunctuation
            End Get
            Set(ByVal Value As Boolean)
                _removePunctuation = Value
            End Set
        End Property
        <Browsable(True), PropertyValueDisplayedAs("", "")> Public Property ShowWords() As Boolean
            Get
                Return _showWords
            End Get
            Set(ByVal value As Boolean)
                _showWords = value
            End Set
        End Property
#End Region

#Region "Standard Activity Support"
        ''' <summary>
        ''' Adds this activity's rows between the shared rows from GetInitialProperties and
        ''' GetFinalProperties.
        ''' </summary>
        Friend Overrides Sub GetProperties(propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim catParent As PropertyEnumerator = Nothing, propEnum As PropertyEnumerator = Nothing

            'Get the inital properties
            catParent = GetInitialProperties(propGrid)

            propEnum = propGrid.AppendProperty(catParent, 4, "Number of Words", Me, "NumberOfQuestions")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

            propEnum = propGrid.AppendProperty(catParent, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook()
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

            propEnum = propGrid.AppendProperty(catParent, 2, "Randomized", Me, "Randomized")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook()
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

            'Add the text case option values
            propEnum = propGrid.AppendProperty(catParent, 3, "Text Case", Me, "TextCase")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New PropertyRadioButtonLook()
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues().Length
            propEnum.Property.Comment = "Specify the case the activity text is displayed in."
            ' Tagged ActivityUpdate rather than ActivityGenerate: RefreshStructure copies TextCase
            ' onto the existing value sets, so a case change needs no new word selection.
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityUpdate

            propEnum = propGrid.AppendProperty(catParent, 2, "Remove Punctuation", Me, "RemovePunctuation")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook()
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Determine whether any punctuation in the words is removed."

            propEnum = propGrid.AppendProperty(catParent, 2, "Show Words", Me, "ShowWords")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook()
            ' Tagged ActivityGenerate because ShowWords reaches the value sets only in
            ' GenerateNewData.
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Determine whether the words are visible."

            GetFinalProperties(propGrid)
        End Sub

#End Region

#Region "Constructor"
        Public Sub New()
            'Identification
            ElementName = "Wordlists.Lined"
            Name = "Lined"

            Instructions.MyText = "For each word listed, write your own definition. You may use your text book to look up any unfamiliar word, but you must write a definition in your own words."

            ' Turns on the word bank and clues bank that GenerateNewData fills.
            HasWordBank = True
            HasCluesBank = True

            Appearance.HasVerticalSpacing = True
            Appearance.HasColumns = True

            Appearance.HasNoAnswerKeyColor = True

            Appearance.HasAnswerLines = True
        End Sub
#End Region

#Region "Standard Activity Support"
        Public Overrides Sub ExerciseSetGenerate()
            ' Order matters: CreateExercises reads ValueSets, so the new data has to exist first,
            ' and the structure is built on the fresh exercises before the base class runs.
            GenerateNewData()

            CreateExercises()
            CreateStructure()

            MyBase.ExerciseSetGenerate()
        End Sub
        Public Overrides Sub SetupAfterOpen()
            ' GenerateNewData is not called, so the value sets loaded from the file are kept;
            ' RefreshStructure then reapplies the current formatting to them.
            CreateExercises()
            CreateStructure()
            RefreshStructure()

            MyBase.SetupAfterOpen()
        End Sub
        Public Overrides Sub Refresh()
            ' The base refresh runs first, then formatting and answer line widths are worked out
            ' again.
            MyBase.Refresh()

            RefreshStructure()
        End Sub
        Public Overrides Sub ExerciseSetUpdate()
            MyBase.ExerciseSetUpdate()
        End Sub
        Public Overrides Sub GenerateNewData()
            Dim tempWordSet As TCollection(Of WordItem) = Nothing, valueSet As LinedValueSet

            Try
                tempWordSet = GetActiveWords(NumberOfQuestions, Randomized)

                ' When RemovePunctuation is set, the word list passes through PerformConcatenation
                ' before any value set is built from it.
                If RemovePunctuation Then
                    tempWordSet = Wordlists.WordlistActivity.PerformConcatenation(tempWordSet)
                End If

                ' Counting restarts on each generation; IsDuplicates is only ever set to True here
                ' and is never cleared.
                DuplicateCount = 0

                'Clear out stale data
                ValueSets.Clear()
                ' The three lists are cleared together and filled in the same loop, so they stay
                ' aligned by position with the new words.
                WordBankWords.Clear()
                CluesBankClues.Clear()

                For Each word As WordItem In tempWordSet
                    ' Collect data for a individual question.
                    valueSet = New LinedValueSet
                    ' The value set takes Word, while the word bank below takes OriginalWord.
                    valueSet.Word = word.Word
                    ' Stored as an integer; RefreshStructure writes it again from TextCase on
                    ' every refresh.
                    valueSet.TextCase = CInt(TextCase)

                    'Set items for answer bank
                    WordBankWords.Add(word.OriginalWord)

                    'Set items for clues bank
                    Select Case CluesBank.ClueSets
                        ' The clue comes from whichever of the three clue sets the clues bank has
                        ' selected.
                        Case ClueSetEnumeration.clues1
                            valueSet.Clue = word.Clue1
                        Case ClueSetEnumeration.Clues2
                            valueSet.Clue = word.Clue2
                        Case ClueSetEnumeration.Clues3
                            valueSet.Clue = word.Clue3
                    End Select
                    ' A blank clue becomes a single space, so each word still adds exactly one
                    ' entry to CluesBankClues and it stays aligned with WordBankWords.
                    If valueSet.Clue.Trim() = String.Empty Then
                        valueSet.Clue = " "
                    End If
                    CluesBankClues.Add(valueSet.Clue)

                    valueSet.ShowWords = ShowWords

                    ' Checked before this set is added, so it is compared only with earlier words:
                    ' for A, B, A the count ends at 1.
                    If IsDuplicate(valueSet) Then
                        DuplicateCount += 1
                    End If

                    ValueSets.Add(valueSet)
                Next

                If DuplicateCount > 0 Then
                    IsDuplicates = True
                End If
            Finally
            End Try
        End Sub
        ''' <summary>
        ''' Linear scan comparing Word text, which makes a whole generation quadratic in the number
        ''' of words; when ValueSets is empty it returns False.
        ''' </summary>
        Private Function IsDuplicate(valueSet As LinedValueSet) As Boolean
            Dim index As Integer

            For index = 0 To ValueSets.Count - 1
                If ValueSets(index).Word = valueSet.Word Then
                    Return True
                End If
            Next

            Return False
        End Function

        'Add questions to the exercises
        Public Sub CreateExercises()
            Dim linedExercise As LinedExercise = Nothing

            ' Rebuilt from scratch so Items holds exactly one LinedExercise per value set;
            ' RefreshStructure and SetAnswerLines cast every item to LinedExercise.
            Items.Clear()

            Try
                For index As Integer = 0 To ValueSets.Count - 1
                    linedExercise = New LinedExercise(ValueSets(index))
                    ' The same position the value set has in ValueSets.
                    linedExercise.ExerciseIndex = index
                    Items.Add(linedExercise)
                Next
            Finally
            End Try
        End Sub
        Public Sub CreateStructure()
            For Each exercise As ActivityItem In Items
                exercise.CreateStructure()
            Next
        End Sub
        Public Sub RefreshStructure()
            'Refresh data
            For Each valueSet As LinedValueSet In ValueSets
                ' Pushes the current TextCase into each value set, so a case change takes effect
                ' without regenerating.
                valueSet.TextCase = CInt(TextCase)
            Next
            For Each linedItem As LinedExercise In Items
                linedItem.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, Appearance.MyAnswerLineDashStyle)
                linedItem.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next

            ' Runs after the format refresh and before CalculateDimensions, so dimensions are
            ' worked out with the shared answer line width.
            SetAnswerLines()

            For Each exercise As LinedExercise In Items
                exercise.CalculateDimensions()
            Next
        End Sub
        ''' <summary>
        ''' Gives every exercise the same answer line width, the largest label width found: widths
        ''' 120, 95 and 140 all become 140. With no items nothing is set, and width starts at 0.
        ''' </summary>
        Public Sub SetAnswerLines()
            Dim width As Integer, tempWidth As Integer, exercise As LinedExercise

            For Each exercise In Items
                tempWidth = exercise.AcquireAnswerLabelWidth()

                If tempWidth > width Then
                    width = tempWidth
                End If
            Next

            For Each exercise In Items
                exercise.AnswerLineWidth = width
            Next
        End Sub
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If

            ' Opens the activity's element; the general properties, the value sets and the base
            ' content are all written inside it before it closes.
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")

            ' The "General" and "ValueSets" names must match the ones ReadElement reads.
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = ValueSets.WriteXml(writer, "ValueSets")

            writer = MyBase.WriteElement(writer)

            writer.WriteEndElement()

            Return writer
        End Function
        ''' <summary>
        ''' Writes only the settings and the base options, without the value sets, so options can be
        ''' saved apart from the generated words.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If

            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function
        Public Overrides Sub ReadElement(myIterator As XPathNodeIterator)
            ' Unlike WriteElement, which throws on a null writer, a null iterator here is simply
            ' ignored.
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                ' Reads back the collection written under "ValueSets" by WriteElement, passing the
                ' item type name for its entries.
                ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.LinedValueSet")

                MyBase.ReadElement(myIterator)
            End If
        End Sub
        Public Overrides Sub ReadOptions(myIterator As XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                MyBase.ReadOptions(myIterator)
            End If
        End Sub
        Public Overrides Function Clone() As Object
            ' MemberwiseClone copies field references, so the copy would share this object's
            ' ValueSets collection; the next line gives it a cloned collection of its own.
            Dim linedCopy As Lined = DirectCast(MemberwiseClone(), Lined)
            linedCopy._valueSets = DirectCast(ValueSets.Clone(), TCollection(Of LinedValueSet))

            linedCopy = DirectCast(CloneBase(linedCopy), Lined)

            Return linedCopy
        End Function
#End Region

    End Class
End Namespace
