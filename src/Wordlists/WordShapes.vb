' Builds a "word shapes" worksheet activity in which each chosen word becomes a row of bordered
' boxes sized by letter shape, so the learner fills in words whose outline matches the boxes.
' WordShapes picks words and clues into WordShapesValueSet records, builds one WordShapesExercise
' per record, then lays out and draws them. Generation runs GenerateNewData, then CreateExercises,
' then CreateStructure; reopening skips generation and rebuilds from the value sets read from XML.
' RefreshStructure formats every exercise before measuring any, because measuring reads the box
' sizes that formatting sets. Value sets are saved and loaded alongside the general properties, so
' reopened documents keep the same words.
#Region " Imports "

Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Utilities
Imports ZallaLor.VocabularyWF5.Markup
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Lookups

#End Region

Namespace Wordlists

#Region " Word Shapes "

Public Class WordShapes
    Inherits WordlistActivity

#Region " Private _ "

    ''' <summary>
    ''' Holds one record per question, filled by GenerateNewData or ReadElement; CreateExercises
    ''' turns each one into an exercise.
    ''' </summary>
    Private _valueSets As New TCollection(Of WordShapesValueSet)
    ''' <summary>
    ''' Hint setting chosen in the grid; GetHintsCount turns it into a letter period that is copied
    ''' into each value set when data is generated.
    ''' </summary>
    Private _hints As WordShapesHintsEnumeration = WordShapesHintsEnumeration.None
    Private _lineColor As Color = Color.Black

#End Region

#Region " Properties "

    ''' <summary>
    ''' Read-only at the property level, but callers can still clear and fill the returned
    ''' collection, as GenerateNewData and ReadElement do.
    ''' </summary>
    Public ReadOnly Property ValueSets() As TCollection(Of WordShapesValueSet)
        Get
            Return _valueSets
        End Get
    End Property

    ''' <summary>
    ''' The eight display strings give the radio-button labels, and their count also sets the grid
    ''' row height in GetProperties.
    ''' </summary>
    <Browsable(True)> _
    <PropertyValueDisplayedAs("None", "Show 5% Hints", "Show 10% Hints", "Show 20% Hints", "Show 25% Hints", "Show 33% Hints", "Show 50% Hints", "First Letter")> _
    Public Property Hints() As WordShapesHintsEnumeration
        Get
            Return _hints
        End Get
        Set(ByVal value As WordShapesHintsEnumeration)
            _hints = value
        End Set
    End Property

    <Browsable(True)> _
    <Editor(GetType(EditorColor), GetType(UITypeEditor))> _
    <ForceEditor()> _
    Public Property LineColor() As Color
        Get
            Return _lineColor
        End Get
        Set(ByVal value As Color)
            _lineColor = value
        End Set
    End Property

    ''' <summary>
    ''' Validated to 1 through 10 in the grid, then passed unchanged to every box border as its pen
    ''' width.
    ''' </summary>
    <Browsable(True)> _
    <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
    Public Property LineWidth() As Integer

#End Region

#Region " Properties Grid "

    ''' <summary>
    ''' Builds the property grid page: shared entries from GetInitialProperties, then this
    ''' activity's six entries under the same parent, then GetFinalProperties; each entry is bound
    ''' by name to a property on this object.
    ''' </summary>
    Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)

        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim first As PropertyEnumerator = Nothing
        Dim last As PropertyEnumerator = Nothing
        first = GetInitialProperties(propGrid)

        'Generate
        last = propGrid.AppendProperty(first, 4, "Number of Words", Me, "NumberOfQuestions", "")
        last.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        ' Tagged as a generate setting, unlike the line color and width entries, which are tagged
        ' for a document refresh.
        last.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        last.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

        'Document Refresh
        last = propGrid.AppendProperty(first, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
        last.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        last.Property.Value.Look = New PropertyCheckboxLook
        last.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        last.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

        'Generate
        last = propGrid.AppendProperty(first, 2, "Randomized", Me, "Randomized", "")
        last.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        last.Property.Value.Look = New PropertyCheckboxLook
        last.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        last.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

        'Generate
        last = propGrid.AppendProperty(first, 3, "Hints", Me, "Hints", "")
        last.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        last.Property.Value.Look = New PropertyRadioButtonLook
        ' Makes the radio list tall enough to show every hint option at once.
        last.Property.HeightMultiplier = last.Property.Value.GetDisplayedValues.Length
        last.Property.Comment = "Adds or clears hints."
        last.Property.Tag = PropertyTagEnumeration.ActivityGenerate

        'Document Refresh
        last = propGrid.AppendProperty(first, 1, "Line Color", Me, "LineColor", "")
        last.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        last.Property.Comment = "The color used to display the shape lines. Press the ellipsis button to display the color selection dialog."

        'Document Refresh
        last = propGrid.AppendProperty(first, 4, "Line Width", Me, "LineWidth", "")
        last.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        last.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        last.Property.Comment = "Set the line width of the word shape lines. Range 1 to 10."

        GetFinalProperties(propGrid)

    End Sub

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Sets the defaults a new activity starts with: word and clue banks on, two columns, and ten
    ''' questions.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ElementName = "Wordlists.WordShapes"

        Me.Name = "Word Shapes"

        Instructions.MyText = "Print the words from the list in the empty boxes. The shape of the word must match the shape of the boxes."

        HasWordBank = True
        HasCluesBank = True

        Appearance.HasVerticalSpacing = True

        Appearance.HasColumns = True
        Appearance.Columns = 2

        Me.NumberOfQuestions = 10

    End Sub

#End Region

#Region " Setup "

    ''' <summary>
    ''' Order matters: new value sets must exist before exercises are built from them, and labels
    ''' are only created in CreateStructure.
    ''' </summary>
    Public Overrides Sub ExerciseSetGenerate()

        GenerateNewData()

        CreateExercises()
        CreateStructure()

        MyBase.ExerciseSetGenerate()

    End Sub

    ''' <summary>
    ''' Rebuilds exercises and their boxes from the value sets already read from the file, so the
    ''' saved words are kept rather than drawn again.
    ''' </summary>
    Public Overrides Sub SetupAfterOpen()

        CreateExercises()
        CreateStructure()
        RefreshStructure()

        MyBase.SetupAfterOpen()

    End Sub

    ''' <summary>
    ''' Every refresh calls RefreshStructureFormat, which picks a new random hint start, so hint
    ''' positions can move between refreshes.
    ''' </summary>
    Public Overrides Sub Refresh()

        MyBase.Refresh()

        RefreshStructure()

    End Sub

    Public Overrides Sub ExerciseSetUpdate()

        MyBase.ExerciseSetUpdate()

    End Sub

    ''' <summary>
    ''' Builds a fresh set of value records from the active word list, filling the word and clue
    ''' banks in the same order as the records.
    ''' </summary>
    Public Overrides Sub GenerateNewData()

        Dim words As TCollection(Of WordItem) = Nothing
        Dim hintsCount As Integer

        Try

            'All words must be obtained
            words = GetActiveWords(NumberOfQuestions, Randomized)

            'Concatenate
            words = PerformConcatenation(words)

            ' Computed once so every word in this generation shares the same hint period.
            hintsCount = GetHintsCount()

            DuplicateCount = 0

            ValueSets.Clear()
            WordBankWords.Clear()
            CluesBankClues.Clear()

            Dim currentWord As WordItem
            For Each currentWord In words
                Dim valueSet As New WordShapesValueSet
                valueSet.Word = currentWord.Word
                valueSet.HintsCount = hintsCount

                ' The bank gets OriginalWord while the box shapes use Word, so the bank can show a
                ' form that differs from the shaped word.
                WordBankWords.Add(currentWord.OriginalWord)

                'Clues
                Select Case CluesBank.ClueSets
                    Case ClueSetEnumeration.Clues1
                        valueSet.Clue = currentWord.Clue1
                    Case ClueSetEnumeration.Clues2
                        valueSet.Clue = currentWord.Clue2
                    Case ClueSetEnumeration.Clues3
                        valueSet.Clue = currentWord.Clue3
                End Select

                ' Blank clues become a single space so the clues bank still gets one entry per
                ' word.
                If valueSet.Clue.Trim = String.Empty Then
                    valueSet.Clue = " "
                End If

                CluesBankClues.Add(valueSet.Clue)

                'Duplicates check
                If IsDuplicate(valueSet) Then
                    DuplicateCount = DuplicateCount + 1
                End If

                ValueSets.Add(valueSet)

            Next currentWord

            ' Only ever sets the flag to True here; a run with no duplicates leaves it as it was.
            If DuplicateCount > 0 Then
                IsDuplicates = True
            End If

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Exact, case-sensitive comparison of the shaped word against the records already added.
    ''' </summary>
    Private Function IsDuplicate(ByVal valueSet As WordShapesValueSet) As Boolean

        For Each existing As WordShapesValueSet In ValueSets
            If existing.Word = valueSet.Word Then
                Return True
            End If
        Next existing

        Return False

    End Function

    ''' <summary>
    ''' Returns a period rather than a percentage: every Nth boxed letter becomes a hint, so Five
    ''' gives 20 (1 in 20 is 5%) and Fifty gives 2. FirstLetter returns 1, which
    ''' RefreshStructureFormat treats as first box only.
    ''' </summary>
    Private Function GetHintsCount() As Integer

        Select Case Hints
            Case WordShapesHintsEnumeration.None
                Return 0
            Case WordShapesHintsEnumeration.Five
                Return 20
            Case WordShapesHintsEnumeration.Ten
                Return 10
            Case WordShapesHintsEnumeration.Twenty
                Return 5
            Case WordShapesHintsEnumeration.TwentyFive
                Return 4
            Case WordShapesHintsEnumeration.ThirtyThree
                Return 3
            Case WordShapesHintsEnumeration.Fifty
                Return 2
            Case WordShapesHintsEnumeration.FirstLetter
                Return 1
        End Select

        Return 0

    End Function

#End Region

#Region " Create and Refresh "

    ''' <summary>
    ''' Each exercise keeps a reference to its value set, not a copy, and gets its position in the
    ''' list as ExerciseIndex.
    ''' </summary>
    Public Sub CreateExercises()

        Dim exercise As WordShapesExercise = Nothing

        Items.Clear()

        Try

            For i As Integer = 0 To ValueSets.Count - 1
                exercise = New WordShapesExercise(ValueSets(i))
                exercise.ExerciseIndex = i
                Items.Add(exercise)
            Next i

        Finally

        End Try

    End Sub

    Public Sub CreateStructure()

        For Each exerciseItem As ActivityItem In Items
            exerciseItem.CreateStructure()
        Next exerciseItem

    End Sub

    ''' <summary>
    ''' Two passes: all exercises are formatted first, then all are measured, since
    ''' CalculateDimensions sums the label sizes set during formatting.
    ''' </summary>
    Public Sub RefreshStructure()

        For Each exercise As WordShapesExercise In Items
            exercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, LineColor, LineWidth)
            exercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
        Next exercise

        For Each exercise As WordShapesExercise In Items
            exercise.CalculateDimensions()
        Next exercise

    End Sub

#End Region

#Region " Serialization "

    ''' <summary>
    ''' Writes one element holding the general properties, the value sets, and then the base class
    ''' content; ReadElement expects the same order and names.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter

        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If

        writer.WriteStartElement(ElementName, "http://www.zallalor.com")

        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = ValueSets.WriteXml(writer, "ValueSets")
        writer = MyBase.WriteElement(writer)

        writer.WriteEndElement()

        Return writer

    End Function

    ''' <summary>
    ''' Saves only the general settings, not the words, so options can be applied without carrying
    ''' generated data.
    ''' </summary>
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter

        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If

        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = MyBase.WriteOptions(writer)

        Return writer

    End Function

    ''' <summary>
    ''' A null iterator leaves the activity unchanged. Records are read as
    ''' "Wordlists.WordShapesValueSet" under "ValueSets", matching WriteElement.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)

        If myIterator Is Nothing Then
            Exit Sub
        End If

        XmlUtilities.ReadProperties(myIterator, Me, "General")
        ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.WordShapesValueSet")

        MyBase.ReadElement(myIterator)

    End Sub

    Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)

        If myIterator Is Nothing Then
            Exit Sub
        End If

        XmlUtilities.ReadProperties(myIterator, Me, "General")

        MyBase.ReadOptions(myIterator)

    End Sub

#End Region

#Region " Cloning "

    ''' <summary>
    ''' MemberwiseClone would leave both activities sharing one value-set collection, so the copy
    ''' gets its own cloned collection before CloneBase finishes it.
    ''' </summary>
    Public Overrides Function Clone() As Object

        Dim copy As WordShapes = DirectCast(MyBase.MemberwiseClone, WordShapes)
        copy._valueSets = DirectCast(ValueSets.Clone, TCollection(Of WordShapesValueSet))
        copy = DirectCast(CloneBase(copy), WordShapes)

        Return copy

    End Function

#End Region

End Class

#End Region

#Region " Word Shapes Exercise "

''' <summary>
''' One question: a horizontal row of single-character labels, one per character of the word, whose
''' box size and vertical offset depend on the letter's shape class.
''' </summary>
Public Class WordShapesExercise
    Inherits ActivityItem

#Region " Private M_ "

    Private m_labels As New XLabelCollection
    Private m_valueSet As New WordShapesValueSet
    ''' <summary>
    ''' Set in RefreshStructureFormat to three quarters of the line height. It is the extra height
    ''' of tall boxes, the downward shift of non-top boxes, and the padding added to the inner
    ''' height.
    ''' </summary>
    Private m_heightOffset As Integer

#End Region

#Region " Constructor "

    Public Sub New(ByVal valueSet As WordShapesValueSet)

        MyBase.New()

        m_valueSet = valueSet

    End Sub

#End Region

#Region " Structure "

    ''' <summary>
    ''' Creates one label per character, keyed by its index as a string; sizes, borders and hints
    ''' are set later in RefreshStructureFormat.
    ''' </summary>
    Public Overrides Sub CreateStructure()

        m_labels.Clear()

        Dim myLabel As XLabel = Nothing

        Try
            For i As Integer = 0 To m_valueSet.Word.Length - 1
                myLabel = New XLabel
                myLabel.Text = m_valueSet.Word.Substring(i, 1)
                myLabel.DrawInRectangle = True
                myLabel.Alignment = StringAlignment.Center
                m_labels.Add(myLabel, CStr(i))
            Next i

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Sizes and styles every letter box from the font. Example: a line height of 20 gives an
    ''' offset of 15, so tall boxes are 35 high and short ones 20; if "M" measures 12, boxes are 16
    ''' wide and uppercase boxes 24.
    ''' </summary>
    Public Sub RefreshStructureFormat(ByVal myFont As Font, ByVal myColor As Color, ByVal keyColor As Color, ByVal lineColor As Color, ByVal lineWidth As Integer)

        Dim lineHeight As Integer = StringUtilities.GetSingleLineStringHeight("SomeText", myFont)
        m_heightOffset = CInt(lineHeight * 0.75)

        Dim elementWidth As Integer = Utilities.GetStringWidth("M", myFont) + 4
        Dim typography As String = String.Empty

        Dim hintsCount As Integer = m_valueSet.HintsCount
        ' Random starting point, bounded by GetNewRandom, so hints do not always fall on the same
        ' letters of every word.
        Dim hintCounter As Integer = Utilities.GetNewRandom(1, hintsCount + 1)
        Dim savedCounter As Integer

        For Each letterRow As XLabel In m_labels

            letterRow.Font = myFont
            letterRow.TextOnKeyOnly = True
            letterRow.KeyColor = keyColor
            letterRow.Color = myColor
            letterRow.CalculateDimensions()

            ' Each label holds a single character, so this body runs once per label.
            For i As Integer = 0 To letterRow.Text.Length - 1

                letterRow.IsHint = False
                ' Any character missing from the lookup gives an empty string, which matches no
                ' case below. That label keeps the size from CalculateDimensions and has no Tag1,
                ' yet still gets borders and can be a hint.
                typography = GetTypography(letterRow.Text, myFont)

                Select Case typography

                    ' Uppercase: tall and one and a half times as wide, with text at the bottom,
                    ' placed at the exercise top.
                    Case "u"

                        letterRow.Height = lineHeight + m_heightOffset
                        letterRow.Width = CInt(elementWidth * 1.5)
                        letterRow.LineAlignment = StringAlignment.Far
                        letterRow.Tag1 = "u"

                    ' Tall box with text at the top; SetLocationTop shifts it down by the offset,
                    ' so it reaches below the baseline row.
                    Case "d"

                        letterRow.Height = lineHeight + m_heightOffset
                        letterRow.Width = elementWidth
                        letterRow.LineAlignment = StringAlignment.Near
                        letterRow.Tag1 = "d"

                    ' Tall box with text at the bottom, placed at the exercise top, so it rises
                    ' above the short boxes.
                    Case "a"

                        letterRow.Height = lineHeight + m_heightOffset
                        letterRow.Width = elementWidth
                        letterRow.LineAlignment = StringAlignment.Far
                        letterRow.Tag1 = "a"

                    Case "x"

                        letterRow.Height = lineHeight
                        letterRow.Width = elementWidth
                        letterRow.LineAlignment = StringAlignment.Far
                        letterRow.Tag1 = "x"

                    ' Blank character: it keeps a normal-height slot but is skipped below, so it
                    ' gets no border and is never a hint.
                    Case "n"

                        letterRow.Height = lineHeight
                        letterRow.Width = elementWidth
                        letterRow.LineAlignment = StringAlignment.Far
                        letterRow.Tag1 = "n"

                End Select

                If typography <> "n" Then

                    ' With period 1, only the first label is a hint, since savedCounter counts
                    ' labels and is 0 only for the first.
                    If hintsCount = 1 Then
                        If savedCounter = 0 Then
                            letterRow.IsHint = True
                        End If
                    Else
                        ' Counts boxed letters and marks every hintsCount-th one. With period 5
                        ' and a start of 3, the 3rd, 8th and 13th boxed letters become hints.
                        If hintCounter = hintsCount Then
                            letterRow.IsHint = True
                            hintCounter = 0
                        End If
                        hintCounter = hintCounter + 1
                    End If

                    letterRow.Borders.Visible = True
                    letterRow.Borders.Left = True
                    letterRow.Borders.Top = True
                    letterRow.Borders.Right = True
                    letterRow.Borders.Bottom = True

                    letterRow.Borders.Color = lineColor
                    letterRow.Borders.Width = lineWidth

                End If

            Next i

            savedCounter = savedCounter + 1

        Next letterRow

    End Sub

    ''' <summary>
    ''' Finds the shape class of one character. Uppercase returns "u" and blanks return "n"; other
    ''' characters are matched by position against a parallel code string. Fonts whose family name
    ''' contains "Sassoon" use a slightly different code string.
    ''' </summary>
    Private Shared Function GetTypography(ByVal letter As String, ByVal myFont As Font) As String

        Dim c As Integer
        Dim letterHeight As Char = CChar(letter)
        Dim dictionary As String = String.Empty
        Dim typographyInfo As String = String.Empty

        If myFont.FontFamily.Name.Contains("Sassoon") Then
            dictionary = "aàâáãäæåbcçdeéêëèfghïiîìíjklmnñoòóôœøpqrstuùûúüvwxyzäöüß"
            typographyInfo = "xxxxxxxxaxxaxxxxxddaxxxxxdaaxxxxxxxxxddxxaxxxxxxxxdxxxxa"
        Else
            dictionary = "aàâáãäæåbcçdeéêëèfghïiîìíjklmnñoòóôœøpqrstuùûúüvwxyzäöüß"
            typographyInfo = "xxxxxxxxaxxaxxxxxadaxxxxxdaaxxxxxxxxxddxxaxxxxxxxxdxxxxa"
        End If

        ' The uppercase and blank tests do not depend on c, so they decide on the first pass; only
        ' the dictionary match needs the loop.
        For c = 0 To dictionary.Length - 1
            'check uppercase..
            If [Char].IsUpper(letterHeight) Then
                'uppercase letter... return U
                Return "u"
            End If
            If letter.Trim = String.Empty Then
                'if empty... return N
                Return "n"
            End If
            'exclude uppercase letters
            If CStr(letterHeight) = dictionary.Substring(c, 1) Then
                ' Both strings share indexes: the character at position c in the dictionary gets
                ' the code at position c.
                Return typographyInfo.Substring(c, 1)
            End If
        Next

        Return String.Empty

    End Function

#End Region

#Region " Dimensions "

    ''' <summary>
    ''' Must run after RefreshStructureFormat, because both sums read the label widths and heights
    ''' it sets.
    ''' </summary>
    Public Overrides Sub CalculateDimensions()

        CalculateInnerWidthHorizontal()
        CalculateInnerHeightHorizontal()

    End Sub

    Private Sub CalculateInnerWidthHorizontal()

        Dim rowWidth As Integer

        For Each letterLabel As XLabel In m_labels
            rowWidth = rowWidth + letterLabel.Width
        Next letterLabel

        'Set Widths
        InnerWidth = rowWidth
        ' Outer width adds the numbering area to the left of the boxes.
        OuterWidth = rowWidth + ExerciseNumberingAreaWidth

    End Sub

    ''' <summary>
    ''' Example with an offset of 15: tall boxes of 35 at the top end at 35, and a "d" box of 35
    ''' shifted down by 15 ends at 50. Max height 35 plus 15 gives 50, enough to cover the lowest
    ''' box.
    ''' </summary>
    Private Sub CalculateInnerHeightHorizontal()

        Dim maxHeight As Integer

        For Each letterLabel As XLabel In m_labels
            If letterLabel.Height > maxHeight Then
                maxHeight = letterLabel.Height
            End If
        Next letterLabel

        'Set Height
        'adds some extra space - applied in a fixed way
        InnerHeight = maxHeight + m_heightOffset

    End Sub

#End Region

#Region " Location "

    ''' <summary>
    ''' Places boxes edge to edge, starting just right of the numbering area, so the row's width
    ''' equals InnerWidth.
    ''' </summary>
    Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)

        MyBase.SetLocationLeft(left, columnWidth)

        Dim labelLeft As Integer = left + ExerciseNumberingAreaWidth

        For Each letterLabel As XLabel In m_labels
            letterLabel.Left = labelLeft
            labelLeft = labelLeft + letterLabel.Width
        Next letterLabel

    End Sub

    ''' <summary>
    ''' Tall top-aligned boxes ("a" and "u") start at the exercise top; all others, including labels
    ''' with no class, start one offset lower so their bottoms line up with the tall top boxes.
    ''' </summary>
    Public Overrides Sub SetLocationTop(ByVal top As Integer)

        MyBase.SetLocationTop(top)

        For Each letterLabel As XLabel In m_labels
            Dim direction As String = letterLabel.Tag1
            Select Case direction
                Case "a", "u"
                    letterLabel.Top = Me.Top
                Case "d"
                    letterLabel.Top = Me.Top + m_heightOffset
                Case Else
                    letterLabel.Top = Me.Top + m_heightOffset
            End Select
        Next letterLabel

    End Sub

#End Region

#Region " Editing "

    ''' <summary>
    ''' Always returns False, so there is nothing to edit in place for this exercise.
    ''' </summary>
    Public Overrides Function Edit() As Boolean

        Return False

    End Function

    ''' <summary>
    ''' The answer key is the shaped word as stored in the value set.
    ''' </summary>
    Public Overrides Function AcquireFormattedSolution() As String

        Return m_valueSet.Word

    End Function

    Public Overrides Function AcquireClue() As String

        Return m_valueSet.Clue

    End Function

    Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)

    End Sub

    ''' <summary>
    ''' Sets the key color on every box, which is the color RefreshStructureFormat also uses for key
    ''' text.
    ''' </summary>
    Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Color)

        For Each letterRow As XLabel In m_labels
            letterRow.KeyColor = keyColor
        Next letterRow

    End Sub

#End Region

#Region " Movement "

    ''' <summary>
    ''' Moves the whole row with the exercise so the boxes keep their spacing.
    ''' </summary>
    Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)

        MyBase.AdjustLocationLeft(leftAdjustment)

        For Each letterRow As XLabel In m_labels
            letterRow.Left = letterRow.Left + leftAdjustment
        Next letterRow

    End Sub

    Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)

        MyBase.AdjustLocationTop(topAdjustment)

        For Each letterRow As XLabel In m_labels
            letterRow.Top = letterRow.Top + topAdjustment
        Next letterRow

    End Sub

#End Region

#Region " Cloning "

    ''' <summary>
    ''' Copies the value set, labels and number label so the clone can be laid out and recolored
    ''' without affecting the original.
    ''' </summary>
    Public Overrides Function Clone() As Object

        Dim myExercise As WordShapesExercise = DirectCast(MyBase.MemberwiseClone, WordShapesExercise)
        myExercise.m_valueSet = DirectCast(m_valueSet.Clone, WordShapesValueSet)
        myExercise.m_labels = DirectCast(m_labels.Clone, XLabelCollection)
        myExercise.ExerciseNumber = DirectCast(ExerciseNumber.Clone, XLabel)

        Return myExercise

    End Function

#End Region

#Region " Drawing "

    ''' <summary>
    ''' Draws the number, then all letter text, then all borders, so border lines are painted over
    ''' any text they overlap.
    ''' </summary>
    Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)

        ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

        For Each letterLabel As XLabel In m_labels
            letterLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        Next letterLabel

        For Each letterLabel As XLabel In m_labels
            letterLabel.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
        Next letterLabel

    End Sub

#End Region

End Class

#End Region

#Region " Word Shapes Value Set "

''' <summary>
''' Plain record for one question, saved under the "ValueSet" section and copied by clones.
''' </summary>
Public Class WordShapesValueSet
    Implements ICloneable
    Implements IWriteRead

    '//base
    Public Sub New()

        Word = String.Empty
        Clue = String.Empty
        ShowClues = True

    End Sub

    '//data
    <Browsable(True)> Public Property Word As String
    <Browsable(True)> Public Property Clue As String
    <Browsable(True)> Public Property ShowClues As Boolean
    ''' <summary>
    ''' Period from GetHintsCount, stored per word so a reopened document keeps its hint setting; 0
    ''' unless generation sets it.
    ''' </summary>
    <Browsable(True)> Public Property HintsCount As Integer

    '//xmlwrite
    Public Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml

        If myWriter IsNot Nothing Then
            myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
        End If

        Return myWriter

    End Function

    '//xmlread
    Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml

        If myIterator IsNot Nothing Then
            ' Reads properties without naming a section, while WriteXml writes them under
            ' "ValueSet".
            XmlUtilities.ReadProperties(myIterator, Me)
        Else
            Exit Sub
        End If

    End Sub

    '//cloning
    Public Function Clone() As Object Implements System.ICloneable.Clone

        ' A memberwise copy is enough here because every property is a string, a Boolean or an
        ' Integer.
        Dim valueSet As WordShapesValueSet = DirectCast(MyBase.MemberwiseClone, WordShapesValueSet)
        Return valueSet

    End Function

End Class

#End Region

End Namespace
