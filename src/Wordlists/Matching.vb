' Builds a word-matching activity in which each active word is paired with one of its three clues
' and shown beside an answer line. GenerateNewData fills ValueSets and the word bank.
' CreateExercises rebuilds Items from ValueSets by position, and CreateStructure gives each
' exercise its labels. RefreshStructure then pushes text case, fonts and colors down and measures
' each exercise, so it needs the labels that CreateStructure adds. After a file is opened, the
' stored value sets are reused rather than regenerated. Settings and value sets are written to and
' read from XML, and the clue options are shown in the property grid.
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections
Imports VisualHint.SmartPropertyGrid
Imports System.Xml
Imports System.Xml.XPath
Namespace Wordlists
Public Class Matching
    Inherits WordlistActivity

#Region "Declarations"
    ''' <summary>
    ''' One entry per generated word, in question order. CreateExercises wraps entry i as the
    ''' exercise with ExerciseIndex i. This collection, not Items, is what gets saved, and exercises
    ''' are rebuilt from it after opening.
    ''' </summary>
    Private _valueSets As New TCollection(Of MatchingValueSet)
    ''' <summary>
    ''' Copied into every value set during generation and again on each RefreshStructure, so a
    ''' change here reaches existing exercises without regenerating.
    ''' </summary>
    Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
    ''' <summary>
    ''' Chooses which of a word's three clue fields GenerateNewData copies; changing it has no
    ''' effect on existing value sets until the data is generated again.
    ''' </summary>
    Private _clueSets As ClueSetEnumeration = ClueSetEnumeration.Clues1
    ''' <summary>
    ''' Text form of CluesFont, which is what the property grid row displays; only the CluesFont
    ''' setter fills it from a font.
    ''' </summary>
    Private _editCluesFont As String = String.Empty
    ''' <summary>
    ''' Has no default here; the constructor assigns a clone of the application's default clues
    ''' font.
    ''' </summary>
    Private _cluesFont As Font
    Private _cluesColor As Color = Color.Black
#End Region

#Region "Properties"

    ''' <summary>
    ''' Read-only, so callers clear and refill this same instance; Clone is the only place that
    ''' swaps the field.
    ''' </summary>
    Public ReadOnly Property ValueSets() As TCollection(Of MatchingValueSet)
        Get
            Return _valueSets
        End Get
    End Property

    <ComponentModel.Browsable(True), _
PropertyValueDisplayedAsAttribute(New String() {"Lowercase", "Uppercase", "Original Case"})> _
    Public Property TextCase() As TextCaseExtendedEnumeration
        Get
            Return _textCase
        End Get
        Set(ByVal value As TextCaseExtendedEnumeration)
            _textCase = value
        End Set
    End Property

    <ComponentModel.Browsable(True), _
    PropertyValueDisplayedAsAttribute(New String() {"Clues 1", "Clues 2", "Clues 3"})> _
    Public Property ClueSets() As ClueSetEnumeration
        Get
            Return _clueSets
        End Get
        Set(ByVal value As ClueSetEnumeration)
            _clueSets = value
        End Set
    End Property

    ''' <summary>
    ''' Writing this property does not change CluesFont; it only holds the text shown for it.
    ''' </summary>
    Public Property EditCluesFont() As String
        Get
            Return _editCluesFont
        End Get
        Set(ByVal value As String)
            _editCluesFont = value
        End Set
    End Property

    <ComponentModel.Browsable(True)> _
    Public Property CluesFont() As Font
        Get
            Return _cluesFont
        End Get
        Set(ByVal value As Font)
            _cluesFont = value
            If Not _cluesFont Is Nothing Then
                ' Invariant culture keeps the decimal point fixed, so a 10.5-point bold font reads
                ' "<name>, 10.5, Bold" in every locale.
                EditCluesFont = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _cluesFont.Name, _cluesFont.Size, _cluesFont.Style)
            Else
                ' Clearing the font also clears its display text, so the grid row goes blank.
                EditCluesFont = String.Empty
            End If
        End Set
    End Property

    <ComponentModel.Browsable(True), _
    ComponentModel.Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
    ForceEditor()> _
    Public Property CluesColor() As Color
        Get
            Return _cluesColor
        End Get
        Set(ByVal value As Color)
            _cluesColor = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Adds this activity's rows between the base's initial and final rows. Each row binds by a
    ''' property-name string, so renaming a property silently breaks its row. Tags class each
    ''' change: Clue Set is ActivityGenerate because the clue is copied only in GenerateNewData,
    ''' while Text Case is ActivityUpdate because RefreshStructure re-applies it to existing value
    ''' sets.
    ''' </summary>
    Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
        Dim myCat As PropertyEnumerator = Nothing
        Dim myProp As PropertyEnumerator = Nothing

        myCat = GetInitialProperties(propGrid)

        myProp = propGrid.AppendProperty(myCat, PropertyTypeEnumeration.Int32Type, "Number of Words", Me, "NumberOfQuestions", String.Empty)
        myProp.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        myProp.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        myProp.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

        myProp = propGrid.AppendProperty(myCat, PropertyTypeEnumeration.BooleanType, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", String.Empty)
        myProp.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        myProp.Property.Value.Look = New PropertyCheckboxLook
        myProp.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        myProp.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

        myProp = propGrid.AppendProperty(myCat, PropertyTypeEnumeration.BooleanType, "Randomized", Me, "Randomized", String.Empty)
        myProp.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        myProp.Property.Value.Look = New PropertyCheckboxLook
        myProp.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        myProp.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

        myProp = propGrid.AppendProperty(myCat, PropertyTypeEnumeration.EnumerationType, "Text Case", Me, "TextCase", String.Empty)
        myProp.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        myProp.Property.Value.Look = New PropertyRadioButtonLook
        ' One display line per option, so the three text-case choices each get their own radio
        ' button row.
        myProp.Property.HeightMultiplier = myProp.Property.Value.GetDisplayedValues().Length
        myProp.Property.Comment = "Specify the case the activity text is displayed in."
        myProp.Property.Tag = PropertyTagEnumeration.ActivityUpdate

        myProp = propGrid.AppendProperty(myCat, PropertyTypeEnumeration.EnumerationType, "Clue Set", Me, "ClueSets", String.Empty)
        myProp.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        myProp.Property.Value.Look = New PropertyRadioButtonLook
        myProp.Property.HeightMultiplier = myProp.Property.Value.GetDisplayedValues().Length
        myProp.Property.Comment = "Specify the set of clues to use in the activity."
        myProp.Property.Tag = PropertyTagEnumeration.ActivityGenerate

        ' Bound to the string EditCluesFont, not the Font itself; the edit button opens the font
        ' dialog instead of a text edit.
        myProp = propGrid.AppendProperty(myCat, PropertyTypeEnumeration.StringType, "Clues Font", Me, "EditCluesFont", String.Empty)
        myProp.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
        myProp.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        myProp.Property.Comment = "The font used to display the clues text. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

        myProp = propGrid.AppendProperty(myCat, PropertyTypeEnumeration.ColorType, "Clues Color", Me, "CluesColor", String.Empty)
        myProp.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        myProp.Property.Comment = "The color used to display the clues text. Press the ellipsis button to display the color selection dialog."

        GetFinalProperties(propGrid)
    End Sub

    ''' <summary>
    ''' ElementName becomes the XML element name in WriteElement. The clues font and color go
    ''' through their properties so EditCluesFont is filled at once.
    ''' </summary>
    Sub New()
        ElementName = "Wordlists.Matching"
        Name = "Matching"

        Instructions.MyText = "Provide the word that best matches each clue."

        HasWordBank = True

        Appearance.HasVerticalSpacing = True
        Appearance.HasColumns = True

        Appearance.HasNoTextColor = True
        Appearance.HasAnswerLines = True

        ' Cloning gives this activity its own Font object instead of the shared default.
        CluesFont = CType(FormWorkspace.AppSettings.DefaultCluesFont.Clone, Font)
        CluesColor = FormWorkspace.AppSettings.DefaultCluesColor
    End Sub

    ''' <summary>
    ''' Fresh words first, then exercises built from them, then their parts, and the base call last.
    ''' </summary>
    Public Overrides Sub ExerciseSetGenerate()
        GenerateNewData()
        CreateExercises()
        CreateStructure()

        MyBase.ExerciseSetGenerate()
    End Sub

    ''' <summary>
    ''' ValueSets were already restored by ReadElement, so no new words are drawn; exercises are
    ''' rebuilt from the stored data and then formatted and measured.
    ''' </summary>
    Public Overrides Sub SetupAfterOpen()
        CreateExercises()
        CreateStructure()
        RefreshStructure()

        MyBase.SetupAfterOpen()
    End Sub

    ''' <summary>
    ''' Base refresh runs first, then formats and measures are re-applied to the exercises.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        RefreshStructure()
    End Sub

    Public Overrides Sub ExerciseSetUpdate()
        MyBase.ExerciseSetUpdate()
   End Sub

    ''' <summary>
    ''' Requests NumberOfQuestions words, shuffled when Randomized is set, and turns each into a
    ''' value set. The word bank receives OriginalWord while the value set keeps Word, so the two
    ''' can differ.
    ''' </summary>
    Public Overrides Sub GenerateNewData()
        Dim myWords As TCollection(Of WordItem) = Nothing
        Dim myValueSet As MatchingValueSet

        Try
            myWords = GetActiveWords(NumberOfQuestions, Randomized)

            ' The count is reset before each run, but IsDuplicates is only ever set to True below,
            ' never back to False here.
            DuplicateCount = 0

            ValueSets.Clear()
            WordBankWords.Clear()

            For Each myWord As WordItem In myWords
                myValueSet = New MatchingValueSet
                myValueSet.Word = myWord.Word
                myValueSet.TextCase = TextCase
                WordBankWords.Add(myWord.OriginalWord)

                ' There is no Case Else; any other ClueSets value leaves Clue empty, and the next
                ' step turns it into a space.
                Select Case ClueSets
                    Case ClueSetEnumeration.Clues1
                        myValueSet.Clue = myWord.Clue1
                    Case ClueSetEnumeration.Clues2
                        myValueSet.Clue = myWord.Clue2
                    Case ClueSetEnumeration.Clues3
                        myValueSet.Clue = myWord.Clue3
                End Select

                ' A blank or whitespace-only clue becomes one space, so every value set carries a
                ' non-empty Clue.
                If myValueSet.Clue.Trim = String.Empty Then myValueSet.Clue = " "
                ' Checked before adding, so only repeats are counted; the words A, B, A give a
                ' count of 1.
                If IsDuplicate(myValueSet) Then DuplicateCount += 1
                ValueSets.Add(myValueSet)
            Next
            If DuplicateCount > 0 Then IsDuplicates = True
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Linear scan comparing Word by exact, case-sensitive string equality; clues are ignored, so
    ''' the same word with different clues still counts as a duplicate.
    ''' </summary>
    Private Function IsDuplicate(ByVal valueSet As MatchingValueSet) As Boolean
        For i As Integer = 0 To ValueSets.Count - 1
            If ValueSets(i).Word = valueSet.Word Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Each exercise receives the same value set object held in ValueSets, not a copy, so text case
    ''' set later in RefreshStructure is seen by the exercises. Items is cleared first, so repeated
    ''' calls do not pile up exercises.
    ''' </summary>
    Public Sub CreateExercises()
        Dim myExercise As MatchingExercise = Nothing

        Items.Clear()

        Try
            For i As Integer = 0 To ValueSets.Count - 1
                myExercise = New MatchingExercise(ValueSets(i))
                myExercise.ExerciseIndex = i
                Items.Add(myExercise)
            Next
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Must follow CreateExercises and precede RefreshStructure, since formatting looks up the
    ''' named labels this step creates.
    ''' </summary>
    Public Sub CreateStructure()
        For Each myExercise As Items.ActivityItem In Items
            myExercise.CreateStructure()
        Next
    End Sub

    ''' <summary>
    ''' Text case is updated first because RefreshStructureFormat reads it from the shared value
    ''' sets. Word labels use the appearance font and key color, while clue labels use CluesFont and
    ''' CluesColor. Measuring comes after all formatting.
    ''' </summary>
    Public Sub RefreshStructure()
        For Each myNewData As MatchingValueSet In ValueSets
            myNewData.TextCase = TextCase
        Next

        For Each myExercise As MatchingExercise In Items
            myExercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, CluesFont, CluesColor, Appearance.MyAnswerLineDashStyle)
            myExercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
        Next

        For Each myExercise As MatchingExercise In Items
            myExercise.CalculateDimensions()
        Next
    End Sub

    ''' <summary>
    ''' The first pass finds the widest word in the whole activity, so every exercise gets the same
    ''' clue width and its clues start at the same x. With no items, the widest word stays 0.
    ''' </summary>
    Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)
        Dim myMaxWordWidth As Integer
        Dim myClueWidth As Integer

        For Each myExercise As MatchingExercise In Items
            If myExercise.AcquireWordLabelWidth > myMaxWordWidth Then myMaxWordWidth = myExercise.AcquireWordLabelWidth
        Next

        ' columnWidth is one item column's width; with more than one column 8 more is taken off.
        ' Example: column 400, widest word 80 gives 400 - 80 - 4 = 316 in one column and 308 in two.
        If Appearance.Columns = "1" Then
            myClueWidth = columnWidth - myMaxWordWidth - 4
        Else
            myClueWidth = columnWidth - myMaxWordWidth - 4 - 8
        End If

        For Each myExercise As MatchingExercise In Items
            myExercise.RecalculateDimensions(myClueWidth, myMaxWordWidth)
        Next
    End Sub

    ''' <summary>
    ''' Only the clues font is handled here; going through CluesFont keeps its display text in step.
    ''' The base handles all other targets.
    ''' </summary>
    Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newFont As Font)
        If applyChangeTo.Clues Then CluesFont = newFont
        MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
    End Sub

    Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newColor As Color)
        If applyChangeTo.Clues Then CluesColor = newColor
        MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
    End Sub

    ''' <summary>
    ''' ButtonEditFont2 opens the clues font dialog; any other id goes to the base.
    ''' </summary>
    Public Overrides Function EditItem(ByVal propertyId As Enumerations.PropertyIdEnumeration) As Boolean
        Select Case propertyId
            Case Enumerations.PropertyIdEnumeration.ButtonEditFont2
                Return EditMyCluesFont()

            Case Else
                Return MyBase.EditItem(propertyId)
        End Select
    End Function

    ''' <summary>
    ''' The dialog works on a clone, so Cancel leaves CluesFont untouched. On OK a clone of the
    ''' result is assigned through the property, updating EditCluesFont. Color is hidden because
    ''' CluesColor is a separate setting. Returns True only on OK.
    ''' </summary>
    Private Function EditMyCluesFont() As Boolean
        Using myFontDialog As New FormFontDialog
            myFontDialog.HideColorOption = True
            myFontDialog.MyFont = CType(CluesFont.Clone, Font)

            If myFontDialog.ShowDialog() = DialogResult.OK Then
                CluesFont = CType(myFontDialog.MyFont.Clone, Font)
                Return True
            Else
                Return False
            End If
        End Using
    End Function

#Region "Save/Load"
    ''' <summary>
    ''' Writes one element holding the General properties, then the value sets, then the base's
    ''' content, all nested inside before the element is closed.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")

        writer.WriteStartElement(ElementName, "http://www.zallalor.com")

        writer = XmlUtilities.WriteProperties(writer, Me, "General")

        writer = ValueSets.WriteXml(writer, "ValueSets")

        writer = MyBase.WriteElement(writer)

        writer.WriteEndElement()

        Return writer
    End Function

    ''' <summary>
    ''' Writes the same General properties as WriteElement but no value sets, so the options carry
    ''' settings without word data.
    ''' </summary>
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")

        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = MyBase.WriteOptions(writer)

        Return writer
    End Function

    ''' <summary>
    ''' A null iterator does nothing. The value sets are read back as MatchingValueSet items;
    ''' SetupAfterOpen later turns them into exercises.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.MatchingValueSet")

            MyBase.ReadElement(myIterator)
        End If
    End Sub

    Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")

            MyBase.ReadOptions(myIterator)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' MemberwiseClone copies references, so the value set collection is cloned to give the copy
    ''' its own data. The CluesFont object stays shared with the original, since only its reference
    ''' is copied.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim myMatching As Matching = CType(MemberwiseClone(), Matching)
        myMatching._valueSets = CType(ValueSets.Clone, TCollection(Of MatchingValueSet))
        myMatching = CType(CloneBase(myMatching), Matching)
        Return myMatching
    End Function

End Class
End Namespace
