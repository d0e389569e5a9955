Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Sentences
    ''' <summary>
    ''' What the activities that take sentences apart (scrambled, stripped, missing words,
    ''' parsing, spelling hunt) share: choosing the sentences of a worksheet and splitting a
    ''' sentence into its words.
    ''' </summary>
    Friend Module SentenceWordUtilities

        ''' <summary>
        ''' Copies of up to howMany sentences of the pool, picked at random or from the top. A
        ''' pool smaller than howMany gives all its sentences; an empty pool gives the safety
        ''' sentence, so an activity never is left without questions.
        ''' </summary>
        Public Function PickSentences(ByVal pool As TCollection(Of Sentence), ByVal howMany As Integer, ByVal randomized As Boolean) As TCollection(Of Sentence)
            Dim picked As New TCollection(Of Sentence)
            For Each index As Integer In PickIndexes(pool.Count, howMany, randomized)
                picked.Add(CType(pool(index).Clone, Sentence))
            Next
            If picked.Count = 0 Then picked.Add(SentenceUtilities.GetSafetySentence)
            Return picked
        End Function

        ''' <summary>
        ''' Up to howMany indexes of 0 to count - 1, shuffled or in order.
        ''' </summary>
        Public Function PickIndexes(ByVal count As Integer, ByVal howMany As Integer, ByVal randomized As Boolean) As ArrayList
            If randomized Then Return Utilities.GetRandomIndexArray(count, howMany)
            Return Utilities.GetNonRandomIndexArray(count, howMany)
        End Function

        ''' <summary>
        ''' The words of a sentence as they stand, punctuation included ("garden."), split on
        ''' white space. Joining them with single spaces gives the sentence back.
        ''' </summary>
        Public Function SplitWords(ByVal sentence As String) As String()
            If sentence Is Nothing Then Return New String() {}
            Return sentence.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Function

        ''' <summary>
        ''' Splits a word as SplitWords gives it into the punctuation before it, the word itself
        ''' and the punctuation after it: (Stop!) gives "(", "Stop" and "!)". A word without
        ''' letters or digits is all leading punctuation.
        ''' </summary>
        Public Sub SplitWord(ByVal word As String, ByRef leading As String, ByRef core As String, ByRef trailing As String)
            Dim first As Integer = 0
            While first < word.Length AndAlso Not Char.IsLetterOrDigit(word(first))
                first += 1
            End While
            If first = word.Length Then
                leading = word : core = String.Empty : trailing = String.Empty
                Return
            End If
            Dim last As Integer = word.Length - 1
            While Not Char.IsLetterOrDigit(word(last))
                last -= 1
            End While
            leading = word.Substring(0, first)
            core = word.Substring(first, last - first + 1)
            trailing = word.Substring(last + 1)
        End Sub

        ''' <summary>
        ''' The index of one word of the sentence, taken at random from the longest ones as
        ''' Spelling Quest takes them: a word of more than three letters if there is one, else
        ''' of more than two, else of two. -1 when no word has two letters. Indexes in skip are
        ''' passed over.
        ''' </summary>
        Public Function PickLongWord(ByVal words() As String, ByVal skip As ICollection(Of Integer)) As Integer
            Dim order As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(words.Length)
            For minimumLength As Integer = 3 To 1 Step -1
                For Each index As Integer In order
                    If skip IsNot Nothing AndAlso skip.Contains(index) Then Continue For
                    Dim leading As String = Nothing, core As String = Nothing, trailing As String = Nothing
                    SplitWord(words(index), leading, core, trailing)
                    If core.Length > minimumLength Then Return index
                Next
            Next
            Return -1
        End Function

    End Module
End Namespace
