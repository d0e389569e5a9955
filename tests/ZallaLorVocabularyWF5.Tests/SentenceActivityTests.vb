Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData

''' <summary>
''' The sentence activities that take sentences apart, each through a document: added from the
''' catalogue, generated from the default sentences, drawn as worksheet and key, saved and
''' reopened.
''' </summary>
Public Class SentenceActivityTests

    ''' <summary>
    ''' Adds the activity, draws the sheet and the key, and checks that a reopened copy draws the
    ''' same sheet. Returns the reopened activity.
    ''' </summary>
    Private Shared Function AddDrawReopen(ByVal className As String) As Element
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim added As Element = TestDocument.AddActivity(doc, className)
        Assert.Equal(className, added.ElementName)
        Dim sheet As Bitmap = TestDocument.DrawPage(doc, 0, False)
        Dim key As Bitmap = TestDocument.DrawPage(doc, 0, True)
        ' The sheet must have more than 500 inked pixels, so an empty or nearly empty page fails;
        ' the class name in each message tells the five tests' failures apart.
        Dim ink As Integer = TestDocument.InkCount(sheet)
        Assert.True(ink > 500, className & " ink " & ink)
        ' The key has to differ from the sheet in at least one pixel, which shows that answers are
        ' drawn only on the key.
        Dim keyDifference As Integer = TestDocument.DifferenceCount(sheet, key)
        Assert.True(keyDifference > 0, className & " key difference " & keyDifference)

        Dim reopened As UDocument = TestDocument.SaveAndReopen(doc)
        Dim elements As List(Of Element) = TestDocument.Elements(reopened)
        ' Only one activity was added, so the reopened copy must hold exactly that one element and
        ' nothing more.
        Assert.Equal(1, elements.Count)
        Assert.Equal(className, elements(0).ElementName)
        ' Zero differing pixels means the saved data rebuilds the same drawing, so any generated
        ' choice that is not saved shows up here.
        Assert.Equal(0, TestDocument.DifferenceCount(sheet, TestDocument.DrawPage(reopened, 0, False)))
        Assert.Equal(0, TestDocument.DifferenceCount(key, TestDocument.DrawPage(reopened, 0, True)))
        ' The reopened element is returned, so each test checks the value sets as read back from
        ' the file, not the ones in memory.
        Return elements(0)
    End Function

    <Fact>
    Public Sub ScrambledSentences()
        ' DirectCast throws if the catalogue name builds an activity of another type.
        Dim activity As Sentences.ScrambledSentences = DirectCast(AddDrawReopen("Sentences.ScrambledSentences"), Sentences.ScrambledSentences)
        Assert.Equal(10, activity.ValueSets.Count)
        For Each valueSet As Sentences.ScrambledSentencesValueSet In activity.ValueSets
            Assert.Contains(" / ", valueSet.ScrambledSentence)
            ' Joining the chunks with spaces and dropping the original's final period shows
            ' whether the order changed, e.g. "The cat sat." against "sat / The cat" gives "The
            ' cat sat" and "sat The cat", which differ.
            Assert.NotEqual(valueSet.OriginalSentence.TrimEnd("."c), valueSet.ScrambledSentence.Replace(" / ", " "))
        Next
    End Sub

    <Fact>
    Public Sub StrippedSentences()
        Dim activity As Sentences.StrippedSentences = DirectCast(AddDrawReopen("Sentences.StrippedSentences"), Sentences.StrippedSentences)
        Assert.Equal(10, activity.ValueSets.Count)
        For Each valueSet As Sentences.StrippedSentencesValueSet In activity.ValueSets
            ' A stripped sentence is all lower case and has no period, so it cannot match its
            ' original.
            Assert.Equal(valueSet.StrippedSentence.ToLowerInvariant, valueSet.StrippedSentence)
            Assert.DoesNotContain(".", valueSet.StrippedSentence)
            Assert.NotEqual(valueSet.OriginalSentence, valueSet.StrippedSentence)
        Next
    End Sub

    <Fact>
    Public Sub MissingWords()
        Dim activity As Sentences.MissingWords = DirectCast(AddDrawReopen("Sentences.MissingWords"), Sentences.MissingWords)
        Assert.Equal(10, activity.ValueSets.Count)
        For Each valueSet As Sentences.MissingWordsValueSet In activity.ValueSets
            Assert.Contains("____", valueSet.MissingWordsText)
            Assert.Contains("[", valueSet.AnswerText)
            ' Every value set must have at least one missing word behind its blanks and bracketed
            ' answers.
            Assert.NotEqual(String.Empty, valueSet.MissingWords)
        Next
    End Sub

    <Fact>
    Public Sub SentenceParsing()
        Dim activity As Sentences.SentenceParsing = DirectCast(AddDrawReopen("Sentences.SentenceParsing"), Sentences.SentenceParsing)
        Assert.Equal(10, activity.ValueSets.Count)
        ' ParsedSentences may hold more entries than the ten value sets.
        Assert.True(activity.ParsedSentences.Count >= 10, "parsed " & activity.ParsedSentences.Count)
        For Each valueSet As Sentences.SentenceParsingValueSet In activity.ValueSets
            Assert.True(valueSet.ParsedSentence.Length < valueSet.SentenceKey.Length)
            ' The key is the parsed sentence with its parsed items added in brackets, which is why
            ' it is the longer of the two.
            Assert.Contains("[" & valueSet.ParsedItems & "]", valueSet.SentenceKey)
        Next
    End Sub

    <Fact>
    Public Sub SpellingHunt()
        Dim activity As Sentences.SpellingHunt = DirectCast(AddDrawReopen("Sentences.SpellingHunt"), Sentences.SpellingHunt)
        Assert.Equal(10, activity.ValueSets.Count)
        For Each valueSet As Sentences.StrippedSentencesValueSet In activity.ValueSets
            Assert.NotEqual(valueSet.OriginalSentence, valueSet.StrippedSentence)
            ' Splitting on single spaces gives the same word count, so misspellings replace words
            ' in place without adding or removing any.
            Assert.Equal(valueSet.OriginalSentence.Split(" "c).Length, valueSet.StrippedSentence.Split(" "c).Length)
        Next
    End Sub

End Class
