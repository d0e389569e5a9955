Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items

Namespace Sentences
    ''' <summary>
    ''' Base of the sentence activities that make one value set (TValueSet) per chosen sentence and
    ''' one exercise per value set. ValueSets holds the generated text and is saved with the
    ''' activity; Items is rebuilt from it, after generating and after opening.
    ''' </summary>
    Public MustInherit Class SentenceExerciseActivity(Of TValueSet As {IWriteRead, ICloneable})
        Inherits SentenceActivity

        Private _valueSets As New TCollection(Of TValueSet)
        Public ReadOnly Property ValueSets() As TCollection(Of TValueSet)
            Get
                Return _valueSets
            End Get
        End Property

#Region " Generation "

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
        ''' The exercise that shows a value set.
        ''' </summary>
        Protected MustOverride Function CreateExercise(ByVal valueSet As TValueSet) As ActivityItem

        Public Sub CreateExercises()
            Items.Clear()
            For j As Integer = 0 To ValueSets.Count - 1
                Dim myExercise As ActivityItem = CreateExercise(ValueSets.Item(j))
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
        ''' Gives each exercise its font, colors and text, then its dimensions.
        ''' </summary>
        Public MustOverride Sub RefreshStructure()

        ''' <summary>
        ''' The exercises wrap their text to the column width less 4.
        ''' </summary>
        Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)
            For Each myExercise As ActivityItem In Items
                myExercise.RecalculateDimensions(columnWidth - 4)
            Next
        End Sub

#End Region

#Region " XML "

        ''' <summary>
        ''' Writes the General properties and the activity's data (WriteData), then the base
        ''' content.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = WriteData(writer)
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Writes ValueSets; an activity with more data writes it after them.
        ''' </summary>
        Protected Overridable Function WriteData(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return ValueSets.WriteXml(writer, "ValueSets")
        End Function

        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            Return MyBase.WriteOptions(writer)
        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            ReadData(myIterator)
            MyBase.ReadElement(myIterator)
        End Sub

        ''' <summary>
        ''' Reads what WriteData wrote. The value sets are of the Sentences namespace.
        ''' </summary>
        Protected Overridable Sub ReadData(ByVal myIterator As XPathNodeIterator)
            ValueSets.ReadXml(myIterator, "ValueSets", "Sentences." & GetType(TValueSet).Name)
        End Sub

        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            MyBase.ReadOptions(myIterator)
        End Sub

#End Region

        Public Overrides Function Clone() As Object
            Dim myClone As SentenceExerciseActivity(Of TValueSet) = CType(MemberwiseClone(), SentenceExerciseActivity(Of TValueSet))
            myClone._valueSets = CType(ValueSets.Clone, TCollection(Of TValueSet))
            Return CloneBase(myClone)
        End Function

    End Class

    ''' <summary>
    ''' Base of the sentence activities whose pupils write each sentence on answer lines below it
    ''' (Stripped Sentences, Spelling Hunt, Scrambled Sentences): the answer line settings.
    ''' </summary>
    Public MustInherit Class SentenceAnswerLinesActivity(Of TValueSet As {IWriteRead, ICloneable})
        Inherits SentenceExerciseActivity(Of TValueSet)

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

        Protected Sub New()
            Appearance.HasAnswerLines = True
        End Sub

    End Class
End Namespace
