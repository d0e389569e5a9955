Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
    ''' <summary>
    ''' Activity that shows each chosen word with its letters scrambled; the student writes the
    ''' word on the line beside it. A jumble is shown and answered the way a masked word of
    ''' Missing Letters is, so each word is one MissingLettersValueSet (Word is the answer,
    ''' ModifiedWord the jumble) and one MissingLettersExercise in Items, at the same index.
    ''' </summary>
    Public Class Jumbles
        Inherits WordlistActivity

        Private _valueSets As New TCollection(Of MissingLettersValueSet)
        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase

#Region "Properties"

        Public ReadOnly Property ValueSets() As TCollection(Of MissingLettersValueSet)
            Get
                Return _valueSets
            End Get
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

        ''' <summary>
        ''' When active, a jumble that spells a word of the bad word list is scrambled again.
        ''' </summary>
        Public Property BadWordOptions As New BadWordCheckProperties

#End Region

#Region "Get Properties"

        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim catParent, propEnum As PropertyEnumerator
            catParent = GetInitialProperties(propGrid)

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

            propEnum = propGrid.AppendProperty(catParent, 3, "Text Case", Me, "TextCase", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New PropertyRadioButtonLook
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
            propEnum.Property.Comment = "Specify the case the activity text is displayed in."
            ' RefreshStructure reapplies the case to the existing value sets.
            propEnum.Property.Tag = PropertyTagEnumeration.ActivityUpdate

            ' The Filter row of this sub-category has the id of the word bank filter button, which
            ' EditBadWordsWordBank answers.
            BadWordOptions.GetProperties(propGrid, catParent)

            GetFinalProperties(propGrid)
        End Sub

#End Region

#Region "Initialize Form"

        Public Sub New()
            ElementName = "Wordlists.Jumbles"
            Name = "Jumbles"
            Instructions.MyText = "The letters of each word below are mixed up. Print the word correctly on the blank line beside each jumble."
            HasWordBank = True
            HasCluesBank = True
            Appearance.HasVerticalSpacing = True
            Appearance.HasColumns = True
            Appearance.HasAnswerLines = True
            Appearance.Columns = 2
            NumberOfQuestions = 10
        End Sub

        ''' <summary>
        ''' The value sets must exist before the items are built from them, and the items before
        ''' their structure.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateExercises()
            CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' The saved jumbles are kept: the items are rebuilt from the loaded ValueSets.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            CreateExercises()
            CreateStructure()
            RefreshStructure()
            MyBase.SetupAfterOpen()
        End Sub

        Public Overrides Sub Refresh()
            MyBase.Refresh()
            RefreshStructure()
        End Sub

#End Region

#Region "Generate Data"

        Public Overrides Sub GenerateNewData()
            Dim words As TCollection(Of WordItem)
            Dim valueSet As MissingLettersValueSet
            Dim jumble As String
            Dim badWords As Integer

            ' Phrases are jumbled without their spaces and punctuation; the answer is the word as
            ' written.
            words = PerformConcatenation(GetActiveWords(NumberOfQuestions, Randomized))

            DuplicateCount = 0
            ValueSets.Clear()
            WordBankWords.Clear()
            CluesBankClues.Clear()

            For Each item As WordItem In words
                ' Up to 51 tries for a jumble that differs from the word and, with the filter on,
                ' holds no bad word; after that the last try is kept.
                jumble = item.Word
                For index As Integer = 0 To 50
                    jumble = JumbleWord(item.Word)
                    If IsGoodJumble(item.Word, jumble) Then Exit For
                Next
                If BadWordOptions.Active AndAlso Utilities.IsBadWord(jumble, True) Then badWords += 1

                valueSet = New MissingLettersValueSet
                valueSet.Word = item.OriginalWord
                valueSet.ModifiedWord = jumble
                valueSet.TextCase = TextCase

                Select Case CluesBank.ClueSets
                    Case ClueSetEnumeration.Clues1 : valueSet.Clue = item.Clue1
                    Case ClueSetEnumeration.Clues2 : valueSet.Clue = item.Clue2
                    Case ClueSetEnumeration.Clues3 : valueSet.Clue = item.Clue3
                End Select
                If valueSet.Clue.Trim = String.Empty Then valueSet.Clue = " "

                ' Checked before the Add, so the first occurrence of a word is not counted.
                If IsDuplicate(valueSet) Then DuplicateCount += 1

                WordBankWords.Add(item.OriginalWord)
                CluesBankClues.Add(valueSet.Clue)
                ValueSets.Add(valueSet)
            Next

            If DuplicateCount > 0 Then IsDuplicates = True
            If BadWordOptions.Active Then BadWordCount = badWords
            If badWords > 0 Then ShowBadWordWarning = True
        End Sub

        ''' <summary>
        ''' The letters of the word in a random order.
        ''' </summary>
        Public Shared Function JumbleWord(ByVal word As String) As String
            Dim order As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(word.Length)
            Dim jumble As New System.Text.StringBuilder
            For i As Integer = 0 To word.Length - 1
                jumble.Append(word.Chars(order(i)))
            Next
            Return jumble.ToString
        End Function

        ''' <summary>
        ''' A jumble is good when it differs from the word (ignoring case, as the text case may
        ''' hide the difference), unless the word has only one letter repeated, and when the
        ''' active filter finds no bad word in it.
        ''' </summary>
        Private Function IsGoodJumble(ByVal word As String, ByVal jumble As String) As Boolean
            If String.Equals(word, jumble, StringComparison.OrdinalIgnoreCase) AndAlso HasDifferentLetters(word) Then Return False
            If BadWordOptions.Active AndAlso Utilities.IsBadWord(jumble, True) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' True when the word holds at least two different letters, ignoring case.
        ''' </summary>
        Public Shared Function HasDifferentLetters(ByVal word As String) As Boolean
            Dim lower As String = word.ToLowerInvariant
            For i As Integer = 1 To lower.Length - 1
                If lower.Chars(i) <> lower.Chars(0) Then Return True
            Next
            Return False
        End Function

        Private Function IsDuplicate(ByVal valueSet As MissingLettersValueSet) As Boolean
            For i As Integer = 0 To ValueSets.Count - 1
                If ValueSets.Item(i).Word = valueSet.Word Then Return True
            Next
            Return False
        End Function

#End Region

#Region "Create Items"

        Public Sub CreateExercises()
            Dim exercise As MissingLettersExercise = Nothing
            Items.Clear()
            For i As Integer = 0 To ValueSets.Count - 1
                exercise = New MissingLettersExercise(ValueSets(i))
                exercise.ExerciseIndex = i
                Items.Add(exercise)
            Next
        End Sub

        Public Sub CreateStructure()
            For Each item As ActivityItem In Items
                item.CreateStructure()
            Next
        End Sub

        Public Sub RefreshStructure()
            For Each valueSet As MissingLettersValueSet In ValueSets
                valueSet.TextCase = TextCase
            Next

            For Each exercise As MissingLettersExercise In Items
                exercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, Appearance.MyAnswerLineDashStyle)
                exercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next

            SetAnswerLines()

            ' After SetAnswerLines, so each item has the shared line length.
            For Each exercise As MissingLettersExercise In Items
                exercise.CalculateDimensions()
            Next
        End Sub

        ''' <summary>
        ''' Every answer line gets the width of the widest answer.
        ''' </summary>
        Public Sub SetAnswerLines()
            Dim maxWidth As Integer
            For Each exercise As MissingLettersExercise In Items
                maxWidth = Math.Max(maxWidth, exercise.AcquireAnswerLabelWidth())
            Next
            For Each exercise As MissingLettersExercise In Items
                exercise.AnswerLineWidth = maxWidth
            Next
        End Sub

#End Region

#Region "Edit"

        ''' <summary>
        ''' The bad word filter of the jumbles: accepting the dialog jumbles the words again. True
        ''' is returned whether or not the dialog was accepted.
        ''' </summary>
        Public Overrides Function EditBadWordsWordBank() As Boolean
            Using badWordOptionsForm As New FormBadWordOptions
                If badWordOptionsForm.ShowDialog() = DialogResult.OK Then
                    ExerciseSetGenerate()
                End If
            End Using
            Return True
        End Function

#End Region

#Region "Clone"

        Public Overrides Function Clone() As Object
            Dim obj As Jumbles = DirectCast(MemberwiseClone(), Jumbles)
            obj._valueSets = DirectCast(ValueSets.Clone(), TCollection(Of MissingLettersValueSet))
            obj.BadWordOptions = New BadWordCheckProperties With {.Active = BadWordOptions.Active}
            obj = DirectCast(CloneBase(obj), Jumbles)
            Return obj
        End Function

#End Region

#Region "Xml"

        ''' <summary>
        ''' General, the bad word filter, ValueSets, then the base data; ReadElement reads the same
        ''' names.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = BadWordOptions.WriteProperties(writer)
            writer = ValueSets.WriteXml(writer, "ValueSets")
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()
            Return writer
        End Function

        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = BadWordOptions.WriteProperties(writer)
            writer = MyBase.WriteOptions(writer)
            Return writer
        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            BadWordOptions.ReadProperties(myIterator)
            ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.MissingLettersValueSet")
            MyBase.ReadElement(myIterator)
        End Sub

        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            BadWordOptions.ReadProperties(myIterator)
            MyBase.ReadOptions(myIterator)
        End Sub

#End Region

    End Class
End Namespace
