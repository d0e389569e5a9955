' Builds and lays out an "Alphabetical Order II" worksheet activity. In each exercise the student
' circles whichever of four words comes first in alphabetical order. AlphabeticalTwo draws random
' words from the activity's word list into AlphabeticalTwoValueSet records, and each record also
' stores the position of the alphabetically first word. Each record is then wrapped in an
' AlphabeticalTwoExercise, which owns four labels and marks the label holding that first word with
' the answer ellipse. Generation runs in a fixed order: data, then exercises, then label
' structure. A reopened document skips the data step because its value sets come back from XML.
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Utilities
Imports ZallaLor.VocabularyWF5.Enumerations
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel
Imports VisualHint.SmartPropertyGrid
Imports System.Windows.Forms


Namespace Wordlists

''' <summary>
''' Activity that owns the generated value sets and builds one AlphabeticalTwoExercise per set, in
''' collection order.
''' </summary>
Public Class AlphabeticalTwo
    Inherits WordlistActivity


#Region " Private and Public Fields "
    'Collection
    Private _valueSets As New TCollection(Of AlphabeticalTwoValueSet)


    'Exercise Properties
    Private _numberOfChoices As Integer = 4
#End Region

#Region " Public Properties "
    '--------------------------------------------------------------------------------
    'ValueSets
    '--------------------------------------------------------------------------------
    Public ReadOnly Property ValueSets() As TCollection(Of AlphabeticalTwoValueSet)
        Get
            ' The same instance is returned every time, so callers that clear or add to it change
            ' the activity's data directly.
            Return _valueSets
        End Get
    End Property

    '--------------------------------------------------------------------------------
    'Exercise::NumberOfChoices
    '--------------------------------------------------------------------------------
    <Browsable(True), PropertyValidatorAttribute(GetType(PropertyValidatorMinMax), 2, 6)> _
    Public Property NumberOfChoices() As Integer
        Get
            Return _numberOfChoices
        End Get
        Set(ByVal Value As Integer)
            _numberOfChoices = Value
        End Set
    End Property
#End Region

#Region " Property Grid "
    '--------------------------------------------------------------------------------
    'GetProperties
    '--------------------------------------------------------------------------------
    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

        Dim categoryEnumerator As PropertyEnumerator = Nothing
        Dim propertyEnumerator As PropertyEnumerator = Nothing

        ' Custom rows are appended between GetInitialProperties and GetFinalProperties, so they
        ' sit inside the category those calls set up.
        categoryEnumerator = GetInitialProperties(propGrid)

        ' The caption reads "Number of Words", but the bound property name is NumberOfQuestions.
        ' The row is tagged ActivityGenerate, unlike the checkbox row below, which is tagged
        ' DocumentRefresh.
        propertyEnumerator = propGrid.AppendProperty(categoryEnumerator, 4, "Number of Words", Me, "NumberOfQuestions", "")
        propertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        propertyEnumerator.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        propertyEnumerator.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

        propertyEnumerator = propGrid.AppendProperty(categoryEnumerator, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
        propertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propertyEnumerator.Property.Value.Look = New PropertyCheckboxLook
        propertyEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        propertyEnumerator.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

        GetFinalProperties(propGrid)
    End Sub
#End Region

#Region " Constructor"
    '--------------------------------------------------------------------------------
    'Constructor
    '--------------------------------------------------------------------------------
    Sub New()
        ' The element name is also the XML element written by WriteElement, so changing it affects
        ' reading saved documents.
        ElementName = "Wordlists.AlphabeticalTwo"
        Name = "Alphabetical Order II"

        Appearance.HasVerticalSpacing = True
        Instructions.MyText = "Circle the word that comes FIRST in alphabetical order."
    End Sub
#End Region

#Region " Public Methods "

    '--------------------------------------------------------------------------------
    'ExerciseSet::Generate
    '--------------------------------------------------------------------------------
    Public Overrides Sub ExerciseSetGenerate()
        ' The order matters: value sets must exist before exercises wrap them, and exercises must
        ' exist before their labels are built.
        GenerateNewData()
        CreateExercises()
        CreateStructure()

        MyBase.ExerciseSetGenerate()
    End Sub

    '--------------------------------------------------------------------------------
    'ExerciseSet::SetupAfterOpen
    '--------------------------------------------------------------------------------
    Public Overrides Sub SetupAfterOpen()
        ' Value sets are already loaded from the file at this point, so data is not regenerated.
        ' Only exercises, labels and their formatting and sizes are rebuilt.
        CreateExercises()
        CreateStructure()
        RefreshStructure()

        MyBase.SetupAfterOpen()
    End Sub

    '--------------------------------------------------------------------------------
    'ExerciseSet::Refresh
    '--------------------------------------------------------------------------------
    Public Overrides Sub Refresh()
        ' The base refresh runs first, then labels are re-formatted and re-measured with the
        ' current appearance settings.
        MyBase.Refresh()
        RefreshStructure()
    End Sub

    '--------------------------------------------------------------------------------
    'Exercise::Update
    '--------------------------------------------------------------------------------
    Public Overrides Sub ExerciseSetUpdate()
        MyBase.ExerciseSetUpdate()
    End Sub

    '--------------------------------------------------------------------------------
    'GenerateNewData
    '--------------------------------------------------------------------------------
    Public Overrides Sub GenerateNewData()
        Dim words As TCollection(Of Integer)
        Dim oldWords As TCollection(Of WordItem) = Nothing
        Dim sortedWords As TCollection(Of WordItem) = Nothing

        'New Data
        Dim listBox As ListBox = Nothing

        Try
            ' The returned list is not used further in this method.
            sortedWords = Me.GetActiveWords(Me.NumberOfQuestions, True)
            ' When the pool holds more words than there are questions, the whole pool becomes the
            ' candidate list, giving the distractor columns more words to draw from. Otherwise
            ' only NumberOfQuestions words are fetched.
            If Me.WordPool.Count > Me.NumberOfQuestions Then
                oldWords = Me.GetActiveWords(Me.WordPool.Count, True)
            Else
                oldWords = Me.GetActiveWords(Me.NumberOfQuestions, True)
            End If

            Dim numberOfExercises As Integer = Me.NumberOfQuestions
            ' Fixed at four choices; the four value arrays, four labels and quarter-width spacing
            ' all assume four.
            Dim choiceCount As Integer = 4

            'Words to populate remaining items
            Dim val1(oldWords.Count - 1) As String
            ' Every column array is sized to the candidate count, not the exercise count. Indexing
            ' words(i) in the loops below therefore needs oldWords.Count to be at least
            ' numberOfExercises.
            Dim val2(oldWords.Count - 1) As String
            Dim val3(oldWords.Count - 1) As String
            Dim val4(oldWords.Count - 1) As String


            Dim count As Integer
            ' One shuffled permutation fills val1 with every candidate word. Only the first
            ' numberOfExercises entries become first-column words.
            words = Utilities.GetRandomizedIntegers(oldWords.Count)
            'First column are the correct words
            For i As Integer = 0 To oldWords.Count - 1
                val1(i) = oldWords.Item(words(i)).Word
            Next

            'Second column are the wrong words
            For i As Integer = 0 To numberOfExercises - 1
                ' Each attempt draws a fresh permutation and takes its i-th entry. The loop
                ' retries until the word differs from val1(i), or stops after 100 attempts and
                ' keeps a possible repeat.
                count = 0
                Do
                    words = Utilities.GetRandomizedIntegers(oldWords.Count)
                    val2(i) = oldWords.Item(words(i)).Word
                    count += 1
                    If count = 100 Then Exit Do 'Hopefully never happens
                Loop While val2(i) = val1(i)
                ' With choiceCount fixed at 4 this early exit does not trigger, so all four
                ' columns are filled.
                If choiceCount <= 2 Then Continue For

                'Third column are the wrong words
                count = 0
                ' Retries until the third word differs from both the first and second words, again
                ' capped at 100 attempts.
                Do
                    words = Utilities.GetRandomizedIntegers(oldWords.Count)
                    val3(i) = oldWords.Item(words(i)).Word
                    count += 1
                    If count = 100 Then Exit Do
                Loop While Not (val3(i) <> val1(i) AndAlso val3(i) <> val2(i))

                If choiceCount <= 3 Then Continue For

                'Fourth column are the wrong words
                count = 0
                ' Same retry pattern for the fourth word, which must differ from the other three.
                ' Non-short-circuit And gives the same truth value as AndAlso here.
                Do
                    words = Utilities.GetRandomizedIntegers(oldWords.Count)
                    val4(i) = oldWords.Item(words(i)).Word
                    count += 1
                    If count = 100 Then Exit Do
                Loop While Not (val4(i) <> val1(i) And val4(i) <> val2(i) And val4(i) <> val3(i))
            Next

            'Now create actual dataset
            Dim correctChoice(numberOfExercises) As String
            ' Holds, per exercise, the 0-based position in Word1..Word4 of the alphabetically
            ' first word; it becomes FirstWord in the value set.
            Dim index(numberOfExercises) As Integer
            Dim list As New ArrayList
            ' The ListBox is used only for its built-in item sorting; it is never shown, and it is
            ' disposed in the Finally block.
            listBox = New ListBox

            For i As Integer = 0 To numberOfExercises - 1
                ' The four words are concatenated into one string, which later serves as the key
                ' for duplicate detection.
                correctChoice(i) = val1(i) & val2(i) & val3(i) & val4(i)
                list.Clear()
                ' list keeps the unsorted order, while the ListBox copy is sorted, so the sorted
                ' first item can be looked up in the original order.
                list.AddRange(New String() {val1(i), val2(i), val3(i), val4(i)})
                listBox.Items.Clear()
                listBox.Items.AddRange(New Object() {val1(i), val2(i), val3(i), val4(i)})
                listBox.Sorted = True

                For j2 As Integer = 0 To listBox.Items.Count - 1
                    ' Worked example: words pear, apple, kiwi, fig. The sorted first item is
                    ' apple, which matches list(1), so index(i) = 1, meaning Word2 gets the answer
                    ' ellipse. If the same word appears more than once, the earliest matching
                    ' position is taken.
                    If listBox.Items(0).ToString() = list(j2).ToString() Then
                        index(i) = j2
                        Exit For
                    End If
                Next
            Next


            'Finally, create Answer Key
            Me.DuplicateCount = 0
            ' Old answers are discarded before the new sets are added, so the duplicate check
            ' below compares only against sets from this run.
            Me.ValueSets.Clear()
            Dim valueSet As AlphabeticalTwoValueSet
            For i2 As Integer = 0 To numberOfExercises - 1
                valueSet = New AlphabeticalTwoValueSet
                valueSet.Choices = correctChoice(i2)
                valueSet.FirstWord = index(i2)
                valueSet.Word1 = val1(i2)
                valueSet.Word2 = val2(i2)
                valueSet.Word3 = val3(i2)
                valueSet.Word4 = val4(i2)

                'Flag duplicate value sets before adding them to the collection
                If IsDuplicate(valueSet) Then
                    ' IsDuplicate compares only with sets already added. The first occurrence is
                    ' therefore not counted: three identical sets give a DuplicateCount of 2.
                    Me.DuplicateCount += 1
                End If

                Me.ValueSets.Add(valueSet)
            Next

            If Me.DuplicateCount > 0 Then
                ' The flag is only ever set to true here; it is not reset when no duplicates are
                ' found.
                Me.IsDuplicates = True
            End If

        Finally
            If listBox IsNot Nothing Then
                ' Disposing in Finally releases the ListBox even when a word lookup or an array
                ' index throws partway through generation.
                listBox.Dispose()
            End If
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    'IsDuplicate
    '--------------------------------------------------------------------------------
    Private Function IsDuplicate(ByVal valueSet As AlphabeticalTwoValueSet) As Boolean
        ' Linear scan comparing the concatenated Choices strings. Two sets count as equal only
        ' when all four words match in the same order, so the same words in a different order are
        ' not duplicates.
        For i As Integer = 0 To Me.ValueSets.Count - 1
            If Me.ValueSets(i).Choices = valueSet.Choices Then
                Return True
            End If
        Next
        Return False
    End Function

    '--------------------------------------------------------------------------------
    'CreateExercises
    '--------------------------------------------------------------------------------
    Sub CreateExercises()
        Dim item As AlphabeticalTwoExercise = Nothing
        ' Existing exercises are dropped, so every call rebuilds the item list from the current
        ' value sets.
        Me.Items.Clear()

        Try
            For i As Integer = 0 To Me.ValueSets.Count - 1
                ' Each exercise holds a reference to the value set, not a copy, so later edits to
                ' the set show up in the exercise. ExerciseIndex records the set's position.
                item = New AlphabeticalTwoExercise(Me.ValueSets(i))
                item.ExerciseIndex = i
                Me.Items.Add(item)
            Next
        Finally
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    'CreateStructure
    '--------------------------------------------------------------------------------
    Sub CreateStructure()
        ' Asks each exercise to rebuild its labels; the labels get their text only later, in
        ' RefreshStructure.
        For Each item As ActivityItem In Me.Items
            item.CreateStructure()
        Next
    End Sub

    '--------------------------------------------------------------------------------
    'RefreshStructure
    '--------------------------------------------------------------------------------
    Sub RefreshStructure()
        ' Formatting runs for every item before any dimensions are calculated. CalculateDimensions
        ' reads label heights, and those are only set by RefreshStructureFormat.
        For Each item As AlphabeticalTwoExercise In Me.Items
            item.RefreshStructureFormat(Me.Appearance.MyFont, Me.Appearance.MyColor, Me.Appearance.MyKeyColor)
            item.RefreshExerciseNumber(Me.Numbering.MyFont, Me.Numbering.MyColor)
        Next

        For Each item As AlphabeticalTwoExercise In Me.Items
            item.CalculateDimensions()
        Next
    End Sub

    '--------------------------------------------------------------------------------
    'AdjustQuestionsToFitColumnWidth
    '--------------------------------------------------------------------------------
    Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)
        ' Each exercise gets the full column width and subtracts its numbering area itself.
        For Each item As AlphabeticalTwoExercise In Me.Items
            item.RecalculateDimensions(columnWidth)
        Next
    End Sub
#End Region

#Region " IWriteRead Methods "

    '--------------------------------------------------------------------------------
    'WriteElement
    '--------------------------------------------------------------------------------
    Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        ' Child content is written in the order properties, value sets, then base components, and
        ' ReadElement reads it back in that same order.
        writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

        '--- Write Properties -------------------------------------------------------
        writer = XmlUtilities.WriteProperties(writer, Me, "General")

        '--- Write Collections ------------------------------------------------------
        writer = ValueSets.WriteXml(writer, "ValueSets")

        '--- Write Components and End Element ---------------------------------------
        writer = MyBase.WriteElement(writer)
        writer.WriteEndElement()

        ' The writer is returned so the caller can continue writing into the enclosing document.
        Return writer
    End Function

    '--------------------------------------------------------------------------------
    'WriteOptions
    '--------------------------------------------------------------------------------
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
        ' Unlike WriteElement, no element is opened or closed here; only the General properties
        ' and the base options are written into the caller's current element.
        If writer Is Nothing Then Throw New ArgumentNullException("writer")

        '--- Write Properties -------------------------------------------------------
        writer = XmlUtilities.WriteProperties(writer, Me, "General")

        '--- Write Components and End Element ---------------------------------------
        writer = MyBase.WriteOptions(writer)
        Return writer
    End Function

    '--------------------------------------------------------------------------------
    'ReadElement
    '--------------------------------------------------------------------------------
    Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
        ' A missing iterator leaves the activity unchanged instead of failing.
        If myIterator Is Nothing Then Return

        '--- Read Properties --------------------------------------------------------
        XmlUtilities.ReadProperties(myIterator, Me, "General")

        '--- Read Collections----------------------------------------------------------
        ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.AlphabeticalTwoValueSet")

        '--- Read Components --------------------------------------------------------
        MyBase.ReadElement(myIterator)
    End Sub

    '--------------------------------------------------------------------------------
    'ReadOptions
    '--------------------------------------------------------------------------------
    Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
        If myIterator Is Nothing Then Return
        ' Mirrors WriteOptions: General properties first, then base options.
        XmlUtilities.ReadProperties(myIterator, Me, "General")
        MyBase.ReadOptions(myIterator)
    End Sub

    '--------------------------------------------------------------------------------
    'Clone()
    '--------------------------------------------------------------------------------
    Public Overrides Function Clone() As Object
        ' MemberwiseClone copies references, so without the next step the clone would share its
        ' value sets collection with this activity.
        Dim item As AlphabeticalTwo = CType(Me.MemberwiseClone, AlphabeticalTwo)

        'Clone unshared members that are reference types
        item._valueSets = CType(ValueSets.Clone, TCollection(Of AlphabeticalTwoValueSet))

        ' CloneBase finishes copying the members inherited from the base class.
        item = CType(Me.CloneBase(item), AlphabeticalTwo)

        Return item
    End Function

#End Region

End Class


''' <summary>
''' One exercise row: four horizontally spaced word labels, with the label of the alphabetically
''' first word marked by an answer ellipse.
''' </summary>
Public Class AlphabeticalTwoExercise
    Inherits ActivityItem

#Region " Private Fields "
    ''' <summary>
    ''' Holds the four labels, keyed "word1" to "word4", in insertion order; that order sets their
    ''' left-to-right placement.
    ''' </summary>
    Private m_labels As XLabelCollection = New XLabelCollection
    ''' <summary>
    ''' Replaced by the constructor argument; the default instance is overwritten in every
    ''' construction shown here.
    ''' </summary>
    Private m_valueSet As New AlphabeticalTwoValueSet
#End Region

#Region " Constructor "
    '--------------------------------------------------------------------------------
    'Constructor
    '--------------------------------------------------------------------------------
    Public Sub New(ByVal valueSet As AlphabeticalTwoValueSet)
        m_valueSet = valueSet
    End Sub
#End Region

#Region " Public Methods "
    '--------------------------------------------------------------------------------
    'CreateStructure
    '--------------------------------------------------------------------------------
    Public Overrides Sub CreateStructure()
        ' Clearing first lets CreateStructure be called again without adding a second set of four
        ' labels.
        m_labels.Clear()

        Dim l1 As XLabel = Nothing
        Dim l2 As XLabel = Nothing
        Dim l3 As XLabel = Nothing
        Dim l4 As XLabel = Nothing

        Try
            ' Each label is left-aligned and registered under the key used by
            ' RefreshStructureFormat to assign its word.
            l1 = New XLabel
            l1.Alignment = StringAlignment.Near
            m_labels.Add(l1, "word1")

            l2 = New XLabel
            l2.Alignment = StringAlignment.Near
            m_labels.Add(l2, "word2")

            l3 = New XLabel
            l3.Alignment = StringAlignment.Near
            m_labels.Add(l3, "word3")

            l4 = New XLabel
            l4.Alignment = StringAlignment.Near
            m_labels.Add(l4, "word4")


        Finally
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    'RefreshStructureFormat
    '--------------------------------------------------------------------------------
    Sub RefreshStructureFormat(ByVal myFont As Font, ByVal myColor As Color, ByVal keyColor As Color)
        ' Requires CreateStructure to have run, since the labels are looked up by key.
        m_labels("word1").Text = m_valueSet.Word1
        m_labels("word2").Text = m_valueSet.Word2
        m_labels("word3").Text = m_valueSet.Word3
        m_labels("word4").Text = m_valueSet.Word4

        'Draw Answer Box in proper Position
        m_labels(m_valueSet.FirstWord).DrawInAnswerEllipse = True

        For Each label As XLabel In Me.m_labels
            label.Font = myFont
            label.Color = myColor
            label.KeyColor = keyColor
            ' Each label measures itself after the font is set. CalculateInnerHeightHorizontal
            ' depends on these measured heights.
            label.CalculateDimensions()
        Next
    End Sub

    '--------------------------------------------------------------------------------
    'Calculate Dimensions
    '--------------------------------------------------------------------------------
    Public Overrides Sub CalculateDimensions()
        ' All four labels share one row, so the row height comes from a single label.
        CalculateInnerHeightHorizontal()
    End Sub

    '--------------------------------------------------------------------------------
    'RecalculateDimensionsVariableWidth
    '--------------------------------------------------------------------------------
    Public Overloads Sub RecalculateDimensions(ByVal columnWidth As Integer)
        ' Example: a 400-pixel column with a 30-pixel numbering area gives an inner width of 370
        ' and an outer width of 400.
        Me.InnerWidth = columnWidth - Me.ExerciseNumberingAreaWidth
        Me.OuterWidth = columnWidth
    End Sub

    '--------------------------------------------------------------------------------
    'CalulateInnerHeightHorizontal
    '--------------------------------------------------------------------------------
    Private Sub CalculateInnerHeightHorizontal()
        ' Uses the word1 label's height as the row height. This relies on all four labels sharing
        ' one font, which RefreshStructureFormat sets.
        Me.InnerHeight = m_labels("word1").Height
    End Sub

    '--------------------------------------------------------------------------------
    'SetLocationLeft
    '--------------------------------------------------------------------------------
    Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
        MyBase.SetLocationLeft(left, columnWidth)

        ' Labels start after the numbering area and are spaced a quarter of the column width
        ' apart. Example: left 50, numbering 30, column 400 gives left edges at 80, 180, 280 and
        ' 380.
        Dim element As Integer = left + Me.ExerciseNumberingAreaWidth
        Dim deltaLeft As Integer = columnWidth \ 4
        For Each l As XLabel In Me.m_labels
            l.Left = element
            element += deltaLeft
        Next
    End Sub

    '--------------------------------------------------------------------------------
    'SetLocationTop
    '--------------------------------------------------------------------------------
    Public Overrides Sub SetLocationTop(ByVal top As Integer)
        MyBase.SetLocationTop(top)
        For Each l As XLabel In Me.m_labels
            ' All labels share the exercise's top edge, forming one horizontal row.
            l.Top = top
        Next

    End Sub

    '--------------------------------------------------------------------------------
    'Acquire Clue
    '--------------------------------------------------------------------------------
    Public Overrides Function AcquireClue() As String
        ' This exercise type supplies no clue text.
        Return String.Empty
    End Function

    '--------------------------------------------------------------------------------
    'ApplyFontColorChange
    '--------------------------------------------------------------------------------
    Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)
        For Each l As XLabel In Me.m_labels
            ' Only the word labels are recoloured here; the exercise number label is not touched.
            l.Color = newColor
        Next
    End Sub

    '--------------------------------------------------------------------------------
    'ApplyKeyColorChange
    '--------------------------------------------------------------------------------
    Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Color)
        For Each l As XLabel In Me.m_labels
            l.KeyColor = keyColor
        Next
    End Sub

    '--------------------------------------------------------------------------------
    'ApplyLocationLeftChange
    '--------------------------------------------------------------------------------
    Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
        MyBase.AdjustLocationLeft(leftAdjustment)

        For Each l As XLabel In Me.m_labels
            With l
                ' Labels shift by the same amount as the exercise, so their spacing is unchanged.
                .Left += leftAdjustment
            End With
        Next
    End Sub

    '--------------------------------------------------------------------------------
    'ApplyLocationTopChange
    '--------------------------------------------------------------------------------
    Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
        MyBase.AdjustLocationTop(topAdjustment)
        For Each l As XLabel In Me.m_labels
            With l
                ' Moves every label vertically with the exercise so the row stays aligned.
                .Top += topAdjustment
            End With
        Next
    End Sub


    '--------------------------------------------------------------------------------
    'CONTROL DISPLAY Clone()
    '--------------------------------------------------------------------------------
    Public Overrides Function Clone() As Object
        Dim item As AlphabeticalTwoExercise = CType(Me.MemberwiseClone, AlphabeticalTwoExercise)
        ' The value set, labels and exercise number are cloned separately so the copy does not
        ' share these reference-type members with the original.
        item.m_valueSet = CType(m_valueSet.Clone(), AlphabeticalTwoValueSet)
        item.m_labels = CType(m_labels.Clone(), XLabelCollection)
        item.ExerciseNumber = CType(Me.ExerciseNumber.Clone(), XLabel)

        Return item
    End Function

    '--------------------------------------------------------------------------------
    'Draw
    '--------------------------------------------------------------------------------
    Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
        ' The exercise number is drawn first, then the four labels with the same offsets, zoom and
        ' key setting.
        Me.ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        For Each l As XLabel In Me.m_labels
            l.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        Next
    End Sub

#End Region

End Class

''' <summary>
''' One exercise's persisted answer data: the four words, their concatenation in Choices, and the
''' 0-based position of the alphabetically first word in FirstWord.
''' </summary>
Public Class AlphabeticalTwoValueSet
    Implements ICloneable, IWriteRead

    Public Sub New()
        ' Words start as empty strings. Choices is not initialised here and stays Nothing until it
        ' is assigned.
        Word1 = String.Empty
        Word2 = String.Empty
        Word3 = String.Empty
        Word4 = String.Empty
    End Sub

    <Browsable(True)> _
    Property Choices() As String
    <Browsable(True)> _
    Property FirstWord() As Integer

    <Browsable(True)> _
    Property Word1() As String
    <Browsable(True)> _
    Property Word2() As String
    <Browsable(True)> _
    Property Word3() As String
    <Browsable(True)> _
    Property Word4() As String


    ''' <summary>
    ''' Writes the browsable properties under the "ValueSet" category. Returning a Nothing writer
    ''' unchanged makes a missing writer a no-op.
    ''' </summary>
    Public Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml
        '-- Check to see if properties should even be written -------------------------
        If myWriter Is Nothing Then Return myWriter

        '-- Write Element Properties --------------------------------------------------
        myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")

        Return myWriter
    End Function

    ''' <summary>
    ''' Reads the properties back without a category argument, unlike WriteXml.
    ''' </summary>
    Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml
        '-- Check to see if properties should even be read ----------------------------
        If myIterator Is Nothing Then Return

        '-- Read Element Properties --------------------------------------------------
        XmlUtilities.ReadProperties(myIterator, Me)
    End Sub

    '--------------------------------------------------------------------------------
    'ICloneable.Clone()
    '--------------------------------------------------------------------------------
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' A shallow copy is enough here because every member is either a string, which is
        ' immutable, or an Integer.
        Dim item As AlphabeticalTwoValueSet = CType(Me.MemberwiseClone, AlphabeticalTwoValueSet)

        Return item
    End Function


End Class
End Namespace
