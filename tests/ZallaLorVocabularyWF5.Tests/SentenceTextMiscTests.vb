Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Miscellaneous
Imports ZallaLor.VocabularyWF5.TextActivities

''' <summary>
''' Sentence, text and word-grid activities and the Text Block, each through a document, and the
''' rules they rest on: the Boggle solver, the cryptogram code and rich text formatting.
''' </summary>
Public Class SentenceTextMiscTests

    ''' <summary>
    ''' The activity is added from the catalogue and generated from the default sentences or text;
    ''' its sheet has ink, its key (where it has one) differs from the sheet, and the saved and
    ''' reopened document draws the same sheet and key.
    ''' </summary>
    <Theory>
    <InlineData("Sentences.ShortAnswer", False)>
    <InlineData("Sentences.SentenceFinishers", True)>
    <InlineData("Sentences.SentenceMatchups", True)>
    <InlineData("TextActivities.Cryptogram", True)>
    <InlineData("TextActivities.Dictation", True)>
    <InlineData("TextActivities.SpellingQuest", True)>
    <InlineData("TextActivities.WordCounts", False)>
    <InlineData("Miscellaneous.Boggle", True)>
    Public Sub ActivityDrawsSavesAndReopens(ByVal className As String, ByVal hasKey As Boolean)
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim activity As Element = TestDocument.AddActivity(doc, className)
        Assert.Equal(className, activity.ElementName)
        Dim sentenceActivity As Sentences.SentenceActivity = TryCast(activity, Sentences.SentenceActivity)
        If sentenceActivity IsNot Nothing Then
            ' With fewer sentences than questions, the sentences repeat to fill the questions.
            Dim pool As MyCollections.TCollection(Of Sentences.Sentence) = Sentences.SentenceUtilities.GetDefaultSentences()
            Do While pool.Count > 6
                pool.RemoveAt(6)
            Loop
            sentenceActivity.ShowDuplicateWarning = False
            sentenceActivity.ApplySentenceCollection(pool, String.Empty)
            doc.RefreshActiveElementAndBuild()
            Assert.Equal(sentenceActivity.NumberOfQuestions, sentenceActivity.Items.Count)
        End If
        Dim sheet As Bitmap = TestDocument.DrawPage(doc, 0, False)
        Dim key As Bitmap = TestDocument.DrawPage(doc, 0, True)
        Dim ink As Integer = TestDocument.InkCount(sheet)
        Assert.True(ink > 500, "ink " & ink)
        Dim keyDifference As Integer = TestDocument.DifferenceCount(sheet, key)
        Assert.True(hasKey = (keyDifference > 0), "key difference " & keyDifference)

        Dim reopened As UDocument = TestDocument.SaveAndReopen(doc)
        Dim elements As List(Of Element) = TestDocument.Elements(reopened)
        Assert.Equal(1, elements.Count)
        Assert.Equal(className, elements(0).ElementName)
        Assert.Equal(0, TestDocument.DifferenceCount(sheet, TestDocument.DrawPage(reopened, 0, False)))
        Assert.Equal(0, TestDocument.DifferenceCount(key, TestDocument.DrawPage(reopened, 0, True)))
    End Sub

    ''' <summary>
    ''' A plain, a bold, an italic and a bigger (20 point) run in a 12 point text. The runs are
    ''' parted by commas, as Mono's RTF reader loses runs of a single character (such as a lone
    ''' space between two runs).
    ''' </summary>
    Private Const FormattedRtf As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\pard\f0\fs24 Abc \b Bold\b0 , \i Italic\i0 , \fs40 Big\fs24\par}"

    ''' <summary>
    ''' Checks the style and size of each character of "Abc Bold, Italic, Big" (a line break at the
    ''' end is not checked).
    ''' </summary>
    Private Shared Sub AssertFormatting(ByVal characters As IList(Of RichTextCharacter))
        Dim text As String = "Abc Bold, Italic, Big"
        Assert.True(characters.Count >= text.Length, "characters " & characters.Count)
        For i As Integer = 0 To text.Length - 1
            Dim character As RichTextCharacter = characters(i)
            Assert.Equal(text.Substring(i, 1), character.Text)
            Assert.True(character.Font.Bold = (i >= 4 AndAlso i < 8), "bold at " & i)
            Assert.True(character.Font.Italic = (i >= 10 AndAlso i < 16), "italic at " & i)
            Assert.Equal(If(i >= 18, 20.0F, 12.0F), character.Font.Size)
        Next
    End Sub

    <Fact>
    Public Sub RichTextKeepsFormattingPerCharacterThroughRtf()
        Dim read As RichText = RichTextUtilities.ProcessText(FormattedRtf)
        AssertFormatting(read.Characters)

        Dim sentence As New RichTextSentence
        For Each character As RichTextCharacter In read.Characters
            sentence.Characters.Add(character)
        Next
        sentence.ConvertRtfToCharacters(sentence.ConvertCharactersToRtf())
        AssertFormatting(sentence.Characters)
    End Sub

    ''' <summary>
    ''' The formatting of the Text Block's RTF reaches the laid-out characters of the page, and the
    ''' reopened document draws the same page.
    ''' </summary>
    <Fact>
    Public Sub TextBlockLaysOutFormattedText()
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim block As New DesignElements.TextElement
        doc.AddElement(block)
        block.MyRtfText = FormattedRtf
        block.AllowFontSizeOverride = False
        doc.RefreshAllElementsAndBuild()

        Dim laidOut As New List(Of RichTextCharacter)
        For Each section As PageSectionSegment In doc.DocumentPages.Pages(0).SectionSegments
            For Each segment As PageElementSegment In section.ElementSegments
                For Each part As PageElementPart In segment.Parts
                    For Each item As Item In part.Items
                        Dim line As RichTextLineItem = TryCast(item, RichTextLineItem)
                        If line IsNot Nothing Then laidOut.AddRange(line.Characters)
                    Next
                Next
            Next
        Next
        AssertFormatting(laidOut)

        Dim sheet As Bitmap = TestDocument.DrawPage(doc, 0, False)
        Assert.True(TestDocument.InkCount(sheet) > 100, "ink " & TestDocument.InkCount(sheet))
        Dim reopened As UDocument = TestDocument.SaveAndReopen(doc)
        Assert.Equal(0, TestDocument.DifferenceCount(sheet, TestDocument.DrawPage(reopened, 0, False)))
    End Sub

    ''' <summary>
    ''' On the board
    '''   C A T
    '''   O Q S     (Q is the "Qu" face)
    '''   D E R
    ''' the solver finds the dictionary words that a path of touching cells, each used once, spells.
    ''' </summary>
    <Fact>
    Public Sub BoggleSolverFindsExactlyTheWordsInTheGrid()
        Dim dictionary As New BoggleDictionary(New String() { _
            "cat", "cats", "act", "taco", "coats", "oats", "cod", "quest", "request", "red", "rest", _
            "tact", "dart", "set", "quad", "toad", "cog", "queue"})
        ' Not on the board: tact (one T), act (C does not touch T), dart and quad (A does not
        ' touch D), set (E does not touch T), toad (T does not touch O), request (one E), cog
        ' (no G), queue (one Qu).
        Dim expected() As String = {"cat", "cats", "coats", "cod", "oats", "quest", "red", "rest", "taco"}

        Dim found As New List(Of String)
        For Each word As BoggleWordDto In New BoggleSolver(dictionary).Solve("CATOQSDER", 3).Solutions
            found.Add(word.Word)
        Next
        Assert.Equal(expected, found.ToArray)
    End Sub

    ''' <summary>
    ''' For each decoder type, the cryptogram code pairs the 26 letters one to one, and the coded
    ''' worksheet text decodes back to the passage through the saved decoder.
    ''' </summary>
    <Fact>
    Public Sub CryptogramCodeIsOneToOneAndDecodesBack()
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim cryptogram As Cryptogram = DirectCast(TestDocument.AddActivity(doc, "TextActivities.Cryptogram"), Cryptogram)
        Dim alphabet As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        For Each decoderType As Enumerations.DecoderTypeEnumeration In [Enum].GetValues(GetType(Enumerations.DecoderTypeEnumeration))
            cryptogram.MyDecoderProperties.DecoderType = decoderType
            cryptogram.ExerciseSetGenerate()
            ' DecoderKey holds the code letters, DecoderScript the plain letters they stand for.
            Dim codeLetters() As String = cryptogram.DecoderKey.ToUpperInvariant.Split(","c)
            Dim plainLetters() As String = cryptogram.DecoderScript.ToUpperInvariant.Split(","c)
            Dim decode As New Dictionary(Of Char, Char)
            For i As Integer = 0 To codeLetters.Length - 1
                decode.Add(codeLetters(i)(0), plainLetters(i)(0))
            Next
            Assert.Equal(alphabet, String.Concat(SortedLetters(decode.Keys)))
            Assert.Equal(alphabet, String.Concat(SortedLetters(decode.Values)))

            ' The worksheet text may end in one line break more than the passage.
            Dim plain As String = cryptogram.AnswerKeyCharacters.ToUpperInvariant.TrimEnd
            Dim coded As String = cryptogram.TextWorksheet.Text.TrimEnd
            Assert.NotEqual(plain, coded)
            Dim decoded As New System.Text.StringBuilder
            For Each c As Char In coded
                decoded.Append(If(decode.ContainsKey(c), decode(c), c))
            Next
            Assert.Equal(plain, decoded.ToString)
        Next
    End Sub

    ''' <summary>
    ''' A pasted cryptogram that is generated again leaves the original's code as it was.
    ''' </summary>
    <Fact>
    Public Sub PastedCryptogramGeneratedAgainLeavesTheOriginalsCode()
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim original As Cryptogram = DirectCast(TestDocument.AddActivity(doc, "TextActivities.Cryptogram"), Cryptogram)
        doc.PasteObject(doc.CopyActiveObject(), Enumerations.PastePositionEnumeration.PasteAfter)
        Dim pasted As Cryptogram = DirectCast(doc.DocumentData.SelectedObject, Cryptogram)
        Do
            pasted.ExerciseSetGenerate()
        Loop While pasted.DecoderScript = original.DecoderScript
        doc.RefreshAllElementsAndBuild()
        Dim key As Bitmap = TestDocument.DrawPage(doc, 0, True)
        Assert.Equal(0, TestDocument.DifferenceCount(key, TestDocument.DrawPage(TestDocument.SaveAndReopen(doc), 0, True)))
    End Sub

    ''' <summary>
    ''' After a colour change, Spelling Quest keeps the words it picked when the page is laid out
    ''' again, so the sheet stays as it was.
    ''' </summary>
    <Fact>
    Public Sub SpellingQuestKeepsItsWordsAcrossLayoutsAfterAColourChange()
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim quest As SpellingQuest = DirectCast(TestDocument.AddActivity(doc, "TextActivities.SpellingQuest"), SpellingQuest)
        quest.Appearance.MyColor = Color.Blue
        doc.RefreshActiveElementAndBuild()
        Dim sheet As Bitmap = TestDocument.DrawPage(doc, 0, False)
        doc.RefreshNoElementsAndBuild()
        Assert.Equal(0, TestDocument.DifferenceCount(sheet, TestDocument.DrawPage(doc, 0, False)))
    End Sub

    Private Shared Function SortedLetters(ByVal letters As IEnumerable(Of Char)) As List(Of Char)
        Dim sorted As New List(Of Char)(letters)
        sorted.Sort()
        Return sorted
    End Function

End Class
