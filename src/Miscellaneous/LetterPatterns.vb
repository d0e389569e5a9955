Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Miscellaneous
    ''' <summary>
    ''' Letter-pattern activity: each item is a row of letters that steps through the alphabet by
    ''' the same count (A C E G, or W T Q N), with a line for the letter that comes next. Like the
    ''' Boggle board, the patterns are made by the activity, not taken from a word list. Each
    ''' pattern is one LetterPatternsValueSet in ValueSets and one LetterPatternsExercise in Items.
    ''' </summary>
    Public Class LetterPatterns
        Inherits MiscellaneousActivity

        ''' <summary>The letters shown in each pattern, before the one to find.</summary>
        Private Const PatternLetters As Integer = 4

        Private _valueSets As New TCollection(Of LetterPatternsValueSet)

        Public ReadOnly Property ValueSets() As TCollection(Of LetterPatternsValueSet)
            Get
                Return _valueSets
            End Get
        End Property

#Region " Methods "

        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim catParent As PropertyEnumerator = GetInitialProperties(propGrid)

            Dim propEnum As PropertyEnumerator = propGrid.AppendProperty(catParent, 4, "Number of Patterns", Me, "NumberOfQuestions", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Set the number of letter patterns in the activity. Range 1 to 100."

            GetFinalProperties(propGrid)
        End Sub

        Public Sub New()
            MyBase.New()
            ElementName = "Miscellaneous.LetterPatterns"
            Name = "Letter Patterns"
            Instructions.MyText = "Find the pattern in each row of letters. Print the letter that comes next on the blank line."
            Appearance.HasAnswerLines = True
            Appearance.Columns = 2
        End Sub

        ''' <summary>
        ''' The value sets must exist before the items are built from them, and the items before
        ''' their structure.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateExercises()
            CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' The saved patterns are kept: the items are rebuilt from the loaded ValueSets.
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
        ''' NumberOfQuestions patterns; a pattern already in the set is made again, up to 51
        ''' tries.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            ValueSets.Clear()
            For i As Integer = 0 To NumberOfQuestions - 1
                Dim valueSet As LetterPatternsValueSet = Nothing
                For index As Integer = 0 To 50
                    valueSet = NewPattern()
                    If Not IsDuplicate(valueSet) Then Exit For
                Next
                ValueSets.Add(valueSet)
            Next
        End Sub

        ''' <summary>
        ''' A random pattern: PatternLetters capital letters, spaced, that step by 1 to 3 letters
        ''' forward or back; the solution is the next letter on. All stay within A to Z.
        ''' </summary>
        Public Shared Function NewPattern() As LetterPatternsValueSet
            Dim stepSize As Integer = Utilities.GetNewRandom(1, 4)
            Dim span As Integer = stepSize * PatternLetters
            Dim first As Integer = Utilities.GetNewRandom(26 - span)
            If Utilities.GetNewRandom(2) = 0 Then
                ' Backwards: from the other end of the same span.
                first += span
                stepSize = -stepSize
            End If

            Dim letters As New List(Of String)
            For k As Integer = 0 To PatternLetters - 1
                letters.Add(ChrW(AscW("A"c) + first + k * stepSize))
            Next

            Dim valueSet As New LetterPatternsValueSet
            valueSet.Pattern = String.Join(" ", letters.ToArray)
            valueSet.Solution = ChrW(AscW("A"c) + first + PatternLetters * stepSize)
            Return valueSet
        End Function

        Private Function IsDuplicate(ByVal valueSet As LetterPatternsValueSet) As Boolean
            For i As Integer = 0 To ValueSets.Count - 1
                If ValueSets(i).Pattern = valueSet.Pattern Then Return True
            Next
            Return False
        End Function

        Public Sub CreateExercises()
            Items.Clear()
            For i As Integer = 0 To ValueSets.Count - 1
                Dim exercise As New LetterPatternsExercise(ValueSets(i))
                exercise.ExerciseIndex = i
                Items.Add(exercise)
            Next
        End Sub

        Public Sub CreateStructure()
            For Each item As ActivityItem In Items
                item.CreateStructure()
            Next
        End Sub

        ''' <summary>
        ''' Formats the items, gives every answer line three times the width of the widest solution
        ''' (one letter leaves little room to write), then measures the items with it.
        ''' </summary>
        Public Sub RefreshStructure()
            Dim maxWidth As Integer
            For Each exercise As LetterPatternsExercise In Items
                exercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, Appearance.MyAnswerLineDashStyle)
                exercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
                maxWidth = Math.Max(maxWidth, exercise.AcquireAnswerLabelWidth())
            Next
            For Each exercise As LetterPatternsExercise In Items
                exercise.AnswerLineWidth = maxWidth * 3
                exercise.CalculateDimensions()
            Next
        End Sub

#End Region

#Region " Write and Read "

        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = ValueSets.WriteXml(writer, "ValueSets")
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()
            Return writer
        End Function

        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyBase.WriteOptions(writer)
            Return writer
        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            ValueSets.ReadXml(myIterator, "ValueSets", "Miscellaneous.LetterPatternsValueSet")
            MyBase.ReadElement(myIterator)
        End Sub

        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            MyBase.ReadOptions(myIterator)
        End Sub

        Public Overrides Function Clone() As Object
            Dim activity As LetterPatterns = DirectCast(MemberwiseClone(), LetterPatterns)
            activity._valueSets = DirectCast(ValueSets.Clone(), TCollection(Of LetterPatternsValueSet))
            Return MyBase.CloneBase(activity)
        End Function

#End Region

    End Class
End Namespace
