Imports System.Windows.Forms
Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.TextActivities

''' <summary>
''' The text activities made from the passage: each is added to a document, drawn as worksheet
''' and answer key, saved, reopened and drawn again.
''' </summary>
Public Class TextActivityTests

    ''' <summary>
    ''' Adds the activity, checks that the sheet has ink and the key differs from it, saves and
    ''' reopens the document, and checks that the reopened sheet draws the same. Returns the
    ''' activity as added and as reopened.
    ''' </summary>
    Private Shared Function AddDrawReopen(ByVal className As String, ByRef reopened As Element) As Element
        ' Each call builds its own new document, so what one activity test adds or changes cannot
        ' alter another test's pages.
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim activity As Element = TestDocument.AddActivity(doc, className)
        Assert.Equal(className, activity.ElementName)

        ' Page 0 is drawn twice from the same document, once as worksheet and once as answer key.
        ' Both bitmaps are kept so the reopened document can be compared against them pixel by
        ' pixel.
        Dim sheet As Bitmap = TestDocument.DrawPage(doc, 0, False)
        Dim key As Bitmap = TestDocument.DrawPage(doc, 0, True)
        Dim ink As Integer = TestDocument.InkCount(sheet)
        ' InkCount samples only every second pixel in each direction, so 500 counts sampled
        ' pixels, roughly a quarter of the real ink.
        Assert.True(ink > 500, "ink " & ink)
        Dim keyDifference As Integer = TestDocument.DifferenceCount(sheet, key)
        ' Any differing sampled pixel shows that the key draws something the sheet does not.
        Assert.True(keyDifference > 0, "key difference " & keyDifference)

        ' SaveAndReopen writes a fresh temporary file and loads it into a second document, leaving
        ' doc itself unchanged.
        Dim reopenedDoc As UDocument = TestDocument.SaveAndReopen(doc)
        Dim elements As List(Of Element) = TestDocument.Elements(reopenedDoc)
        Assert.Equal(1, elements.Count)
        reopened = elements(0)
        Assert.Equal(className, reopened.ElementName)
        ' Zero sampled differences means the file keeps whatever the generation chose, such as the
        ' blanks or the sentence order, rather than generating it again on opening.
        Assert.Equal(0, TestDocument.DifferenceCount(sheet, TestDocument.DrawPage(reopenedDoc, 0, False)))
        Assert.Equal(0, TestDocument.DifferenceCount(key, TestDocument.DrawPage(reopenedDoc, 0, True)))
        ' The activity as added is the return value and the reopened one goes out through the
        ' ByRef argument, so callers can compare the two.
        Return activity
    End Function

    <Fact>
    Public Sub ClozeBlanksWordsWithAWordBank()
        Dim reopened As Element = Nothing
        Dim cloze As Cloze = DirectCast(AddDrawReopen("TextActivities.Cloze", reopened), Cloze)
        Assert.NotEqual(String.Empty, cloze.ClozeWords)
        Assert.True(cloze.WordBankWords.Count > 0, "word bank " & cloze.WordBankWords.Count)
        Assert.Equal(cloze.ClozeWords, DirectCast(reopened, Cloze).ClozeWords)

        ' The words picked in the cloze editor are the blanks after OK.
        Dim word As String = CStr(cloze.WordBankWords(0))
        ' EditElement2 shows the editor and blocks until it closes. The Windows Forms timer ticks
        ' through the message loop the editor runs, so the handler can find the open editor and
        ' press its buttons.
        Using picker As New Timer With {.Interval = 100}
            AddHandler picker.Tick, Sub(sender As Object, e As System.EventArgs)
                                        For Each form As Form In Application.OpenForms
                                            Dim editor As FormClozeEditor = TryCast(form, FormClozeEditor)
                                            If editor Is Nothing Then Continue For
                                            ' Stopping first keeps later ticks from driving the
                                            ' editor again while it closes.
                                            picker.Stop()
                                            editor.ComboBoxIncrement.SelectedIndex = 0
                                            editor.CheckBoxSpecificRemove.Checked = True
                                            editor.TextBoxSpecificRemove.Text = word
                                            editor.ButtonMarkWords.PerformClick()
                                            editor.ButtonOK.PerformClick()
                                            Return
                                        Next
                                    End Sub
            picker.Start()
            ' True means the edit was accepted through OK.
            Assert.True(cloze.EditElement2())
        End Using
        ' After marking only the one chosen word, every blank in the word bank is that word,
        ' compared without case.
        Assert.All(cloze.WordBankWords.Cast(Of String), Sub(blank) Assert.Equal(word, blank, ignoreCase:=True))
    End Sub

    <Fact>
    Public Sub MixedUpTextMixesTheSentences()
        Dim reopened As Element = Nothing
        Dim mixed As MixedUpText = DirectCast(AddDrawReopen("TextActivities.MixedUpText", reopened), MixedUpText)
        ' With a single sentence, mixing could not change anything.
        Assert.True(mixed.Sentences.Count > 1, "sentences " & mixed.Sentences.Count)
        Dim reopenedMixed As MixedUpText = DirectCast(reopened, MixedUpText)
        ' The order is stored with the document and restored as it was, not shuffled again on
        ' opening.
        Assert.Equal(mixed.SentenceOrder, reopenedMixed.SentenceOrder)
        Assert.Equal(mixed.Sentences(0).AcquireText(), reopenedMixed.Sentences(0).AcquireText())
    End Sub

    <Fact>
    Public Sub MissingLettersTakesLettersOut()
        Dim reopened As Element = Nothing
        Dim missing As TextActivities.MissingLetters = DirectCast(AddDrawReopen("TextActivities.MissingLetters", reopened), TextActivities.MissingLetters)
        Assert.NotEqual(String.Empty, missing.MissingPositions)
        Assert.Equal(missing.MissingPositions, DirectCast(reopened, TextActivities.MissingLetters).MissingPositions)
    End Sub

    <Fact>
    Public Sub PunctuationTakesThePunctuationOut()
        Dim reopened As Element = Nothing
        Dim punctuation As Punctuation = DirectCast(AddDrawReopen("TextActivities.Punctuation", reopened), Punctuation)
        Assert.DoesNotContain(".", punctuation.TextWorksheet.Text)
        Assert.DoesNotContain(",", punctuation.TextWorksheet.Text)
        ' The key keeps one character for each character of the original text, punctuation
        ' included.
        Assert.Equal(punctuation.MyText.Length, punctuation.TextAnswerKey.Characters.Count)
    End Sub

End Class
