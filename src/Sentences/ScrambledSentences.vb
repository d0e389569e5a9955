Imports ZallaLor.VocabularyWF5.Items

Namespace Sentences

    ''' <summary>
    ''' Worksheet activity that shows the words of each chosen sentence in a shuffled order.
    ''' Pupils write the sentence in its right order on the answer lines below; the key shows the
    ''' sentence over the lines.
    ''' </summary>
    Public Class ScrambledSentences
        Inherits SentenceAnswerLinesActivity(Of ScrambledSentencesValueSet)

        ''' <summary>
        ''' Put between the shuffled words, so that pupils see where each word ends.
        ''' </summary>
        Private Const WordSeparator As String = " / "

        Public Sub New()
            ElementName = "Sentences.ScrambledSentences"
            Name = "Scrambled Sentences"
            Instructions.MyText = "The words of each sentence below are mixed up. Put the words in the right order and write the sentence on the lines provided."
        End Sub

        ''' <summary>
        ''' Replaces ValueSets with one entry per chosen sentence: the sentence and its words
        ''' shuffled.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            DuplicateCount = 0
            ValueSets.Clear()
            For Each mySentence As Sentence In PickSentences(SentencePool, NumberOfQuestions, Randomized)
                Dim valueSet As New ScrambledSentencesValueSet
                valueSet.OriginalSentence = mySentence.OriginalText.Trim
                valueSet.ScrambledSentence = ScrambleSentence(valueSet.OriginalSentence)
                For Each earlier As ScrambledSentencesValueSet In ValueSets
                    If earlier.OriginalSentence = valueSet.OriginalSentence Then
                        DuplicateCount += 1
                        Exit For
                    End If
                Next
                ValueSets.Add(valueSet)
            Next
            If DuplicateCount > 0 Then IsDuplicates = True
        End Sub

        ''' <summary>
        ''' The words of the sentence in a new order, joined by slashes. The end mark (. ! ?) is
        ''' left off, since it would show the last word; capitals stay. A sentence of two or more
        ''' different words never comes back in its own order.
        ''' </summary>
        Private Shared Function ScrambleSentence(ByVal sentence As String) As String
            Dim words As New List(Of String)(SplitWords(sentence))
            If words.Count > 0 Then
                words(words.Count - 1) = words(words.Count - 1).TrimEnd("."c, "!"c, "?"c)
                If words(words.Count - 1) = String.Empty Then words.RemoveAt(words.Count - 1)
            End If
            Dim ordered As String = String.Join(WordSeparator, words.ToArray)

            Dim scrambled As String = ordered
            ' Ten tries are plenty: only sentences of two or three words come back in order often.
            For attempt As Integer = 1 To 10
                Dim shuffled As New List(Of String)
                For Each index As Integer In Utilities.GetRandomizedIntegers(words.Count)
                    shuffled.Add(words(index))
                Next
                scrambled = String.Join(WordSeparator, shuffled.ToArray)
                If scrambled <> ordered Then Exit For
            Next
            Return scrambled
        End Function

        Protected Overrides Function CreateExercise(ByVal valueSet As ScrambledSentencesValueSet) As ActivityItem
            Return New ScrambledSentencesExercise(valueSet)
        End Function

        ''' <summary>
        ''' Each exercise gets its font and text before CalculateDimensions reads its label width.
        ''' </summary>
        Public Overrides Sub RefreshStructure()
            For Each myExercise As ScrambledSentencesExercise In Items
                myExercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, _
                          Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, _
                          AnswerLineSpacing, AdditionalAnswerLines, Appearance.MyAnswerLineDashStyle)
                myExercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next
            For Each myExercise As ScrambledSentencesExercise In Items
                myExercise.CalculateDimensions()
            Next
        End Sub

    End Class

End Namespace
