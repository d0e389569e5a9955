' Builds a worksheet activity in which pupils write a bank of words in alphabetical order, along
' with one exercise row per word and the data each row shows. GenerateNewData picks the words,
' sorts them and may reverse or interleave them. It then turns each word into an
' AlphabeticalValueSet and marks a share of them as hints. CreateExercises wraps every value set
' in an AlphabeticalExercise that holds the same object, CreateStructure builds each row's label
' and answer line, and RefreshStructure formats and measures them before layout and drawing. The
' value sets are what gets saved to and read back from XML; exercises are rebuilt from them after
' opening.
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Components
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.Utilities
Imports ZallaLor.VocabularyWF5.DrawGraphics

Namespace Wordlists

''' <summary>
''' Activity that owns the value sets and the option settings and drives the generate, open and
''' refresh sequences for its exercises.
''' </summary>
Public Class Alphabetical
    Inherits WordlistActivity

    Private m_random As New Random

    ''' <summary>
    ''' The collection is never replaced from outside; generation clears it and refills it in place,
    ''' and only Clone gives a copy its own instance.
    ''' </summary>
    Public ReadOnly Property ValueSets() As MyCollections.TCollection(Of AlphabeticalValueSet)
        Get
            Return _valueSets
        End Get
    End Property
    Private _valueSets As New MyCollections.TCollection(Of AlphabeticalValueSet)()

    ''' <summary>
    ''' The displayed labels are the names the property grid shows for the enumeration values.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("Ascending", "Descending")> _
    Public Property AlphabeticalOrder() As AlphabeticalOrderEnumeration
        Get
            Return _alphabeticalOrder
        End Get
        Set(ByVal value As AlphabeticalOrderEnumeration)
            _alphabeticalOrder = value
        End Set
    End Property
    Private _alphabeticalOrder As AlphabeticalOrderEnumeration = AlphabeticalOrderEnumeration.Ascending

    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("Lowercase", "Uppercase", "Original Case")> _
    Public Property TextCase() As Enumerations.TextCaseExtendedEnumeration
        Get
            Return _textCase
        End Get
        Set(ByVal value As Enumerations.TextCaseExtendedEnumeration)
            _textCase = value
        End Set
    End Property
    Private _textCase As Enumerations.TextCaseExtendedEnumeration = Enumerations.TextCaseExtendedEnumeration.Uppercase

    ''' <summary>
    ''' Each non-None choice maps to a percentage in GetHintsCount; the result decides how many
    ''' words are printed on the pupil's copy.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("None", "Show 5% Hints", "Show 10% Hints", "Show 20% Hints", "Show 25% Hints", "Show 33% Hints", "Show 50% Hints")> _
    Public Property Hints() As Enumerations.HintsEnumeration
        Get
            Return _hints
        End Get
        Set(ByVal value As Enumerations.HintsEnumeration)
            _hints = value
        End Set
    End Property
    Private _hints As Enumerations.HintsEnumeration = Enumerations.HintsEnumeration.None

    ''' <summary>
    ''' Adds this activity's rows to the property grid, under whatever GetInitialProperties returns,
    ''' before handing over to GetFinalProperties. The Tag on each row tells the host what a change
    ''' needs. Word count, order and hints feed GenerateNewData, so they are tagged
    ''' ActivityGenerate. Text case is tagged ActivityUpdate because RefreshStructure can reapply it
    ''' to existing value sets without choosing new words.
    ''' </summary>
    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

        Dim pd As PropertyEnumerator = Nothing
        Dim pe As PropertyEnumerator = Nothing

        pd = Me.GetInitialProperties(propGrid)

        ' Binds to the inherited NumberOfQuestions property by name, so a rename there breaks this
        ' row at run time.
        pe = propGrid.AppendProperty(pd, 4, "Number of Words", Me, "NumberOfQuestions", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
        pe.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

        pe = propGrid.AppendProperty(pd, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        pe.Property.Value.Look = New PropertyCheckboxLook
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
        pe.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

        pe = propGrid.AppendProperty(pd, 3, "Alphabetical Order", Me, "AlphabeticalOrder", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        pe.Property.Value.Look = New PropertyRadioButtonLook
        ' Gives the row one line of height per radio option so that every choice is visible; this
        ' applies to all three radio rows below.
        pe.Property.HeightMultiplier = pe.Property.Value.GetDisplayedValues.Length
        pe.Property.Comment = "Specify the alphabetical order."
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate

        pe = propGrid.AppendProperty(pd, 3, "Text Case", Me, "TextCase", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        pe.Property.Value.Look = New PropertyRadioButtonLook
        pe.Property.HeightMultiplier = pe.Property.Value.GetDisplayedValues.Length
        pe.Property.Comment = "Specify the case the activity text is displayed in."
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityUpdate

        pe = propGrid.AppendProperty(pd, 3, "Hints", Me, "Hints", "")
        pe.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        pe.Property.Value.Look = New PropertyRadioButtonLook
        pe.Property.HeightMultiplier = pe.Property.Value.GetDisplayedValues.Length
        pe.Property.Comment = "Adds or clears hints."
        pe.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate

        Me.GetFinalProperties(propGrid)
    End Sub

    ''' <summary>
    ''' Defaults are ten words laid out in two columns, uppercase, ascending order and no hints. The
    ''' two columns match the interleaving that GenerateNewData does when numbering runs by column.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.ElementName = "Wordlists.Alphabetical"
        Me.Name = "Alphabetical Order I"
        Me.Instructions.MyText = "A list of words is provided in a word bank at the bottom of the page. Write the words in alphabetical order on the numbered lines provided."

        Me.HasWordBank = True
        Me.HasCluesBank = True

        Me.Appearance.HasVerticalSpacing = True
        Me.Appearance.HasColumns = True
        Me.Appearance.HasAnswerLines = True

        Me.Appearance.Columns = 2
        Me.NumberOfQuestions = 10
    End Sub

    ''' <summary>
    ''' Order matters here: the value sets must exist before exercises wrap them, and the exercises
    ''' must exist before their labels and lines are built.
    ''' </summary>
    Public Overrides Sub ExerciseSetGenerate()
        Me.GenerateNewData()
        Me.CreateExercises()
        Me.CreateStructure()

        MyBase.ExerciseSetGenerate()
    End Sub

    ''' <summary>
    ''' Value sets have already been read from the saved file, so no new words are drawn; the
    ''' exercises and their drawing objects are rebuilt and formatted from the stored data.
    ''' </summary>
    Public Overrides Sub SetupAfterOpen()
        Me.CreateExercises()
        Me.CreateStructure()
        Me.RefreshStructure()

        MyBase.SetupAfterOpen()
    End Sub

    Public Overrides Sub Refresh()
        MyBase.Refresh()

        Me.RefreshStructure()
    End Sub

    Public Overrides Sub ExerciseSetUpdate()
        MyBase.ExerciseSetUpdate()
    End Sub

    ''' <summary>
    ''' Replaces the word bank, clue bank and value sets with a fresh selection. The words are
    ''' sorted, reversed for descending order and, for by-column numbering, interleaved so that
    ''' reading down each column gives the sorted order. Hint flags are then assigned, clues are
    ''' chosen and duplicates are counted.
    ''' </summary>
    Public Overrides Sub GenerateNewData()
        Dim activeWords As MyCollections.TCollection(Of WordItem) = Nothing
        Dim sortingListBox As ListBox = Nothing
        Dim sortedItems As ArrayList
        Dim redistributedSortedItems As ArrayList
        Dim width As Integer
        Dim rightColumnIndex As Integer
        Dim hintsCount As Integer
        Dim index As Integer

        Dim valueSet As AlphabeticalValueSet

        Try
            ' Asks the base activity for NumberOfQuestions words; the Boolean argument is passed
            ' through as given.
            activeWords = Me.GetActiveWords(Me.NumberOfQuestions, True)

            sortedItems = New ArrayList
            ' A sorted ListBox is used only as a sorter, so the word order follows the ListBox's
            ' own comparison; it is disposed in the Finally block.
            sortingListBox = New ListBox
            sortingListBox.Sorted = True

            Me.WordBankWords.Clear()
            Me.CluesBankClues.Clear()

            For i As Integer = 0 To activeWords.Count - 1
                'for each entry in the active words.
                sortingListBox.Items.Add(activeWords.Item(i).Word)
                ' The word bank keeps the original form of each word in selection order, while the
                ' sort uses the Word form.
                Me.WordBankWords.Add(activeWords.Item(i).OriginalWord)
            Next

            ' Maps each sorted string back to its WordItem. Because of Exit For, when two items
            ' share the same Word, every sorted copy matches the first of them.
            For i As Integer = 0 To sortingListBox.Items.Count - 1
                For j As Integer = 0 To activeWords.Count - 1
                    If CType(sortingListBox.Items(i), String) = activeWords(j).Word Then
                        'this is the order we want to display the words onscreen.
                        sortedItems.Add(activeWords.Item(j))
                        Exit For
                    End If
                Next
            Next

            ' Descending order simply reverses the ascending list, before any column interleaving
            ' is done.
            If Me.AlphabeticalOrder = AlphabeticalOrderEnumeration.Descending Then
                sortedItems.Reverse()
            End If

            redistributedSortedItems = New ArrayList
            ' Sets the start of the right column. With 5 items, 5 \ 2 = 2, and the odd count adds
            ' one to give 3, so the left column takes items 0 to 2 and the right column takes 3
            ' and 4.
            rightColumnIndex = sortedItems.Count \ 2
            If Not Utilities.IsEven(sortedItems.Count) Then
                rightColumnIndex = rightColumnIndex + 1
            End If

            ' Alternates the left and right halves so that row-by-row placement in two columns
            ' reads down each column. With 5 items the new order is 0, 3, 1, 4, 2; with 6 it is 0,
            ' 3, 1, 4, 2, 5.
            If Me.Numbering.Direction = Enumerations.NumberingDirectionEnumeration.ByColumn Then
                For i As Integer = 0 To sortedItems.Count - 1
                    If Utilities.IsEven(i) Then
                        'left column
                        redistributedSortedItems.Add(sortedItems(index))
                        index = index + 1
                    Else
                        'right column
                        redistributedSortedItems.Add(sortedItems(rightColumnIndex))
                        rightColumnIndex = rightColumnIndex + 1
                    End If
                Next

                sortedItems = redistributedSortedItems
            End If

            ' The duplicate count starts again from zero for each generation.
            Me.DuplicateCount = 0
            Me.ValueSets.Clear()

            ' randomList holds the positions chosen to be hints. Every later position check counts
            ' against sortedItems after any reversal or interleaving has been applied.
            hintsCount = Me.GetHintsCount(sortedItems.Count)
            Dim randomList As ArrayList = Utilities.GetRandomIndexArray(sortedItems.Count, hintsCount)
            Dim currentWord As WordItem = Nothing

            For i As Integer = 0 To sortedItems.Count - 1
                currentWord = CType(sortedItems.Item(i), WordItem)

                valueSet = New AlphabeticalValueSet

                ' width starts at zero and rises by one for each item, so it tracks i. An item
                ' becomes a hint when its position appears in randomList.
                For j As Integer = 0 To randomList.Count - 1
                    If width = CInt(randomList(j)) Then
                        valueSet.IsHint = True
                        Exit For
                    End If
                Next j

                width = width + 1
                valueSet.Word = currentWord.Word

                ' Takes the clue from whichever of the word's three clue sets the clue bank is set
                ' to use. If no case matches, the value set keeps its empty default.
                Select Case Me.CluesBank.ClueSets
                    Case Enumerations.ClueSetEnumeration.Clues1
                        valueSet.Clue = currentWord.Clue1

                    Case Enumerations.ClueSetEnumeration.Clues2
                        valueSet.Clue = currentWord.Clue2

                    Case Enumerations.ClueSetEnumeration.Clues3
                        valueSet.Clue = currentWord.Clue3

                End Select

                ' A blank or whitespace-only clue is stored as a single space, and that space is
                ' also what goes into the clue bank.
                If valueSet.Clue.Trim = String.Empty Then
                    valueSet.Clue = " "
                End If

                Me.CluesBankClues.Add(valueSet.Clue)

                ' The text case is stored as a plain Integer, so the value set can be saved and
                ' read without the enumeration type; RefreshStructure overwrites it on each
                ' refresh.
                valueSet.TextCase = CType(Me.TextCase, Integer)

                ' The check runs against the value sets added so far, so the first copy of a word
                ' is not counted and each later copy is. Words A, B, A give a count of 1.
                If Me.IsDuplicate(valueSet) Then Me.DuplicateCount = Me.DuplicateCount + 1

                Me.ValueSets.Add(valueSet)
            Next i

            ' IsDuplicates is only ever switched on here; this method never clears it.
            If Me.DuplicateCount > 0 Then Me.IsDuplicates = True

        Finally
            ' Disposes the sorting ListBox even when word selection or sorting throws.
            If sortingListBox Is Nothing = False Then
                sortingListBox.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Compares Word values exactly, one by one, against the existing value sets.
    ''' </summary>
    Private Function IsDuplicate(ByVal valueSet As AlphabeticalValueSet) As Boolean
        For i As Integer = 0 To Me.ValueSets.Count - 1
            If ValueSets.Item(i).Word = valueSet.Word Then
                Return True
            End If
        Next i

        Return False
    End Function

    ''' <summary>
    ''' Converts the hint setting into a number of items. CInt rounds halves to even, so 10 items at
    ''' 5% gives 0.5, which becomes 0. At 25% it gives 2.5, which becomes 2; at 33% it gives 3.3,
    ''' which becomes 3; and at 50% it gives 5.
    ''' </summary>
    Private Function GetHintsCount(ByVal numberOfItems As Integer) As Integer
        Dim count As Integer

        Select Case Me.Hints
            Case Enumerations.HintsEnumeration.None
                count = 0

            Case Enumerations.HintsEnumeration.Five
                count = CInt(numberOfItems * 0.05)

            Case Enumerations.HintsEnumeration.Ten
                count = CInt(numberOfItems * 0.1)

            Case Enumerations.HintsEnumeration.Twenty
                count = CInt(numberOfItems * 0.2)

            Case Enumerations.HintsEnumeration.TwentyFive
                count = CInt(numberOfItems * 0.25)

            Case Enumerations.HintsEnumeration.ThirtyThree
                count = CInt(numberOfItems * 0.33)

            Case Enumerations.HintsEnumeration.Fifty
                count = CInt(numberOfItems * 0.5)
        End Select

        Return count
    End Function

    ''' <summary>
    ''' Rebuilds Items from scratch, with one exercise per value set, in value-set order.
    ''' </summary>
    Public Sub CreateExercises()
        Dim exercise As AlphabeticalExercise = Nothing
        Me.Items.Clear()

        Try
            For i As Integer = 0 To Me.ValueSets.Count - 1
                ' The exercise holds the very same value-set object, so later changes to that
                ' value set, such as its TextCase in RefreshStructure, reach the exercise too.
                exercise = New AlphabeticalExercise(Me.ValueSets(i))
                exercise.ExerciseIndex = i
                Me.Items.Add(exercise)
            Next
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Must run before RefreshStructure, because the formatting and layout methods look up the
    ''' "word" label and the "answerLine" line by key.
    ''' </summary>
    Public Sub CreateStructure()
        For Each exercise As ActivityItem In Me.Items
            exercise.CreateStructure()
        Next
    End Sub

    ''' <summary>
    ''' Applies the current options to existing exercises. It pushes the text case into the shared
    ''' value sets, formats labels and lines, sets the answer-line widths, and only then measures
    ''' each exercise, because the measurements depend on the formatted label sizes.
    ''' </summary>
    Public Sub RefreshStructure()
        For Each valueSet As AlphabeticalValueSet In Me.ValueSets
            ' Because exercises share these objects, the new case is used when
            ' RefreshStructureFormat recomputes the label text.
            valueSet.TextCase = CType(Me.TextCase, Integer)
        Next

        For Each exercise As AlphabeticalExercise In Me.Items
            exercise.RefreshStructureFormat(Me.Appearance.MyFont, Me.Appearance.MyColor, Me.Appearance.MyKeyColor, Me.Appearance.MyAnswerLineColor, Me.Appearance.MyAnswerLineWidth, Me.Appearance.MyAnswerLineVisibility, Me.Appearance.MyAnswerLineDashStyle)
            exercise.RefreshExerciseNumber(Me.Numbering.MyFont, Me.Numbering.MyColor)
        Next

        ' Runs after formatting, so that any label widths it gathers reflect the current font.
        Me.SetAnswerLines()

        For Each exercise As AlphabeticalExercise In Me.Items
            exercise.CalculateDimensions()
        Next
    End Sub

    ''' <summary>
    ''' Gives every exercise the largest answer label width found. AcquireAnswerLabelWidth returns 0
    ''' for these exercises, so max stays 0 and each one gets 0.
    ''' </summary>
    Public Sub SetAnswerLines()
        Dim current As Integer
        Dim max As Integer

        For Each exercise As AlphabeticalExercise In Me.Items
            current = exercise.AcquireAnswerLabelWidth
            If current > max Then
                max = current
            End If
        Next

        For Each exercise As AlphabeticalExercise In Me.Items
            exercise.AnswerLineWidth = max
        Next
    End Sub

    ''' <summary>
    ''' Writes an element named by ElementName that holds the General properties, then the value
    ''' sets, then the base activity's content. ReadElement expects the same groups.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")

        writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Me.ValueSets.WriteXml(writer, "ValueSets")

        writer = MyBase.WriteElement(writer)

        writer.WriteEndElement()

        Return writer    'return for global bubbleup
    End Function

    ''' <summary>
    ''' Writes only the settings, without the value sets, so options can be stored apart from any
    ''' generated words.
    ''' </summary>
    Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")

        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = MyBase.WriteOptions(writer)

        Return writer    'return for local bubbleup
    End Function

    ''' <summary>
    ''' Reads the General properties and value sets in the same order WriteElement wrote them; a
    ''' Nothing iterator leaves the activity unchanged.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
        If myIterator Is Nothing = False Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")  'read properties belonging to me

            Me.ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.AlphabeticalValueSet")

            MyBase.ReadElement(myIterator) 'the base member will read the content belonging to it.
        End If
    End Sub

    Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
        If myIterator Is Nothing = False Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")  'read properties belonging to me

            MyBase.ReadOptions(myIterator) 'the base member will read the content belonging to it.
        End If
    End Sub

    ''' <summary>
    ''' MemberwiseClone would leave both activities sharing one value-set collection, so the copy is
    ''' given its own clone of it before the base class finishes the copy.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim activity As Alphabetical = CType(Me.MemberwiseClone, Alphabetical)

        activity._valueSets = CType(Me.ValueSets.Clone, MyCollections.TCollection(Of AlphabeticalValueSet))

        activity = CType(MyBase.CloneBase(activity), Alphabetical)

        Return activity
    End Function

End Class

''' <summary>
''' One numbered row on the page, made of a word label and an answer line beneath it, whose text and
''' hint state come from its value set.
''' </summary>
Public Class AlphabeticalExercise
    Inherits ActivityItem

    Private m_labels As New XLabelCollection
    Private m_lines As New XLineCollection

    ''' <summary>
    ''' Replaced by the constructor argument; the new instance assigned here never gets used once
    ''' construction completes.
    ''' </summary>
    Private m_valueSet As New AlphabeticalValueSet

    Public Sub New(ByVal valueSet As AlphabeticalValueSet)
        MyBase.New()

        m_valueSet = valueSet
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the label keyed "word" and the line keyed "answerLine"; the other
    ''' methods depend on those two keys.
    ''' </summary>
    Public Overrides Sub CreateStructure()
        m_labels.Clear()
        m_lines.Clear()

        Dim label As XLabel = Nothing
        Dim line As XLine = Nothing

        Try
            label = New XLabel
            label.Alignment = StringAlignment.Near
            m_labels.Add(label, "word")

            line = New XLine()
            m_lines.Add(line, "answerLine")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Hint words take the normal text color and all other words take the key color, because only
    ''' hint words appear on the pupil's copy and the rest appear only in the key. The label is
    ''' measured here, after its font and text are set, so that CalculateDimensions can use its
    ''' size.
    ''' </summary>
    Public Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal answerLineDashStyle As Drawing2D.DashStyle)
        m_labels("word").IsHint = m_valueSet.IsHint
        m_labels("word").Text = StringUtilities.ChangeTextCase(m_valueSet.Word, m_valueSet.TextCase)
        m_labels("word").Font = font

        If m_labels("word").IsHint Then
            m_labels("word").Color = color
        Else
            m_labels("word").Color = keyColor
        End If

        m_labels("word").CalculateDimensions()

        For Each line As XLine In m_lines
            line.Color = answerLineColor
            line.Width = answerLineWidth
            line.Visible = answerLineVisibility
            line.DashStyle = answerLineDashStyle
        Next
    End Sub

    ''' <summary>
    ''' Width and height come only from the word label, so RefreshStructureFormat must have measured
    ''' it first.
    ''' </summary>
    Public Overrides Sub CalculateDimensions()
        Me.CalculateInnerWidthHorizontal()
        Me.CalculateInnerHeightHorizontal()
    End Sub

    ''' <summary>
    ''' Adds 2 and then 8 to the label width; for example, a 60-wide label gives an InnerWidth of
    ''' 70. OuterWidth then adds the numbering area.
    ''' </summary>
    Private Sub CalculateInnerWidthHorizontal()
        Dim width As Integer = 0

        width += m_labels("word").Width
        width += 2
        width += 8
        Me.InnerWidth = width
        Me.OuterWidth = width + Me.ExerciseNumberingAreaWidth
    End Sub

    Private Sub CalculateInnerHeightHorizontal()
        Me.InnerHeight = m_labels("word").Height
    End Sub

    Public Overrides Function AcquireAnswerLabelWidth() As Integer
        Return 0
    End Function

    Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
        MyBase.SetLocationLeft(left, columnWidth)

        Dim current As Integer

        ' Places the word 4 units after the numbering area. The answer line runs from the word's
        ' left edge to the column's right edge. With left 100, numbering width 20 and column width
        ' 200, the word sits at 124 and the line spans 124 to 300.
        current = left + Me.ExerciseNumberingAreaWidth + 4
        m_labels("word").Left = current
        current += m_labels("word").Width + 8

        m_lines("answerLine").X1 = m_labels("word").Left
        m_lines("answerLine").X2 = left + columnWidth
    End Sub

    Public Overrides Sub SetLocationTop(ByVal top As Integer)
        MyBase.SetLocationTop(top)

        m_labels("word").Top = Me.Top

        ' Both ends share the same Y, so the answer line is horizontal and lies along the bottom
        ' edge of the word label.
        m_lines("answerLine").Y1 = m_labels("word").Top + m_labels("word").Height
        m_lines("answerLine").Y2 = m_labels("word").Top + m_labels("word").Height
    End Sub

    Public Overrides Function Edit() As Boolean
        Return False
    End Function

    Public Overrides Function AcquireFormattedSolution() As String
        Return m_valueSet.Word
    End Function

    Public Overrides Function AcquireClue() As String
        Return m_valueSet.Clue
    End Function

    ''' <summary>
    ''' Mirrors the color split from RefreshStructureFormat: a font-color change only recolors hint
    ''' words, while the answer line always takes the new color.
    ''' </summary>
    Public Overrides Sub ApplyFontColorChange(ByVal newColor As System.Drawing.Color)
        If m_labels("word").IsHint Then
            m_labels("word").Color = newColor
        End If
        m_lines("answerLine").Color = newColor
    End Sub

    ''' <summary>
    ''' Only non-hint words use the key color, so hint words are left alone here.
    ''' </summary>
    Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Color)
        If m_labels("word").IsHint = False Then
            m_labels("word").Color = keyColor
        End If
    End Sub

    ''' <summary>
    ''' Shifts the label and both ends of the line by the same amount, so their relative positions
    ''' from SetLocationLeft and SetLocationTop stay the same.
    ''' </summary>
    Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
        MyBase.AdjustLocationLeft(leftAdjustment)

        m_labels("word").Left += leftAdjustment

        m_lines("answerLine").X1 += leftAdjustment
        m_lines("answerLine").X2 += leftAdjustment
    End Sub

    Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
        MyBase.AdjustLocationTop(topAdjustment)

        m_labels("word").Top += topAdjustment

        m_lines("answerLine").Y1 += topAdjustment
        m_lines("answerLine").Y2 += topAdjustment
    End Sub

    ''' <summary>
    ''' Replaces the value set, the label and line collections and the exercise number with their
    ''' Clone results, so the copy does not keep the original's references to them. As a result, the
    ''' copy no longer shares its value set with the activity's collection.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim exercise As AlphabeticalExercise = CType(Me.MemberwiseClone, AlphabeticalExercise)

        exercise.m_valueSet = CType(Me.m_valueSet.Clone, AlphabeticalValueSet)
        exercise.m_labels = CType(Me.m_labels.Clone, XLabelCollection)
        exercise.m_lines = CType(Me.m_lines.Clone, XLineCollection)

        exercise.ExerciseNumber = CType(Me.ExerciseNumber.Clone, XLabel)

        Return exercise
    End Function

    ''' <summary>
    ''' The number and the answer line are drawn on both copies. The word is drawn in the key, and
    ''' on the pupil's copy only when it is a hint.
    ''' </summary>
    Friend Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)
        Me.ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

        If drawKey Then
            m_labels("word").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        Else
            If m_labels("word").IsHint Then
                m_labels("word").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            End If
        End If

        m_lines("answerLine").Draw(graphics, offsetLeft, offsetTop, zoom)
    End Sub

End Class

''' <summary>
''' Saved data for one row: the word, its clue, its hint flag and the text case as an Integer.
''' </summary>
Public Class AlphabeticalValueSet
    Implements System.ICloneable, IWriteRead

    <System.ComponentModel.Browsable(True)> _
    Public Property Word() As String = String.Empty
    <System.ComponentModel.Browsable(True)> _
    Public Property TextCase() As Integer
    <System.ComponentModel.Browsable(True)> _
    Public Property Clue() As String = String.Empty
    <System.ComponentModel.Browsable(True)> _
    Public Property IsHint() As Boolean

    Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
        If myWriter Is Nothing = False Then
            myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
        End If

        Return myWriter    'return for local bubbleup
    End Function

    Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
        If myIterator Is Nothing = False Then
            XmlUtilities.ReadProperties(myIterator, Me)
        End If
    End Sub

    ''' <summary>
    ''' A shallow copy is enough, because every property is a string, an Integer or a Boolean, and
    ''' strings cannot be changed in place.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim valueSet As AlphabeticalValueSet = CType(Me.MemberwiseClone, AlphabeticalValueSet)

        Return valueSet
    End Function

End Class

''' <summary>
''' Plain property holder with no behavior; each value is just stored and returned.
''' </summary>
Public Class CrosswordCharacter

    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property
    Private _index As Integer

    Public Property Character() As Char
        Get
            Return _character
        End Get
        Set(ByVal value As Char)
            _character = value
        End Set
    End Property
    Private _character As Char

    Public Property CharOriginalCase() As Char
        Get
            Return _characterOriginalCase
        End Get
        Set(ByVal value As Char)
            _characterOriginalCase = value
        End Set
    End Property
    Private _characterOriginalCase As Char

    Public Property Column() As Integer
        Get
            Return _column
        End Get
        Set(ByVal value As Integer)
            _column = value
        End Set
    End Property
    Private _column As Integer

    Public Property Row() As Integer
        Get
            Return _row
        End Get
        Set(ByVal value As Integer)
            _row = value
        End Set
    End Property
    Private _row As Integer

    Public Property Cell() As Integer
        Get
            Return _cell
        End Get
        Set(ByVal value As Integer)
            _cell = value
        End Set
    End Property
    Private _cell As Integer

End Class

End Namespace
