Namespace Sentences

    ''' <summary>
    ''' Worksheet activity that shows each chosen sentence with one word misspelt. Pupils find
    ''' the word and write the sentence correctly on the answer lines below; the key shows the
    ''' original sentence over the lines. The layout is that of Stripped Sentences, so the
    ''' activity is one with another ChangeSentence: StrippedSentence holds the misspelt sentence.
    ''' </summary>
    Public Class SpellingHunt
        Inherits StrippedSentences

        Public Sub New()
            ElementName = "Sentences.SpellingHunt"
            Name = "Spelling Hunt"
            Instructions.MyText = "Each sentence below has one misspelled word. Find the word and write the sentence with the correct spelling on the lines provided."
        End Sub

        ''' <summary>
        ''' The sentence with one of its longer words, taken at random, replaced by a misspelling
        ''' of it from SpellingUtilities (as Spelling Quest does for a line of text). The
        ''' punctuation around the word stays. A sentence without a word of two letters comes
        ''' back unchanged.
        ''' </summary>
        Protected Overrides Function ChangeSentence(ByVal sentence As String) As String
            Dim words() As String = SplitWords(sentence)
            Dim index As Integer = PickLongWord(words, Nothing)
            If index < 0 Then Return sentence
            Dim leading As String = Nothing, core As String = Nothing, trailing As String = Nothing
            SplitWord(words(index), leading, core, trailing)
            words(index) = leading & SpellingUtilities.GetMisspelling(core) & trailing
            Return String.Join(" ", words)
        End Function

    End Class

End Namespace
