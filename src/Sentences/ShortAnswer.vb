' Builds a short-answer worksheet activity in which each question shows a sentence followed by
' ruled lines for the answer. Generation samples the sentence pool into value sets, turns each
' value set into an exercise, then has each exercise build its sentence label and answer lines, in
' that order. Reopening a saved activity skips sampling: it rebuilds the exercises from the value
' sets read back from XML and then applies fonts, colours and spacing. The value sets are the
' persisted state, and exercises with their labels and lines are always rebuilt from them. Layout
' sizes each exercise as its sentence height plus one line height per answer line and places the
' lines beneath the sentence.
#Region " Namespaces "

Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.MyCollections
Imports VisualHint.SmartPropertyGrid

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath

#End Region

Namespace Sentences

    ''' <summary>
    ''' Owns the generated value sets and the exercises in Items built from them, and applies the
    ''' activity's appearance and layout settings to those exercises.
    ''' </summary>
    Public Class ShortAnswer
        Inherits SentenceActivity

#Region " TCollection "

        ''' <summary>
        ''' The data from which CreateExercises builds Items; it is written and read as the
        ''' "ValueSets" group and cloned separately in Clone.
        ''' </summary>
        Private _valueSets As New TCollection(Of ShortAnswerValueSet)
        Public ReadOnly Property ValueSets() As TCollection(Of ShortAnswerValueSet)
            Get
                Return _valueSets
            End Get
        End Property

#End Region

#Region " Answer Lines "

        ''' <summary>
        ''' Copied into each value set when the data is generated. The grid keeps it within 1 to 6.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 6)> _
        Public Property NumberOfAnswerLines() As Integer = 2

        ''' <summary>
        ''' Extra space between answer lines in 100ths of an inch. The grid keeps it within 0 to 100.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property AnswerLineSpacing() As Integer = 10

#End Region

#Region " Create Properties "

        ''' <summary>
        ''' Inserts the two answer-line settings at positions 4 and 5, between the base class's
        ''' initial and final properties. The line count is tagged ActivityGenerate because
        ''' GenerateNewData copies it into value sets only when data is generated. Spacing is tagged
        ''' DocumentRefresh because RefreshStructure reads it directly on every refresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            'get initial properties
            Dim myPropEnum As PropertyEnumerator = GetInitialProperties(propGrid)
            Dim temp As PropertyEnumerator = Nothing

            'Add activity specific properties to list
            temp = propGrid.AppendProperty(myPropEnum, _
                                            4, _
                                            "Number of Answer Lines", _
                                            Me, "NumberOfAnswerLines", "")
            temp.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            temp.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            temp.Property.Comment = "Set the number of answer lines per question. Range 1 to 6."

            temp = propGrid.AppendProperty(myPropEnum, _
                                            5, _
                                            "Answer Line Spacing", _
                                            Me, "AnswerLineSpacing", "")
            temp.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            temp.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            temp.Property.Comment = "Set additional spacing between answer lines in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."


            'get final properties
            GetFinalProperties(propGrid)
        End Sub

#End Region

#Region " Instantiation "

        Public Sub New()
            MyBase.New()

            ' ElementName is also the XML start element name that WriteElement writes.
            ElementName = "Sentences.ShortAnswer"
            Name = "Short Answer"
            Instructions.MyText = "Use the lines below each question to write a short answer."
            Appearance.HasAnswerLines = True
        End Sub

#End Region

#Region " ExerciseSet Interface "

        ''' <summary>
        ''' Data must exist before exercises are built from ValueSets, and exercises must exist
        ''' before their labels and lines are created; the base call comes last so it works on the
        ''' new items.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateExercises()
            CreateStructure()

            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' ValueSets already hold the loaded data, so nothing is regenerated; exercises and their
        ''' structure are rebuilt, then RefreshStructure applies formatting and dimensions before
        ''' the base setup runs.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            CreateExercises()
            CreateStructure()

            RefreshStructure()

            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' The base refresh runs first, and then each exercise's formatting and size are reapplied
        ''' from the current settings.
        ''' </summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            RefreshStructure()
        End Sub

        Public Overrides Sub ExerciseSetUpdate()
            MyBase.ExerciseSetUpdate()
        End Sub

#End Region

#Region " Generation "

        ''' <summary>
        ''' Clones NumberOfQuestions sentences from SentencePool at the indices returned by the
        ''' random or non-random index helper. The returned indices are used only when their count
        ''' equals NumberOfQuestions; any other count leaves the list empty, and the single safety
        ''' sentence is used instead. Each sentence becomes one value set carrying the current
        ''' NumberOfAnswerLines.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Dim sentences As New TCollection(Of Sentence)
            Dim myArray As ArrayList = Nothing

            Try
                If Randomized Then
                    myArray = Utilities.GetRandomIndexArray(SentencePool.Count, NumberOfQuestions)
                    If myArray.Count = NumberOfQuestions Then
                        For i As Integer = 0 To NumberOfQuestions - 1
                            Dim index As Integer = CType(myArray.Item(i), Integer)
                            sentences.Add(CType(SentencePool.Item(index).Clone, Sentence))
                        Next
                    End If
                Else
                    myArray = Utilities.GetNonRandomIndexArray(SentencePool.Count, NumberOfQuestions)
                    If myArray.Count = NumberOfQuestions Then
                        For i As Integer = 0 To NumberOfQuestions - 1
                            Dim index As Integer = CType(myArray.Item(i), Integer)
                            sentences.Add(CType(SentencePool.Item(index).Clone, Sentence))
                        Next
                    End If
                End If

                ' Ensures at least one value set, so later steps never work on an empty activity.
                If sentences.Count = 0 Then sentences.Add(SentenceUtilities.GetSafetySentence)

                'Add a collection of value sets and check for duplicates
                DuplicateCount = 0
                ValueSets.Clear()
                For Each sentence As Sentence In sentences
                    Dim valueSet As New ShortAnswerValueSet
                    valueSet.SentenceText = sentence.OriginalText
                    ' Copied at generation time, so later changes to NumberOfAnswerLines reach
                    ' existing questions only when data is generated again.
                    valueSet.NumberOfAnswerLines = NumberOfAnswerLines
                    ' The check runs before Add, so each set is compared only with earlier ones
                    ' and the first occurrence is not counted. For example, three identical
                    ' sentences give a DuplicateCount of 2.
                    If IsDuplicate(valueSet) = True Then DuplicateCount += 1
                    ValueSets.Add(valueSet)
                Next
                If DuplicateCount > 0 Then IsDuplicates = True
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Linear scan comparing sentence text with plain string equality against every value set
        ''' already added.
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As ShortAnswerValueSet) As Boolean
            For i As Integer = 0 To ValueSets.Count - 1
                If ValueSets.Item(i).SentenceText = valueSet.SentenceText Then Return True
            Next
            Return False
        End Function

#End Region

#Region " Create "

        ''' <summary>
        ''' Builds one exercise per value set, in collection order, with a zero-based ExerciseIndex.
        ''' Each exercise holds a reference to its value set rather than a copy.
        ''' </summary>
        Public Sub CreateExercises()
            Dim newExercise As ShortAnswerExercise = Nothing

            'first clear out exercises if there are any
            Items.Clear()

            Try
                For index As Integer = 0 To ValueSets.Count - 1
                    'Add exercise
                    newExercise = New ShortAnswerExercise(ValueSets.Item(index))
                    newExercise.ExerciseIndex = index
                    Items.Add(newExercise)
                Next
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Each exercise creates its sentence label and one line per answer line, so this must
        ''' follow CreateExercises.
        ''' </summary>
        Public Sub CreateStructure()
            For Each item As ActivityItem In Items
                item.CreateStructure()
            Next
        End Sub

#End Region

#Region " Refresh "

        ''' <summary>
        ''' Items must contain only ShortAnswerExercise objects, because the loop variable's type
        ''' casts each item. Every exercise receives its formatting and numbering in the first pass,
        ''' and dimensions are calculated in a second pass.
        ''' </summary>
        Public Sub RefreshStructure()
            For Each exercise As ShortAnswerExercise In Items
                exercise.RefreshStructureFormat(Appearance.MyFont, _
                                                Appearance.MyColor, _
                                                Appearance.MyAnswerLineColor, _
                                                Appearance.MyAnswerLineWidth, _
                                                Appearance.MyAnswerLineVisibility, _
                                                AnswerLineSpacing, _
                                                Appearance.MyAnswerLineDashStyle)

                exercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next

            For Each exercise As ShortAnswerExercise In Items
                exercise.CalculateDimensions()
            Next
        End Sub

#End Region

#Region " Adjust to fit "

        ''' <summary>
        ''' Narrows the width available to each exercise by the widest answer label plus 4. For
        ''' example, a column of 500 and a widest label of 60 give 436 to each exercise. The answer
        ''' line widths are then equalised.
        ''' </summary>
        Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)
            Dim maxAnswerLabelWidth As Integer

            'First find max answerLabelWidth among exercises
            For Each exercise As ShortAnswerExercise In Items
                If exercise.AcquireAnswerLabelWidth > maxAnswerLabelWidth Then
                    maxAnswerLabelWidth = exercise.AcquireAnswerLabelWidth
                End If
            Next

            Dim innerColumnWidth As Integer = columnWidth - maxAnswerLabelWidth - 4

            'Adjust exercise line widths & recalculate dimensions
            For Each exercise As ShortAnswerExercise In Items
                exercise.RecalculateDimensions(innerColumnWidth)
            Next

            SetAnswerLines()

        End Sub

        ''' <summary>
        ''' Gives every exercise the same AnswerLineWidth, which is the largest
        ''' AcquireAnswerLabelWidth found; with no items, the loops do nothing.
        ''' </summary>
        Public Sub SetAnswerLines()
            'First, calculate max answer label width
            Dim maxAnsLblWidth As Integer
            Dim ansLblWidth As Integer

            For Each exercise As ShortAnswerExercise In Items
                ansLblWidth = exercise.AcquireAnswerLabelWidth
                If ansLblWidth > maxAnsLblWidth Then maxAnsLblWidth = ansLblWidth
            Next

            'Now, set all items to max ansLblWidth
            For Each exercise As ShortAnswerExercise In Items
                exercise.AnswerLineWidth = maxAnsLblWidth
            Next
        End Sub


#End Region

#Region " WriteElement "

        ''' <summary>
        ''' Nests the "General" properties, the value sets under "ValueSets" and then the base
        ''' content inside one element named by ElementName. ReadElement reads these groups back in
        ''' the same order.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

            'Write local properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            'Associated sets
            writer = ValueSets.WriteXml(writer, "ValueSets")

            'Have the base do its work
            writer = MyBase.WriteElement(writer)

            'Close this instance's ending element.
            writer.WriteEndElement()
            Return writer
        End Function
        ''' <summary>
        ''' Options carry only the settings and base options, not the generated value sets.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'Write local properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'Have the base do its work
            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function

#End Region

#Region " ReadElement "

        ''' <summary>
        ''' A Nothing iterator is ignored. Value set entries are recognised by the
        ''' "Sentences.ShortAnswerValueSet" name, and the base content is read last, matching
        ''' WriteElement.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing = False Then
                'Local Properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                ValueSets.ReadXml(myIterator, "ValueSets", "Sentences.ShortAnswerValueSet")

                MyBase.ReadElement(myIterator)
            End If
        End Sub
        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing = False Then
                'Local Properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                MyBase.ReadOptions(myIterator)
            End If
        End Sub

#End Region

#Region " Clone "

        ''' <summary>
        ''' MemberwiseClone would leave both objects pointing at one value set collection, so the
        ''' copy receives the collection's own Clone result before CloneBase handles the base
        ''' fields.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim newShortAnswer As ShortAnswer = CType(Me.MemberwiseClone, ShortAnswer)

            'Local Property
            newShortAnswer._valueSets = CType(Me.ValueSets.Clone, TCollection(Of ShortAnswerValueSet))

            'Have base do its thing
            newShortAnswer = CType(CloneBase(newShortAnswer), ShortAnswer)

            'Return our new object
            Return newShortAnswer
        End Function

#End Region

    End Class

#Region " ShortAnswerExercise "

    ''' <summary>
    ''' Lays out one question: a sentence label followed by answer lines, placed to the right of a
    ''' numbering area that is ExerciseNumberingAreaWidth wide.
    ''' </summary>
    Public Class ShortAnswerExercise
        Inherits ActivityItem

#Region " Components "

        ''' <summary>
        ''' Labels are looked up by key, and only the "sentence" key is ever added.
        ''' </summary>
        Private m_labels As New XLabelCollection
        ''' <summary>
        ''' One line per answer line; their count sets the exercise height.
        ''' </summary>
        Private m_answerLines As New XLineCollection

#End Region

#Region " Data "

        ''' <summary>
        ''' Replaced by the constructor argument, which is the same object held in the activity's
        ''' ValueSets.
        ''' </summary>
        Private m_valueSet As New ShortAnswerValueSet
        ''' <summary>
        ''' Height of one answer line: the font height plus the spacing, set in
        ''' RefreshStructureFormat and used by both height calculation and vertical placement.
        ''' </summary>
        Private m_lineHeight As Integer

#End Region

#Region " Constructor "

        Public Sub New(ByVal valueSet As ShortAnswerValueSet)
            m_valueSet = valueSet
        End Sub

#End Region

#Region " Structure "

        ''' <summary>
        ''' Adds the sentence label under the "sentence" key, which every later method relies on,
        ''' and then NumberOfAnswerLines lines. A count of zero or less creates no lines.
        ''' </summary>
        Public Overrides Sub CreateStructure()
            m_labels.Clear()

            Dim mySentence As XLabel = Nothing
            Dim myAnswerLine As XLine = Nothing

            Try
                mySentence = New XLabel
                mySentence.Alignment = StringAlignment.Near
                m_labels.Add(mySentence, "sentence")

                For lineIndex As Integer = 0 To m_valueSet.NumberOfAnswerLines - 1
                    myAnswerLine = New XLine
                    m_answerLines.Add(myAnswerLine)
                Next
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Requires CreateStructure to have run, since the "sentence" label must exist. A missing
        ''' font falls back to a 12-point sans-serif font. The font is set before
        ''' CalculateDimensions so that the label size reflects it.
        ''' </summary>
        Public Sub RefreshStructureFormat(ByVal font As Font, _
                                          ByVal color As Color, _
                                          ByVal answerLineColor As Color, _
                                          ByVal answerLineWidth As Integer, _
                                          ByVal answerLineVisibility As Boolean, _
                                          ByVal answerLineSpacing As Integer, _
                                          ByVal answerLineDashStyle As DashStyle)
            If font Is Nothing Then font = FontUtilities.GetFullStyleSansSerifFont(12)
            Me.Color = color

            m_labels.Item("sentence").Text = m_valueSet.SentenceText
            For Each myLabel As XLabel In m_labels
                myLabel.Font = font
                myLabel.CalculateDimensions()
            Next
            m_labels.Item("sentence").Color = color

            ' For example, a font height of 19 plus a spacing of 10 gives 29 units for each answer
            ' line.
            m_lineHeight = FontUtilities.GetFontHeight(font)
            m_lineHeight += answerLineSpacing

            For Each myLine As XLine In m_answerLines
                myLine.Color = answerLineColor
                myLine.Width = answerLineWidth
                myLine.Visible = answerLineVisibility
                myLine.DashStyle = answerLineDashStyle
            Next
        End Sub

#End Region

#Region " Calculations "

        ''' <summary>
        ''' Width comes from the sentence label alone; height comes from the label plus the answer
        ''' lines.
        ''' </summary>
        Public Overrides Sub CalculateDimensions()
            CalculateInnerWidth()
            CalculateInnerHeight()
        End Sub

        ''' <summary>
        ''' The sentence label is narrowed to the new width minus the numbering area, and its height
        ''' is recomputed at that width. For example, 436 with a 30-wide area gives 406.
        ''' </summary>
        Public Overloads Overrides Sub RecalculateDimensions(ByVal newWidth As Integer)
            m_labels.Item("sentence").Width = newWidth - ExerciseNumberingAreaWidth

            m_labels.Item("sentence").CalculateHeight()

            CalculateInnerWidth()
            CalculateInnerHeight()
        End Sub

        ''' <summary>
        ''' InnerWidth excludes the numbering area, and OuterWidth adds it back.
        ''' </summary>
        Private Sub CalculateInnerWidth()
            Dim myWidth As Integer

            myWidth += m_labels.Item("sentence").Width
            InnerWidth = myWidth
            OuterWidth = myWidth + ExerciseNumberingAreaWidth
        End Sub
        ''' <summary>
        ''' For example, a sentence 40 high with two lines of 29 gives an InnerHeight of 98.
        ''' </summary>
        Private Sub CalculateInnerHeight()
            InnerHeight = m_labels.Item("sentence").Height

            For lineIndex As Integer = 0 To m_answerLines.Count - 1
                InnerHeight += m_lineHeight
            Next
        End Sub

#End Region

#Region " Set Locations "

        ''' <summary>
        ''' Each line runs from the sentence's left edge across the column width minus the numbering
        ''' area. For example, left 100, area 30 and column 500 put the label at 130 and the lines
        ''' from 130 to 600.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.SetLocationLeft(left, columnWidth)
            Dim innerleft As Integer = left + ExerciseNumberingAreaWidth

            m_labels.Item("sentence").Left = innerleft

            For Each myAnswerLine As XLine In m_answerLines
                myAnswerLine.X1 = m_labels.Item("sentence").Left
                myAnswerLine.X2 = m_labels.Item("sentence").Left + columnWidth - ExerciseNumberingAreaWidth
            Next
        End Sub
        ''' <summary>
        ''' Lines start 2 units above the sentence bottom, and each line is one line height below
        ''' the previous one. For example, top 200, sentence height 40 and line height 29 place the
        ''' lines at 267 and 296.
        ''' </summary>
        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.SetLocationTop(top)
            m_labels.Item("sentence").Top = top

            Dim innerTop As Integer = top + m_labels.Item("sentence").Height - 2
            For Each myAnswerLine As XLine In m_answerLines
                innerTop += m_lineHeight
                myAnswerLine.Y1 = innerTop
                myAnswerLine.Y2 = innerTop
            Next
        End Sub

#End Region

#Region " Font Color "

        ''' <summary>
        ''' Answer lines take the font colour as well, which replaces the answer line colour until
        ''' the next RefreshStructureFormat.
        ''' </summary>
        Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)
            For Each labelItem As XLabel In m_labels
                labelItem.Color = newColor
            Next
            For Each lineItem As XLine In m_answerLines
                lineItem.Color = newColor
            Next
        End Sub

#End Region

#Region " Adjust Locations "

        ''' <summary>
        ''' Shifts the labels and lines by the same amount after the base adjustment, so their
        ''' positions relative to the numbering stay unchanged.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.AdjustLocationLeft(leftAdjustment)

            For Each item As XLabel In m_labels
                item.Left += leftAdjustment
            Next
            For Each myLine As XLine In m_answerLines
                myLine.X1 += leftAdjustment
                myLine.X2 += leftAdjustment
            Next
        End Sub
        ''' <summary>
        ''' Vertical counterpart of AdjustLocationLeft; both line endpoints move together, so the
        ''' lines stay horizontal.
        ''' </summary>
        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.AdjustLocationTop(topAdjustment)

            For Each item As XLabel In m_labels
                item.Top += topAdjustment
            Next
            For Each myLine As XLine In m_answerLines
                myLine.Y1 += topAdjustment
                myLine.Y2 += topAdjustment
            Next
        End Sub

#End Region

#Region " Clone "

        ''' <summary>
        ''' After the memberwise copy, the value set, label and line collections and exercise number
        ''' are each replaced by their own Clone results. The copy therefore does not share these
        ''' objects with the original, unlike exercises built by CreateExercises.
        ''' </summary>
        Public Overrides Function Clone() As Object
            'first create a new object using memberwise clone
            Dim newExercise As ShortAnswerExercise = CType(MyBase.MemberwiseClone, ShortAnswerExercise)

            'Now, overwrite the new object's fields with copies.
            newExercise.m_valueSet = CType(m_valueSet.Clone, ShortAnswerValueSet)

            newExercise.m_labels = CType(Me.m_labels.Clone, XLabelCollection)
            newExercise.m_answerLines = CType(Me.m_answerLines.Clone, XLineCollection)

            newExercise.ExerciseNumber = CType(ExerciseNumber.Clone, XLabel)

            'Then return the new object
            Return newExercise
        End Function

#End Region

#Region " Draw "

        ''' <summary>
        ''' Draws the number first, then the labels, then the lines; lines take only the offsets and
        ''' zoom.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal myGraphics As Graphics, _
                                  ByVal offsetLeft As Integer, _
                                  ByVal offsetTop As Integer, _
                                  ByVal zoom As Single, _
                                  ByVal myStringFormat As StringFormat, _
                                  ByVal drawKey As Boolean)

            ExerciseNumber.Draw(myGraphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            For Each myLabel As XLabel In m_labels
                myLabel.Draw(myGraphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next

            For Each myLine As XLine In m_answerLines
                myLine.Draw(myGraphics, offsetLeft, offsetTop, zoom)
            Next
        End Sub

#End Region

    End Class

#End Region

#Region " ShortAnswerValueSet "

    ''' <summary>
    ''' Per-question data that is persisted: the sentence text and how many answer lines follow it.
    ''' WriteXml writes the properties as the "ValueSet" group, while ReadXml reads them without
    ''' naming a group.
    ''' </summary>
    Public Class ShortAnswerValueSet
        Implements ICloneable, IWriteRead

        ''' <summary>
        ''' SentenceText starts empty rather than Nothing; NumberOfAnswerLines stays 0 until
        ''' GenerateNewData or XML reading sets it.
        ''' </summary>
        Public Sub New()
            SentenceText = String.Empty
        End Sub

#Region " Sentence Text "

        <Browsable(True)> _
        Public Property SentenceText() As String

#End Region

#Region " Number of Answer Lines "

        <Browsable(True)> _
        Public Property NumberOfAnswerLines() As Integer

#End Region

#Region " Write / Read "

        Public Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml
            'Add properties
            If Not myWriter Is Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If
            Return myWriter
        End Function
        Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub

#End Region

#Region " Clone "

        ''' <summary>
        ''' A memberwise copy is enough because the only properties are a string and an integer.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            'Make new object
            Dim newValueSet As ShortAnswerValueSet = CType(MemberwiseClone(), ShortAnswerValueSet)

            'Return the new object
            Return newValueSet
        End Function

#End Region

    End Class

#End Region

End Namespace
