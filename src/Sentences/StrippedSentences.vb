Imports ZallaLor.VocabularyWF5.Items

Namespace Sentences

    ''' <summary>
    ''' Worksheet activity that shows each chosen sentence without its capital letters and
    ''' punctuation marks. Pupils write the sentence correctly on the answer lines below; the key
    ''' shows the original sentence over the lines. ChangeSentence makes the text shown, so
    ''' Spelling Hunt takes the rest from here.
    ''' </summary>
    Public Class StrippedSentences
        Inherits SentenceAnswerLinesActivity(Of StrippedSentencesValueSet)

        Public Sub New()
            ElementName = "Sentences.StrippedSentences"
            Name = "Stripped Sentences"
            Instructions.MyText = "The capital letters and punctuation marks have been removed from the sentences below. Write each sentence correctly on the lines provided."
        End Sub

        ''' <summary>
        ''' Replaces ValueSets with one entry per chosen sentence: the sentence and its stripped
        ''' text.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            DuplicateCount = 0
            ValueSets.Clear()
            For Each mySentence As Sentence In PickSentences(SentencePool, NumberOfQuestions, Randomized)
                Dim valueSet As New StrippedSentencesValueSet
                valueSet.OriginalSentence = mySentence.OriginalText.Trim
                valueSet.StrippedSentence = ChangeSentence(valueSet.OriginalSentence)
                For Each earlier As StrippedSentencesValueSet In ValueSets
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
        ''' The text shown for the sentence. Here the sentence in small letters without
        ''' punctuation marks or symbols: "Yes, it's
        ''' Sam's well-known dog." gives "yes its sams well known dog". A dash or hyphen becomes a
        ''' space, so the words on both sides of it stay apart.
        ''' </summary>
        Protected Overridable Function ChangeSentence(ByVal sentence As String) As String
            Dim stripped As New System.Text.StringBuilder
            For Each myChar As Char In sentence.ToLower(Globalization.CultureInfo.CurrentCulture)
                If Char.GetUnicodeCategory(myChar) = Globalization.UnicodeCategory.DashPunctuation Then
                    stripped.Append(" "c)
                ElseIf Not Char.IsPunctuation(myChar) AndAlso Not Char.IsSymbol(myChar) Then
                    stripped.Append(myChar)
                End If
            Next
            Return String.Join(" ", SplitWords(stripped.ToString))
        End Function

        Protected Overrides Function CreateExercise(ByVal valueSet As StrippedSentencesValueSet) As ActivityItem
            Return New StrippedSentencesExercise(valueSet)
        End Function

        ''' <summary>
        ''' Each exercise gets its font and text before CalculateDimensions reads its label width.
        ''' </summary>
        Public Overrides Sub RefreshStructure()
            For Each myExercise As StrippedSentencesExercise In Items
                myExercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, _
                          Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, _
                          AnswerLineSpacing, AdditionalAnswerLines, Appearance.MyAnswerLineDashStyle)
                myExercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next
            For Each myExercise As StrippedSentencesExercise In Items
                myExercise.CalculateDimensions()
            Next
        End Sub

    End Class

End Namespace
