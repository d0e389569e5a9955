Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items

Namespace Sentences

    ''' <summary>
    ''' Worksheet activity that shows each chosen sentence with words blanked out: every
    ''' Increment-th word, counted from the start of the sentence as Dictation counts them. The
    ''' missing words of a sentence may be listed below it. The key shows the sentence with the
    ''' missing words in brackets.
    ''' </summary>
    Public Class MissingWords
        Inherits SentenceExerciseActivity(Of MissingWordsValueSet)

        ''' <summary>
        ''' Stands for a missing word. All blanks have one length, so the blank does not tell the
        ''' length of the word.
        ''' </summary>
        Private Const Blank As String = "________"

        ''' <summary>
        ''' How often a word is blanked: 1 blanks every word, 3 every third. The grid keeps it
        ''' within 1 to 10.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property Increment() As Integer = 3

        ''' <summary>
        ''' Whether the missing words of each sentence are listed below it.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property ShowMissingWords() As Boolean = True

        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim propEnum As PropertyEnumerator = GetInitialProperties(propGrid)
            Dim lastPropEnum As PropertyEnumerator

            lastPropEnum = propGrid.AppendProperty(propEnum, 4, "Increment", Me, "Increment", "")
            lastPropEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            lastPropEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            lastPropEnum.Property.Comment = "Determine the frequency of words removed. For example, 1 = every word, 2 = every second word, etc. A sentence shorter than that loses its longest word. Valid values: 1 to 10"

            lastPropEnum = propGrid.AppendProperty(propEnum, 2, "Show Missing Words", Me, "ShowMissingWords", "")
            lastPropEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            lastPropEnum.Property.Value.Look = New PropertyCheckboxLook
            lastPropEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            lastPropEnum.Property.Comment = "Show the missing words of each sentence in a word bank below the sentence."

            GetFinalProperties(propGrid)
        End Sub

        Public Sub New()
            ElementName = "Sentences.MissingWords"
            Name = "Missing Words"
            Instructions.MyText = "Words are missing from the sentences below. Fill in each blank with the word that belongs there."
        End Sub

        ''' <summary>
        ''' Replaces ValueSets with one entry per chosen sentence: the sentence with blanks, the
        ''' key and the missing words.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            DuplicateCount = 0
            ValueSets.Clear()
            For Each mySentence As Sentence In PickSentences(SentencePool, NumberOfQuestions, Randomized)
                Dim valueSet As MissingWordsValueSet = CreateValueSet(mySentence.OriginalText.Trim)
                For Each earlier As MissingWordsValueSet In ValueSets
                    If earlier.AnswerText = valueSet.AnswerText Then
                        DuplicateCount += 1
                        Exit For
                    End If
                Next
                ValueSets.Add(valueSet)
            Next
            If DuplicateCount > 0 Then IsDuplicates = True
        End Sub

        ''' <summary>
        ''' Blanks every Increment-th word of the sentence, the first word counting as 1, so with
        ''' Increment 3 the third, sixth and ninth words go. A sentence with no word blanked that
        ''' way loses one of its longest words. Punctuation around a word stays beside its blank.
        ''' The missing words are listed in alphabetical order, so the list does not give their
        ''' order away.
        ''' </summary>
        Private Function CreateValueSet(ByVal sentence As String) As MissingWordsValueSet
            Dim words() As String = SplitWords(sentence)
            Dim blanked As New List(Of Integer)
            Dim interval As Integer = Math.Max(1, Increment)
            For index As Integer = interval - 1 To words.Length - 1 Step interval
                blanked.Add(index)
            Next
            If blanked.Count = 0 Then
                Dim longWord As Integer = PickLongWord(words, Nothing)
                If longWord >= 0 Then blanked.Add(longWord)
            End If

            Dim withBlanks(words.Length - 1) As String
            Dim withAnswers(words.Length - 1) As String
            Dim missing As New List(Of String)
            For index As Integer = 0 To words.Length - 1
                Dim leading As String = Nothing, core As String = Nothing, trailing As String = Nothing
                SplitWord(words(index), leading, core, trailing)
                If blanked.Contains(index) AndAlso core <> String.Empty Then
                    withBlanks(index) = leading & Blank & trailing
                    withAnswers(index) = leading & "[" & core & "]" & trailing
                    missing.Add(core)
                Else
                    withBlanks(index) = words(index)
                    withAnswers(index) = words(index)
                End If
            Next
            missing.Sort(StringComparer.CurrentCultureIgnoreCase)

            Dim valueSet As New MissingWordsValueSet
            valueSet.MissingWordsText = String.Join(" ", withBlanks)
            valueSet.AnswerText = String.Join(" ", withAnswers)
            valueSet.MissingWords = String.Join(",  ", missing.ToArray)
            Return valueSet
        End Function

        Protected Overrides Function CreateExercise(ByVal valueSet As MissingWordsValueSet) As ActivityItem
            Return New MissingWordsExercise(valueSet)
        End Function

        Public Overrides Sub RefreshStructure()
            For Each myExercise As MissingWordsExercise In Items
                myExercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, ShowMissingWords)
                myExercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
                myExercise.CalculateDimensions()
            Next
        End Sub

    End Class

End Namespace
