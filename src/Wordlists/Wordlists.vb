' Builds a printable study sheet that lists selected words beside one chosen set of clues, and
' shows its settings in a property grid. StudySheet picks the words into StudySheetValueSet
' records, wraps each one in a StudySheetExercise, and then has each exercise create, format and
' measure its word and clue labels. Each exercise holds the same value-set object as the sheet's
' ValueSets collection, so a text-case change written into ValueSets reaches the exercises without
' rebuilding them. Call order matters: value sets, then exercises, then label structure, then
' formatting and measuring, then column fitting and placement. WordLinksValueSet follows the same
' XML write/read and clone pattern with its own fields.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.Xml
Imports System.Globalization
Imports Keyoti.RapidSpell
Imports Keyoti.RapidSpell.Windows

Imports ZallaLor.Common
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.Utilities
Imports VisualHint.SmartPropertyGrid

Namespace Wordlists

    Public Class StudySheet
        Inherits WordlistActivity

        ''' <summary>
        ''' Holds one record per selected word, in display order. It is rebuilt by GenerateNewData,
        ''' restored by ReadElement, and is the source from which CreateExercises builds Items.
        ''' </summary>
        Private _valueSets As New TCollection(Of StudySheetValueSet)
        Public ReadOnly Property ValueSets() As TCollection(Of StudySheetValueSet)
            Get
                Return _valueSets
            End Get
        End Property

        ''' <summary>
        ''' The validator keeps grid entries within 1 to 200, which matches the range stated in the
        ''' grid comment below; GenerateNewData passes this count to GetActiveWords.
        ''' </summary>
        <Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 1, 200)> Public Property NumberOfWords() As Integer
            Get
                Return _numberOfWords
            End Get
            Set(ByVal value As Integer)
                _numberOfWords = value
            End Set
        End Property
        Private _numberOfWords As Integer = 5

        <Browsable(True), _
         PropertyValueDisplayedAs(New String() {"Lowercase", "Uppercase", "Original Case"})> _
        Public Property TextCase() As TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(ByVal value As TextCaseExtendedEnumeration)
                _textCase = value
            End Set
        End Property
        ''' <summary>
        ''' Stored in each value set as an Integer cast and turned back into a case change by
        ''' StringUtilities.ChangeTextCase when labels are formatted.
        ''' </summary>
        Private _textCase As TextCaseExtendedEnumeration = _
            TextCaseExtendedEnumeration.Uppercase

        <Browsable(True), _
         PropertyValueDisplayedAs(New String() {"None", "Clues 1", "Clues 2", "Clues 3"})> _
        Public Property ClueSets() As ClueSet2Enumeration
            Get
                Return _clueSets
            End Get
            Set(ByVal value As ClueSet2Enumeration)
                _clueSets = value
            End Set
        End Property
        ''' <summary>
        ''' Chooses which of the word's three clue fields GenerateNewData copies; None gives every
        ''' row an empty clue, which then becomes a single space.
        ''' </summary>
        Private _clueSets As ClueSet2Enumeration = ClueSet2Enumeration.Clues1

        ''' <summary>
        ''' The grid edits this text form of CluesFont rather than the Font itself; the CluesFont
        ''' setter keeps the two in step.
        ''' </summary>
        Public Property EditCluesFont() As String
            Get
                Return _editCluesFont
            End Get
            Set(ByVal value As String)
                _editCluesFont = value
            End Set
        End Property
        Private _editCluesFont As String = String.Empty

        <Browsable(True)> Public Property CluesFont() As Font
            Get
                Return _cluesFont
            End Get
            Set(ByVal value As Font)

                _cluesFont = value

                If _cluesFont IsNot Nothing Then
                    ' Uses the invariant culture so the size always uses a period for decimals;
                    ' for example Arial at 12 points, Bold, becomes "Arial, 12, Bold".
                    EditCluesFont = String.Format(CultureInfo.InvariantCulture, "{0}, {1}, {2}", _cluesFont.Name, _cluesFont.Size, _cluesFont.Style)
                Else
                    EditCluesFont = String.Empty
                End If

            End Set
        End Property
        Private _cluesFont As Font

        <Browsable(True), _
        Editor(GetType(Properties.Editors.EditorColor), GetType(UITypeEditor)), _
        ForceEditor()> Public Property CluesColor() As Color
            Get
                Return _cluesColor
            End Get
            Set(ByVal value As Color)
                _cluesColor = value
            End Set
        End Property
        Private _cluesColor As Color = Color.Black

        ''' <summary>
        ''' Adds this activity's settings to the grid between the shared settings from
        ''' GetInitialProperties and GetFinalProperties. Each Tag value tells the caller what kind
        ''' of update a change to that property needs.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)

            If propGrid Is Nothing Then
                Throw New ArgumentNullException("propGrid")
            End If

            Dim propEnumerator As PropertyEnumerator = Nothing
            Dim lastProp As PropertyEnumerator = Nothing

            propEnumerator = GetInitialProperties(propGrid)

            'General
            lastProp = propGrid.AppendProperty(propEnumerator, 4, _
                                               "Number of Words", Me, "NumberOfWords", "")
            lastProp.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            lastProp.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            lastProp.Property.Comment = "Set the number of words used in the activity. Range 1 to 200."

            lastProp = propGrid.AppendProperty(propEnumerator, 2, _
                                               "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
            lastProp.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            lastProp.Property.Value.Look = New PropertyCheckboxLook
            lastProp.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            lastProp.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

            lastProp = propGrid.AppendProperty(propEnumerator, 2, _
                                               "Randomized", Me, "Randomized", "")
            lastProp.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            lastProp.Property.Value.Look = New PropertyCheckboxLook
            lastProp.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            lastProp.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

            lastProp = propGrid.AppendProperty(propEnumerator, 3, _
                                               "Text Case", Me, "TextCase", "")
            lastProp.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            lastProp.Property.Value.Look = New PropertyRadioButtonLook
            ' Gives the radio list one row per displayed value, so Text Case is three rows high
            ' and Clue Set (below) is four.
            lastProp.Property.HeightMultiplier = lastProp.Property.Value.GetDisplayedValues.Length
            lastProp.Property.Comment = "Specify the case the activity text is displayed in."
            lastProp.Property.Tag = PropertyTagEnumeration.ActivityUpdate

            lastProp = propGrid.AppendProperty(propEnumerator, 3, _
                                               "Clue Set", Me, "ClueSets", "")
            lastProp.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            lastProp.Property.Value.Look = New PropertyRadioButtonLook
            lastProp.Property.HeightMultiplier = lastProp.Property.Value.GetDisplayedValues.Length
            lastProp.Property.Comment = "Specify the set of clues to use in the activity."
            lastProp.Property.Tag = PropertyTagEnumeration.ActivityGenerate

            ' Uses the ButtonEditFont2 id so that pressing the ellipsis button reaches EditItem,
            ' which opens the clue font dialog through EditMyCluesFont.
            lastProp = propGrid.AppendProperty(propEnumerator, PropertyIdEnumeration.ButtonEditFont2, _
                                               "Clues Font", Me, "EditCluesFont", "")
            lastProp.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            lastProp.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            lastProp.Property.Comment = "The font used to display the clues text. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            lastProp = propGrid.AppendProperty(propEnumerator, 1, _
                                              "Clues Color", Me, "CluesColor", "")
            lastProp.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            lastProp.Property.Comment = "The color used to display the clues text. Press the ellipsis button to display the color selection dialog."

            GetFinalProperties(propGrid)

        End Sub

        ''' <summary>
        ''' Sets the element name used as the XML tag and in ReadElement, the default instructions
        ''' and appearance flags, and copies of the application's default clue font and color. The
        ''' font is cloned so that later changes to this activity's font do not touch the shared
        ''' default.
        ''' </summary>
        Public Sub New()

            MyBase.New()

            ElementName = "Wordlists.StudySheet"
            Name = "Study Sheet"
            Instructions.MyText = "Listed below are the spelling words for this week’s test. Use this study sheet to prepare for this week's test."

            Appearance.HasVerticalSpacing = True
            Appearance.HasNoAnswerKeyColor = True
            Appearance.HasColumns = True

            HasVerticalLineSpacing = True

            'default values
            CluesFont = DirectCast(FormWorkspace.AppSettings.DefaultCluesFont.Clone(), Font)
            CluesColor = FormWorkspace.AppSettings.DefaultCluesColor

        End Sub

        ''' <summary>
        ''' Builds a new activity. New value sets must exist before CreateExercises wraps them, and
        ''' the labels that CreateStructure makes must exist before any formatting or measuring.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()

            'used for all new activities
            GenerateNewData()
            CreateExercises()
            CreateStructure()

            MyBase.ExerciseSetGenerate()

        End Sub

        ''' <summary>
        ''' Rebuilds exercises and labels from the ValueSets restored by ReadElement, without
        ''' choosing new words. RefreshStructure then applies the loaded case, fonts and colors.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()

            'restore activty structure
            CreateExercises()
            CreateStructure()
            RefreshStructure()

            MyBase.SetupAfterOpen()

        End Sub

        ''' <summary>
        ''' Runs the base refresh first, then reapplies the current text case, fonts and colors, and
        ''' measures each exercise again.
        ''' </summary>
        Public Overrides Sub Refresh()

            MyBase.Refresh()
            RefreshStructure()

        End Sub

        Public Overrides Sub ExerciseSetUpdate()

            MyBase.ExerciseSetUpdate()

        End Sub

        ''' <summary>
        ''' Replaces ValueSets with one record per active word, in the order GetActiveWords returns.
        ''' It does not touch Items, so CreateExercises must run afterwards for the sheet to show
        ''' the new words.
        ''' </summary>
        Public Overrides Sub GenerateNewData()

            Dim activeWords As TCollection(Of WordItem)
            Dim valueSet As StudySheetValueSet

            Try

                activeWords = GetActiveWords(NumberOfWords, Randomized)

                ' The count is reset on each run, but IsDuplicates is only ever set to True here,
                ' never cleared.
                DuplicateCount = 0
                ValueSets.Clear()

                For Each activeWord As WordItem In activeWords

                    valueSet = New StudySheetValueSet
                    valueSet.Word = activeWord.Word
                    valueSet.TextCase = CInt(TextCase)

                    Select Case ClueSets
                        Case ClueSet2Enumeration.None
                            valueSet.Clue = String.Empty
                        Case ClueSet2Enumeration.Clues1
                            valueSet.Clue = activeWord.Clue1
                        Case ClueSet2Enumeration.Clues2
                            valueSet.Clue = activeWord.Clue2
                        Case ClueSet2Enumeration.Clues3
                            valueSet.Clue = activeWord.Clue3
                    End Select

                    ' A blank or all-space clue becomes exactly one space, so every clue label
                    ' gets non-empty text.
                    If valueSet.Clue.Trim = String.Empty Then
                        valueSet.Clue = " "
                    End If

                    ' Each record is compared only with the records added before it, so the first
                    ' copy of a word is not counted. For words A, B, A, A the count is 2.
                    If IsDuplicate(valueSet) Then
                        DuplicateCount += 1
                    End If

                    ValueSets.Add(valueSet)

                Next

                If DuplicateCount > 0 Then
                    IsDuplicates = True
                End If

            Finally

            End Try

        End Sub

        ''' <summary>
        ''' Checks for a record already in ValueSets with the same Word, using VB string equality on
        ''' the raw word without applying the text case.
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As StudySheetValueSet) As Boolean

            Dim jx As Integer

            For jx = 0 To ValueSets.Count - 1
                If ValueSets(jx).Word = valueSet.Word Then Return True
            Next

            Return False

        End Function

        ''' <summary>
        ''' Clears Items and creates one exercise per value set, numbered from 0 in the same order.
        ''' Each exercise gets the same value-set object, not a copy.
        ''' </summary>
        Public Sub CreateExercises()

            Dim exercise As StudySheetExercise = Nothing

            Items.Clear()

            Try

                For jx As Integer = 0 To ValueSets.Count - 1

                    exercise = New StudySheetExercise(ValueSets(jx))
                    exercise.ExerciseIndex = jx
                    Items.Add(exercise)

                Next

            Finally

            End Try

        End Sub

        ''' <summary>
        ''' Gives each exercise its word and clue labels. This must run before RefreshStructure or
        ''' column fitting, because those look labels up by key.
        ''' </summary>
        Public Sub CreateStructure()

            For Each exerciseItem As ActivityItem In Items
                exerciseItem.CreateStructure()
            Next

        End Sub

        ''' <summary>
        ''' Writes the current TextCase into the shared value sets first, so that
        ''' RefreshStructureFormat turns each word into the new case. It then sets the fonts and
        ''' colors, sets the exercise numbers, and measures each exercise.
        ''' </summary>
        Public Sub RefreshStructure()

            Dim sheetMaker As StudySheetExercise

            'update value sets with new text case
            For Each valueSet As StudySheetValueSet In ValueSets
                valueSet.TextCase = CInt(TextCase)
            Next

            'ajust word layout according to selected value set
            For Each exercise As StudySheetExercise In Items
                exercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, CluesFont, CluesColor)
                exercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next

            For Each sheetMaker In Items
                sheetMaker.CalculateDimensions()
            Next

        End Sub

        ''' <summary>
        ''' Finds the widest word label across all exercises and passes it to each exercise, so that
        ''' every clue starts at the same horizontal position. For example, with a column width of
        ''' 300 and a widest word of 60, one column gives a maximum of 300 - 60 - 4 = 236, and more
        ''' columns give 228.
        ''' </summary>
        Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)

            Dim wordLabelWidth As Integer = 0
            Dim maxWidth As Integer
            Dim sheetMaker As StudySheetExercise

            For Each exercise As StudySheetExercise In Items

                If exercise.AcquireWordLabelWidth > wordLabelWidth Then
                    wordLabelWidth = exercise.AcquireWordLabelWidth
                End If

            Next

            'col width - word label width - space between cols
            If Appearance.Columns = "1" Then
                ' The 4 is the same gap between word and clue that CalculateInnerWidthHorizontal
                ' and SetLocationLeft use. The extra 8 when there is more than one column leaves
                ' space between columns.
                maxWidth = columnWidth - wordLabelWidth - 4
            Else
                maxWidth = columnWidth - wordLabelWidth - 4 - 8
            End If

            For Each sheetMaker In Items
                sheetMaker.RecalculateDimensions(maxWidth, wordLabelWidth)
            Next

        End Sub

        ''' <summary>
        ''' Changes the clue font only when the request includes clues, and then lets the base class
        ''' apply the change to the other parts.
        ''' </summary>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)

            If applyChangeTo.Clues Then
                CluesFont = newFont
            End If

            MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)

        End Sub

        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)

            If applyChangeTo.Clues Then
                CluesColor = newColor
            End If

            MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)

        End Sub

        ''' <summary>
        ''' Handles only the clue font button here and returns True when the font changed. All other
        ''' ids go to the base class.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean

            Select Case propertyId

                Case PropertyIdEnumeration.ButtonEditFont2

                    Return EditMyCluesFont()

            End Select

            Return MyBase.EditItem(propertyId)

        End Function

        ''' <summary>
        ''' The dialog works on a clone, and the result is cloned back only on OK. Cancelling leaves
        ''' CluesFont as it was. Setting CluesFont also updates the font text shown in the grid.
        ''' </summary>
        Private Function EditMyCluesFont() As Boolean

            Using form As New FormFontDialog

                form.HideColorOption = True
                form.MyFont = DirectCast(CluesFont.Clone, Font)

                If form.ShowDialog() = DialogResult.OK Then
                    CluesFont = DirectCast(form.MyFont.Clone, Font)
                    Return True
                Else
                    Return False
                End If

            End Using

        End Function

        ''' <summary>
        ''' Writes the settings, then the value sets, then the base class content, all inside one
        ''' element named by ElementName. ReadElement reads them in the same order.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter

            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If

            writer.WriteStartElement(ElementName, "http://www.zallalor.com")

            'Common Settings
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = ValueSets.WriteXml(writer, "ValueSets")

            'Base class settings
            writer = MyBase.WriteElement(writer)

            writer.WriteEndElement()

            Return writer

        End Function

        ''' <summary>
        ''' Writes settings only, with no value sets, so saved options carry no word data.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter

            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If

            'Common Settings
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'Base class settings
            writer = MyBase.WriteOptions(writer)

            Return writer

        End Function

        ''' <summary>
        ''' A null iterator returns without reading. The value sets are read as items of type
        ''' Wordlists.StudySheetValueSet, which rebuilds the list that SetupAfterOpen later turns
        ''' into exercises.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

            If myIterator Is Nothing Then Return

            'Common Settings
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.StudySheetValueSet")

            'Base class settings
            MyBase.ReadElement(myIterator)

        End Sub

        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

            If myIterator Is Nothing Then Return

            'Common Settings
            XmlUtilities.ReadProperties(myIterator, Me, "General")

            'Base class settings
            MyBase.ReadOptions(myIterator)

        End Sub

        ''' <summary>
        ''' MemberwiseClone would leave the copy sharing _valueSets, so the collection is cloned
        ''' separately before CloneBase finishes the base-class parts.
        ''' </summary>
        Public Overrides Function Clone() As Object

            Dim copy As StudySheet
            copy = DirectCast(MyBase.MemberwiseClone(), StudySheet)

            copy._valueSets = DirectCast(_valueSets.Clone, TCollection(Of StudySheetValueSet))

            copy = DirectCast(CloneBase(copy), StudySheet)
            Return copy

        End Function

    End Class

    ''' <summary>
    ''' One row of the study sheet: an exercise number, a word label and a clue label. Sizes and
    ''' positions come from those labels.
    ''' </summary>
    Public Class StudySheetExercise
        Inherits ActivityItem

        ''' <summary>
        ''' Labels are stored under the keys "word" and "clue". Every other method looks them up by
        ''' these keys.
        ''' </summary>
        Private m_labels As New XLabelCollection
        ''' <summary>
        ''' The constructor replaces this object with the caller's value set. The object is shared
        ''' with the sheet, so later TextCase updates made by the sheet are seen here.
        ''' </summary>
        Private m_valueSet As New StudySheetValueSet
        ''' <summary>
        ''' Width of the widest word on the sheet, used to line up the clues. It stays zero until
        ''' RecalculateDimensions sets it.
        ''' </summary>
        Private m_maxWordWidth As Integer

        Public Sub New(ByVal valueSet As StudySheetValueSet)

            m_valueSet = valueSet

        End Sub

        ''' <summary>
        ''' Clearing first lets this run again without adding a second label under the same key. The
        ''' label text, font and size are set later by RefreshStructureFormat.
        ''' </summary>
        Public Overrides Sub CreateStructure()

            m_labels.Clear()

            'all labels
            Dim wordLabel As XLabel = Nothing
            Dim clueLabel As XLabel = Nothing

            Try

                wordLabel = New XLabel
                wordLabel.Alignment = StringAlignment.Near
                m_labels.Add(wordLabel, "word")

                clueLabel = New XLabel
                clueLabel.Alignment = StringAlignment.Near
                m_labels.Add(clueLabel, "clue")

            Finally

            End Try

        End Sub

        Public Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal cluesFont As Font, ByVal cluesColor As Color)

            ' Uses the stored word with the value set's current case applied. For example, with
            ' the Uppercase setting the word label shows the word in capitals.
            m_labels("word").Text = StringUtilities.ChangeTextCase(m_valueSet.Word, m_valueSet.TextCase)
            m_labels("word").Font = font
            m_labels("word").Color = color
            m_labels("word").CalculateDimensions()

            m_labels("clue").Text = m_valueSet.Clue
            m_labels("clue").Font = cluesFont
            m_labels("clue").Color = cluesColor
            m_labels("clue").CalculateDimensions()

        End Sub

        ''' <summary>
        ''' Measures the row from the labels' current sizes. The labels must already be measured by
        ''' RefreshStructureFormat or RecalculateDimensions.
        ''' </summary>
        Public Overrides Sub CalculateDimensions()

            CalculateInnerWidthHorizontal()
            CalculateInnerHeightHorizontal()

        End Sub

        ''' <summary>
        ''' Fixes the clue width so that the clue text wraps inside the column, then measures its
        ''' new height and the row's size again. The exercise number area is taken out of the width
        ''' the sheet passed in.
        ''' </summary>
        Public Overloads Sub RecalculateDimensions(ByVal newWidth As Integer, ByVal maxWordWidth As Integer)

            'Used for changing from 1 column to 2 columns

            m_maxWordWidth = maxWordWidth

            m_labels("clue").Width = newWidth - ExerciseNumberingAreaWidth
            m_labels("clue").CalculateHeight()

            CalculateInnerWidthHorizontal()
            CalculateInnerHeightHorizontal()

        End Sub

        ''' <summary>
        ''' Row width is word width + 4 + clue width. For example, with a word of 50, a clue of 200
        ''' and a number area of 20, the inner width is 254 and the outer width is 274.
        ''' </summary>
        Private Sub CalculateInnerWidthHorizontal()

            Dim labelWidth As Integer = 0

            'width
            labelWidth += m_labels("word").Width
            labelWidth += 4
            labelWidth += m_labels("clue").Width

            InnerWidth = labelWidth
            OuterWidth = labelWidth + ExerciseNumberingAreaWidth

        End Sub

        ''' <summary>
        ''' Only the clue sets the height, because that is the label that wraps to fit the column.
        ''' </summary>
        Private Sub CalculateInnerHeightHorizontal()
            InnerHeight = m_labels("clue").Height
        End Sub

        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            Return m_labels("clue").Width
        End Function

        Public Function AcquireWordLabelWidth() As Integer
            Return m_labels("word").Width
        End Function

        ''' <summary>
        ''' Places the word just after the number area. The clue is placed after the widest word on
        ''' the sheet, not after this word, so all clues line up. For example, with a left of 10, a
        ''' number area of 20 and a widest word of 60, the word is at 30 and the clue at 94.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)

            'set offset for item based on layout configuration

            Dim currentRegion As Integer

            MyBase.SetLocationLeft(left, columnWidth)

            'offset
            currentRegion = left + ExerciseNumberingAreaWidth

            'word
            m_labels("word").Left = currentRegion

            'offset
            currentRegion += m_maxWordWidth + 4

            'clue
            m_labels("clue").Left = currentRegion

        End Sub

        ''' <summary>
        ''' All labels share the item's top, so word and clue start on the same line.
        ''' </summary>
        Public Overrides Sub SetLocationTop(ByVal top As Integer)

            MyBase.SetLocationTop(top)

            For Each label As XLabel In m_labels
                label.Top = Me.Top
            Next

        End Sub

        Public Overrides Function Edit() As Boolean

            Return False

        End Function

        ''' <summary>
        ''' Returns the stored word without the text-case change that the label shows.
        ''' </summary>
        Public Overrides Function AcquireFormattedSolution() As String

            Return m_valueSet.Word

        End Function


        Public Overrides Function AcquireClue() As String

            Return m_valueSet.Clue

        End Function

        Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)

            m_labels("word").Color = newColor
            m_labels("clue").Color = newColor

        End Sub

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Color)
            'no key color changes
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)

            MyBase.AdjustLocationLeft(leftAdjustment)

            For Each label As XLabel In m_labels
                label.Left += leftAdjustment
            Next

        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)

            MyBase.AdjustLocationTop(topAdjustment)

            For Each label As XLabel In m_labels
                label.Top += topAdjustment
            Next

        End Sub

        ''' <summary>
        ''' The deep copies give the clone its own value set and labels. Unlike the original, the
        ''' clone no longer shares its value set with the sheet's ValueSets.
        ''' </summary>
        Public Overrides Function Clone() As Object

            'Shallow Copy
            Dim copy As StudySheetExercise
            copy = DirectCast(MyBase.MemberwiseClone(), StudySheetExercise)

            'Deep Copy 
            copy.m_valueSet = DirectCast(m_valueSet.Clone(), StudySheetValueSet)
            copy.m_labels = DirectCast(m_labels.Clone, XLabelCollection)
            copy.ExerciseNumber = DirectCast(ExerciseNumber.Clone(), XLabel)

            Return copy

        End Function

        ''' <summary>
        ''' Draws the number, then the word, then the clue, with the same offsets and zoom for all
        ''' three.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)

            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            m_labels("word").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            m_labels("clue").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

        End Sub

    End Class

    ''' <summary>
    ''' One row's data: the chosen word, the chosen clue and the text case as an Integer. It is
    ''' saved and read as a "ValueSet" element.
    ''' </summary>
    Public Class StudySheetValueSet
        Implements ICloneable
        Implements IWriteRead

        Public Sub New()

            Word = String.Empty
            Clue = String.Empty

        End Sub

        <Browsable(True)> Public Property Word() As String
        <Browsable(True)> Public Property TextCase() As Integer
        <Browsable(True)> Public Property Clue() As String

        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml

            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If

            Return myWriter

        End Function

        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml

            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If

        End Sub

        ''' <summary>
        ''' A shallow copy is enough, because the fields are strings and an Integer.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone

            Dim copy As StudySheetValueSet
            copy = DirectCast(MyBase.MemberwiseClone(), StudySheetValueSet)
            Return copy

        End Function

    End Class

    ''' <summary>
    ''' Holds the texts for two linked words, each with its original text, two Integer connector
    ''' values, and an answer with its original text. It is saved and read as a "ValueSet" element.
    ''' </summary>
    Public Class WordLinksValueSet
        Implements ICloneable
        Implements IWriteRead

        ''' <summary>
        ''' Starts every text field as empty, so none is Nothing. The connectors start at zero.
        ''' </summary>
        Public Sub New()

            NumberText = String.Empty
            WordLink1Text = String.Empty
            WordLink1OriginalText = String.Empty
            WordLink2Text = String.Empty
            WordLink2OriginalText = String.Empty
            AnswerText = String.Empty
            AnswerOriginalText = String.Empty

        End Sub

        <Browsable(True)> Public Property NumberText() As String
        <Browsable(True)> Public Property WordLink1Text() As String
        <Browsable(True)> Public Property WordLink1OriginalText() As String
        <Browsable(True)> Public Property WordLink2Text() As String
        <Browsable(True)> Public Property WordLink2OriginalText() As String
        <Browsable(True)> Public Property Connector1() As Integer
        <Browsable(True)> Public Property Connector2() As Integer
        <Browsable(True)> Public Property AnswerText() As String
        <Browsable(True)> Public Property AnswerOriginalText() As String

        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml

            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If

            Return myWriter

        End Function

        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml

            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If

        End Sub

        ''' <summary>
        ''' A shallow copy gives independent values, because every field is a string or an Integer.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone

            Dim copy As WordLinksValueSet
            copy = DirectCast(MyBase.MemberwiseClone(), WordLinksValueSet)
            Return copy

        End Function

    End Class

End Namespace
