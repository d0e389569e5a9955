Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items

Namespace Sentences

    ''' <summary>
    ''' Worksheet activity that shows each chosen sentence with words taken out of it, without a
    ''' gap where they were. Pupils find where the sentence was parsed and put the words back; the
    ''' removed words may be listed below the sentence. The key shows the whole sentence with the
    ''' removed words in brackets. Which words go is kept per sentence in ParsedSentences and set
    ''' in the sentence parser (FormSentenceParser); a sentence the parser has not seen loses one
    ''' of its longest words.
    ''' </summary>
    Public Class SentenceParsing
        Inherits SentenceExerciseActivity(Of SentenceParsingValueSet)

        ''' <summary>
        ''' A ParsedSentenceItem holds up to eight removals (Removal1 to Removal8).
        ''' </summary>
        Friend Const MaximumRemovals As Integer = 8

        Private _parsedSentences As New TCollection(Of ParsedSentenceItem)
        ''' <summary>
        ''' One entry per sentence of the pool, in pool order: whether the activity uses it and
        ''' which of its words are removed. Brought in line with the pool when the activity
        ''' generates (SyncParsedSentences).
        ''' </summary>
        <Browsable(False)> _
        Public Property ParsedSentences() As TCollection(Of ParsedSentenceItem)
            Get
                Return _parsedSentences
            End Get
            Set(ByVal value As TCollection(Of ParsedSentenceItem))
                If value Is Nothing Then value = New TCollection(Of ParsedSentenceItem)
                _parsedSentences = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the removed words of each sentence are listed below it.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property ShowRemovedWords() As Boolean = True

        Private _sentenceParser As String = String.Empty
        ''' <summary>
        ''' Grid row that opens the sentence parser; the text itself means nothing.
        ''' </summary>
        <Browsable(False), TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric))> _
        Public Property SentenceParser() As String
            Get
                Return _sentenceParser
            End Get
            Set(ByVal value As String)
                _sentenceParser = String.Empty
            End Set
        End Property

        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim propEnum As PropertyEnumerator = GetInitialProperties(propGrid)
            Dim lastPropEnum As PropertyEnumerator

            lastPropEnum = propGrid.AppendProperty(propEnum, PropertyIdEnumeration.ButtonEditElement2, "Sentence Parser", Me, "SentenceParser", "")
            lastPropEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            lastPropEnum.Property.ImageIndex = 14
            lastPropEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            lastPropEnum.Property.Comment = "Opens the sentence parser to choose the sentences of the activity and the words removed from each."

            lastPropEnum = propGrid.AppendProperty(propEnum, 2, "Show Removed Words", Me, "ShowRemovedWords", "")
            lastPropEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            lastPropEnum.Property.Value.Look = New PropertyCheckboxLook
            lastPropEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            lastPropEnum.Property.Comment = "Show the words removed from each sentence below the sentence."

            GetFinalProperties(propGrid)
        End Sub

        Public Sub New()
            ElementName = "Sentences.SentenceParsing"
            Name = "Sentence Parsing"
            Instructions.MyText = "Words have been taken out of each sentence below without leaving a gap. Mark where each word is missing and write the missing word above the mark."
        End Sub

#Region " Sentence Parser "

        Public Overrides Function EditElement2() As Boolean
            Return EditParsedSentences()
        End Function

        ''' <summary>
        ''' Opens the sentence parser on a copy of ParsedSentences; on OK the activity takes the
        ''' edited entries and generates again.
        ''' </summary>
        Public Function EditParsedSentences() As Boolean
            SyncParsedSentences()
            Using parser As New FormSentenceParser
                parser.ParsedSentences = CType(ParsedSentences.Clone, TCollection(Of ParsedSentenceItem))
                If parser.ShowDialog() <> DialogResult.OK Then Return False
                ParsedSentences = parser.ParsedSentences
            End Using
            ExerciseSetGenerate()
            Return True
        End Function

        ''' <summary>
        ''' Makes ParsedSentences hold one entry per pool sentence, in pool order. An entry for the
        ''' same text is kept as it is; a new sentence gets a new entry (CreateParsedSentence);
        ''' entries of sentences no longer in the pool go.
        ''' </summary>
        Public Sub SyncParsedSentences()
            Dim unused As New List(Of ParsedSentenceItem)(ParsedSentences)
            Dim synced As New TCollection(Of ParsedSentenceItem)
            For Each mySentence As Sentence In SentencePool
                Dim text As String = mySentence.OriginalText.Trim
                Dim item As ParsedSentenceItem = unused.Find(Function(entry) entry.Sentence = text)
                If item Is Nothing Then
                    item = CreateParsedSentence(text)
                Else
                    unused.Remove(item)
                End If
                synced.Add(item)
            Next
            _parsedSentences = synced
        End Sub

        ''' <summary>
        ''' An active entry for the sentence with one of its longest words removed. A sentence of
        ''' one word keeps it, and then is not used, as nothing would be left of it.
        ''' </summary>
        Friend Shared Function CreateParsedSentence(ByVal sentence As String) As ParsedSentenceItem
            Dim item As New ParsedSentenceItem
            item.IsActive = True
            item.Sentence = sentence
            Dim words() As String = SplitWords(sentence)
            Dim removed As New List(Of Integer)
            If words.Length > 1 Then
                Dim index As Integer = PickLongWord(words, Nothing)
                If index >= 0 Then removed.Add(index)
            End If
            ParseSentence(item, removed)
            Return item
        End Function

        ''' <summary>
        ''' Removes the words at the given indexes (of SplitWords) from the entry's sentence, at
        ''' most MaximumRemovals of them, from the start. ParsedSentence gets the sentence without
        ''' them: the punctuation after a removed word goes to the word before it, that before it
        ''' to the word after it. SentenceKey gets the sentence with the removed words in
        ''' brackets, RemovalCount and Removal1 to Removal8 the removed words in sentence order.
        ''' </summary>
        Friend Shared Sub ParseSentence(ByVal item As ParsedSentenceItem, ByVal removed As ICollection(Of Integer))
            Dim words() As String = SplitWords(item.Sentence)
            Dim kept As New List(Of String)
            Dim keyWords As New List(Of String)
            Dim removals As New List(Of String)
            Dim pending As String = String.Empty
            For index As Integer = 0 To words.Length - 1
                Dim leading As String = Nothing, core As String = Nothing, trailing As String = Nothing
                SplitWord(words(index), leading, core, trailing)
                If removed.Contains(index) AndAlso core <> String.Empty AndAlso removals.Count < MaximumRemovals Then
                    removals.Add(core)
                    keyWords.Add(leading & "[" & core & "]" & trailing)
                    pending &= leading
                    If trailing <> String.Empty Then
                        If kept.Count > 0 Then kept(kept.Count - 1) &= trailing Else pending &= trailing
                    End If
                Else
                    kept.Add(pending & words(index))
                    pending = String.Empty
                    keyWords.Add(words(index))
                End If
            Next
            If pending <> String.Empty Then
                If kept.Count > 0 Then kept(kept.Count - 1) &= pending Else kept.Add(pending)
            End If

            item.ParsedSentence = String.Join(" ", kept.ToArray)
            item.SentenceKey = String.Join(" ", keyWords.ToArray)
            item.RemovalCount = removals.Count
            While removals.Count < MaximumRemovals
                removals.Add(String.Empty)
            End While
            item.Removal1 = removals(0) : item.Removal2 = removals(1)
            item.Removal3 = removals(2) : item.Removal4 = removals(3)
            item.Removal5 = removals(4) : item.Removal6 = removals(5)
            item.Removal7 = removals(6) : item.Removal8 = removals(7)
        End Sub

        ''' <summary>
        ''' The indexes (of SplitWords) of the words removed from the entry's sentence: those
        ''' that stand in brackets in SentenceKey.
        ''' </summary>
        Friend Shared Function AcquireRemovedIndexes(ByVal item As ParsedSentenceItem) As List(Of Integer)
            Dim removed As New List(Of Integer)
            Dim words() As String = SplitWords(item.Sentence)
            Dim keyWords() As String = SplitWords(item.SentenceKey)
            If keyWords.Length <> words.Length Then Return removed
            For index As Integer = 0 To words.Length - 1
                If keyWords(index) <> words(index) Then removed.Add(index)
            Next
            Return removed
        End Function

#End Region

#Region " Generation "

        ''' <summary>
        ''' Replaces ValueSets with up to NumberOfQuestions entries, taken from the active parsed
        ''' sentences that have a removed word. With none, the safety sentence is parsed instead.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            SyncParsedSentences()
            Dim candidates As New List(Of ParsedSentenceItem)
            For Each item As ParsedSentenceItem In ParsedSentences
                If item.IsActive AndAlso item.RemovalCount > 0 Then candidates.Add(item)
            Next
            If candidates.Count = 0 Then candidates.Add(CreateParsedSentence(SentenceUtilities.GetSafetySentence.OriginalText))

            DuplicateCount = 0
            ValueSets.Clear()
            For Each index As Integer In PickIndexes(candidates.Count, NumberOfQuestions, Randomized)
                Dim item As ParsedSentenceItem = candidates(index)
                Dim valueSet As New SentenceParsingValueSet
                valueSet.ParsedSentence = item.ParsedSentence
                valueSet.SentenceKey = item.SentenceKey
                ' Listed in alphabetical order, so the list does not give the order away.
                Dim removals As New List(Of String)({item.Removal1, item.Removal2, item.Removal3, item.Removal4, _
                                                     item.Removal5, item.Removal6, item.Removal7, item.Removal8})
                removals = removals.GetRange(0, Math.Min(Math.Max(item.RemovalCount, 0), MaximumRemovals))
                removals.Sort(StringComparer.CurrentCultureIgnoreCase)
                valueSet.ParsedItems = String.Join(",  ", removals.ToArray)
                For Each earlier As SentenceParsingValueSet In ValueSets
                    If earlier.SentenceKey = valueSet.SentenceKey Then
                        DuplicateCount += 1
                        Exit For
                    End If
                Next
                ValueSets.Add(valueSet)
            Next
            If DuplicateCount > 0 Then IsDuplicates = True
        End Sub

        Protected Overrides Function CreateExercise(ByVal valueSet As SentenceParsingValueSet) As ActivityItem
            Return New SentenceParsingExercise(valueSet)
        End Function

        Public Overrides Sub RefreshStructure()
            For Each myExercise As SentenceParsingExercise In Items
                myExercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, ShowRemovedWords)
                myExercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
                myExercise.CalculateDimensions()
            Next
        End Sub

#End Region

#Region " XML "

        ''' <summary>
        ''' The parsed sentences are written after ValueSets.
        ''' </summary>
        Protected Overrides Function WriteData(ByVal writer As XmlTextWriter) As XmlTextWriter
            writer = MyBase.WriteData(writer)
            Return ParsedSentences.WriteXml(writer, "ParsedSentences")
        End Function

        Protected Overrides Sub ReadData(ByVal myIterator As XPathNodeIterator)
            MyBase.ReadData(myIterator)
            ParsedSentences.ReadXml(myIterator, "ParsedSentences", "Sentences.ParsedSentenceItem")
        End Sub

#End Region

        Public Overrides Function Clone() As Object
            Dim myClone As SentenceParsing = CType(MyBase.Clone(), SentenceParsing)
            myClone._parsedSentences = CType(ParsedSentences.Clone, TCollection(Of ParsedSentenceItem))
            Return myClone
        End Function

    End Class

End Namespace
