Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items

Namespace Sentences

    ''' <summary>
    ''' Worksheet activity that shows the words of each chosen sentence in a shuffled order.
    ''' Pupils write the sentence in its right order on the answer lines below; the key shows the
    ''' sentence over the lines. ValueSets holds the generated text, and Items is rebuilt from it.
    ''' </summary>
    Public Class ScrambledSentences
        Inherits SentenceActivity

        ''' <summary>
        ''' Put between the shuffled words, so that pupils see where each word ends.
        ''' </summary>
        Private Const WordSeparator As String = " / "

        Private _valueSets As New TCollection(Of ScrambledSentencesValueSet)
        Public ReadOnly Property ValueSets() As TCollection(Of ScrambledSentencesValueSet)
            Get
                Return _valueSets
            End Get
        End Property

        ''' <summary>
        ''' Extra space between answer lines in 100ths of an inch. The grid keeps it within 0 to 100.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property AnswerLineSpacing() As Integer = 10

        ''' <summary>
        ''' Answer lines added under each sentence beyond those its length calls for. The grid keeps
        ''' it within 0 to 6.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 6)> _
        Public Property AdditionalAnswerLines() As Integer

        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim propEnum As PropertyEnumerator = GetInitialProperties(propGrid)
            Dim lastPropEnum As PropertyEnumerator

            lastPropEnum = propGrid.AppendProperty(propEnum, 5, "Answer Line Spacing", Me, "AnswerLineSpacing", "")
            lastPropEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            lastPropEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            lastPropEnum.Property.Comment = "Set additional spacing between answer lines in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."

            lastPropEnum = propGrid.AppendProperty(propEnum, 4, "Additional Answer Lines", Me, "AdditionalAnswerLines", "")
            lastPropEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            lastPropEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            lastPropEnum.Property.Comment = "Set the number of answer lines per question in addition to lines automatically generated based on text length. Range 0 to 6."

            GetFinalProperties(propGrid)
        End Sub

        Public Sub New()
            ElementName = "Sentences.ScrambledSentences"
            Name = "Scrambled Sentences"
            Instructions.MyText = "The words of each sentence below are mixed up. Put the words in the right order and write the sentence on the lines provided."
            Appearance.HasAnswerLines = True
        End Sub

        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateExercises()
            CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' ValueSets were read from the file, so only the exercises are rebuilt.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            CreateExercises()
            CreateStructure()
            RefreshStructure()
            MyBase.SetupAfterOpen()
        End Sub

        Public Overrides Sub Refresh()
            MyBase.Refresh()
            RefreshStructure()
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

        Public Sub CreateExercises()
            Items.Clear()
            For j As Integer = 0 To ValueSets.Count - 1
                Dim myExercise As New ScrambledSentencesExercise(ValueSets.Item(j))
                myExercise.ExerciseIndex = j
                Items.Add(myExercise)
            Next
        End Sub

        Public Sub CreateStructure()
            For Each myActivityItem As ActivityItem In Items
                myActivityItem.CreateStructure()
            Next
        End Sub

        ''' <summary>
        ''' Each exercise gets its font and text before CalculateDimensions reads its label width.
        ''' </summary>
        Public Sub RefreshStructure()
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

        ''' <summary>
        ''' These exercises have no answer label, so the text takes the column width less 4.
        ''' </summary>
        Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)
            For Each myExercise As ScrambledSentencesExercise In Items
                myExercise.RecalculateDimensions(columnWidth - 4)
            Next
        End Sub

        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = ValueSets.WriteXml(writer, "ValueSets")
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()
            Return writer
        End Function

        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            Return MyBase.WriteOptions(writer)
        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            ValueSets.ReadXml(myIterator, "ValueSets", "Sentences.ScrambledSentencesValueSet")
            MyBase.ReadElement(myIterator)
        End Sub

        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            MyBase.ReadOptions(myIterator)
        End Sub

        Public Overrides Function Clone() As Object
            Dim myClone As ScrambledSentences = CType(MemberwiseClone(), ScrambledSentences)
            myClone._valueSets = CType(ValueSets.Clone, TCollection(Of ScrambledSentencesValueSet))
            Return CloneBase(myClone)
        End Function

    End Class

End Namespace
