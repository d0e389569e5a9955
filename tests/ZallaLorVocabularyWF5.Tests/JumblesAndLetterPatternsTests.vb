Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData

''' <summary>
''' Jumbles (word lists) and Letter Patterns (miscellaneous), each through a document: added from
''' the catalogue, drawn as worksheet and key, saved and reopened.
''' </summary>
Public Class JumblesAndLetterPatternsTests

    ''' <summary>
    ''' Adds the activity, draws the sheet and the key, and checks that a reopened copy draws the
    ''' same sheet. Returns the reopened activity.
    ''' </summary>
    Private Shared Function AddDrawReopen(ByVal className As String) As Element
        Dim doc As UDocument = TestDocument.NewDocument()
        Assert.Equal(className, TestDocument.AddActivity(doc, className).ElementName)
        Dim sheet As Bitmap = TestDocument.DrawPage(doc, 0, False)
        Dim key As Bitmap = TestDocument.DrawPage(doc, 0, True)
        Dim ink As Integer = TestDocument.InkCount(sheet)
        Assert.True(ink > 500, className & " ink " & ink)
        Dim keyDifference As Integer = TestDocument.DifferenceCount(sheet, key)
        Assert.True(keyDifference > 0, className & " key difference " & keyDifference)

        Dim reopened As UDocument = TestDocument.SaveAndReopen(doc)
        Dim elements As List(Of Element) = TestDocument.Elements(reopened)
        Assert.Equal(1, elements.Count)
        Assert.Equal(className, elements(0).ElementName)
        Assert.Equal(0, TestDocument.DifferenceCount(sheet, TestDocument.DrawPage(reopened, 0, False)))
        Return elements(0)
    End Function

    ''' <summary>The letters of a text, lower case and sorted.</summary>
    Private Shared Function SortedLetters(ByVal text As String) As String
        Dim letters As New List(Of Char)
        For Each c As Char In text.ToLowerInvariant
            If Char.IsLetterOrDigit(c) Then letters.Add(c)
        Next
        letters.Sort()
        Return New String(letters.ToArray)
    End Function

    <Fact>
    Public Sub Jumbles()
        Dim activity As Wordlists.Jumbles = DirectCast(AddDrawReopen("Wordlists.Jumbles"), Wordlists.Jumbles)
        Assert.Equal(10, activity.ValueSets.Count)
        ' Each jumble is an anagram of its word, and differs from it when it can.
        For Each valueSet As Wordlists.MissingLettersValueSet In activity.ValueSets
            Assert.Equal(SortedLetters(valueSet.Word), SortedLetters(valueSet.ModifiedWord))
            If Wordlists.Jumbles.HasDifferentLetters(valueSet.Word) Then
                Assert.NotEqual(valueSet.Word.ToLowerInvariant, valueSet.ModifiedWord.ToLowerInvariant)
            End If
        Next
    End Sub

    <Fact>
    Public Sub LetterPatterns()
        Dim activity As Miscellaneous.LetterPatterns = DirectCast(AddDrawReopen("Miscellaneous.LetterPatterns"), Miscellaneous.LetterPatterns)
        Assert.Equal(10, activity.ValueSets.Count)
    End Sub

End Class
