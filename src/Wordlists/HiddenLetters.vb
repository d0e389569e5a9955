' Builds the Hidden Letters worksheet activity, in which each chosen word is shown as a grid of
' squares with some letters hidden. GenerateNewData draws words from the word list into
' HiddenLettersValueSet objects held in ValueSets. CreateExercises wraps each value set in a
' HiddenLettersExercise, and CreateStructure has each exercise build its table from its word.
' RefreshStructure then pushes the current formatting to every exercise, evens out the answer
' lines and measures each exercise. Generating runs the full chain; opening a saved file rebuilds
' from the value sets that were read instead of drawing new words.
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Enumerations
Imports System.Drawing
Imports VisualHint.SmartPropertyGrid
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.Items

Namespace Wordlists
    Public Class HiddenLetters
        Inherits WordlistActivity

#Region "Properties"

        ''' <summary>
        ''' The value sets
        ''' </summary>
        Private _valueSets As New TCollection(Of HiddenLettersValueSet)
        ''' <summary>
        ''' Holds one entry per chosen word. The exercises built by CreateExercises refer to these
        ''' same objects, so changes made here in RefreshStructure reach the exercises.
        ''' </summary>
        Public ReadOnly Property ValueSets() As TCollection(Of HiddenLettersValueSet)
            Get
                Return Me._valueSets
            End Get
        End Property

        ''' <summary>
        ''' Number of letters to hide in each word; the grid validator limits it to 1 to 9.
        ''' </summary>
        Private _hiddenLetters As Int32 = 1
        <Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 1, 9)> _
        Public Property HiddenLetters() As Int32
            Get
                Return Me._hiddenLetters
            End Get
            Set(ByVal value As Int32)
                Me._hiddenLetters = value
            End Set
        End Property

        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
        <Browsable(True), _
        PropertyValueDisplayedAs("Lowercase", "Uppercase", "Original Case")> _
        Public Property TextCase() As TextCaseExtendedEnumeration
            Get
                Return Me._textCase
            End Get
            Set(ByVal value As TextCaseExtendedEnumeration)
                Me._textCase = value
            End Set
        End Property

        ''' <summary>
        ''' Square side in hundredths of an inch, limited to 15 to 50; the setter also resizes the
        ''' activity font to match.
        ''' </summary>
        Private _squareSize As Int32 = 25
        <Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 15, 50)> _
        Public Property SquareSize() As Int32
            Get
                Return Me._squareSize
            End Get
            Set(ByVal value As Int32)
                Me._squareSize = value
                ' The font size is 45% of the square size, rounded by CInt (half to even). For
                ' example, 25 gives 11.25, so 11; 15 gives 6.75, so 7; 50 gives 22.5, so 22. The
                ' font name and style are kept.
                Me.Appearance.MyFont = New Font(Me.Appearance.MyFont.Name, CInt(Me._squareSize * 0.45), Me.Appearance.MyFont.Style)
            End Set
        End Property

        Private _gridLineColor As Color = Color.Gray
        <Browsable(True)> _
        <Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
        <ForceEditor()> _
        Public Property GridLineColor() As Color
            Get
                Return Me._gridLineColor
            End Get
            Set(ByVal value As Color)
                Me._gridLineColor = value
            End Set
        End Property

        Private _gridLineWidth As Int32 = 1
        <Browsable(True), _
        PropertyValidatorAttribute(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property GridLineWidth() As Int32
            Get
                Return Me._gridLineWidth
            End Get
            Set(ByVal value As Int32)
                Me._gridLineWidth = value
            End Set
        End Property
#End Region

#Region "Methods"

        ''' <summary>
        ''' Adds this activity's entries to the property grid between the shared initial and final
        ''' entries. Each entry binds a caption to a property of this object by name. The Tag marks
        ''' word count and randomizing as generation settings, and marks the display options as
        ''' refresh settings.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim initialProperties As PropertyEnumerator = Nothing
            Dim descriptor As PropertyEnumerator = Nothing
            initialProperties = Me.GetInitialProperties(propGrid)

            descriptor = propGrid.AppendProperty(initialProperties, PropertyType.SmartPropertyType.Edit, _
                                            "Number of Words", Me, "NumberOfQuestions", "")
            descriptor.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            descriptor.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            descriptor.Property.Comment = "Set the number of words used in the activity. Range 1 to 100."

            descriptor = propGrid.AppendProperty(initialProperties, PropertyType.SmartPropertyType.CheckBox, _
                                            "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
            descriptor.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            descriptor.Property.Value.Look = New PropertyCheckboxLook
            descriptor.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            descriptor.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

            descriptor = propGrid.AppendProperty(initialProperties, PropertyType.SmartPropertyType.CheckBox, _
                                           "Randomized", Me, "Randomized", "")
            descriptor.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            descriptor.Property.Value.Look = New PropertyCheckboxLook
            descriptor.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            descriptor.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

            descriptor = propGrid.AppendProperty(initialProperties, PropertyType.SmartPropertyType.Edit, _
                                            "Hidden Letters", Me, "HiddenLetters", "")
            descriptor.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            descriptor.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            descriptor.Property.Comment = "Specify the number of letters to hide."

            descriptor = propGrid.AppendProperty(initialProperties, PropertyType.SmartPropertyType.Options, _
                                            "Text Case", Me, "TextCase", "")
            descriptor.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            descriptor.Property.Value.Look = New PropertyRadioButtonLook
            ' Sizes the radio list to one row per displayed value, so all three text case choices
            ' are visible.
            descriptor.Property.HeightMultiplier = descriptor.Property.Value.GetDisplayedValues.Length
            descriptor.Property.Comment = "Specify the case the activity text is displayed in."
            descriptor.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            descriptor = propGrid.AppendProperty(initialProperties, PropertyType.SmartPropertyType.Edit, _
                                                       "Square Size", Me, "SquareSize", "")
            descriptor.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            descriptor.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            descriptor.Property.Comment = "Specify the size of the hidden letter squares in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). The activity font will be automatically adjusted for best fit. Range 15 to 50."

            descriptor = propGrid.AppendProperty(initialProperties, PropertyType.SmartPropertyType.FormattedText, _
                                                     "Grid Line Color", Me, "GridLineColor", "")
            descriptor.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            descriptor.Property.Comment = "Specify the color used to display the grid lines. Press the ellipsis button to display the color selection dialog."

            descriptor = propGrid.AppendProperty(initialProperties, PropertyType.SmartPropertyType.Edit, _
                                          "Grid Line Width", Me, "GridLineWidth", "")
            descriptor.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            descriptor.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            descriptor.Property.Comment = "Set the width of the grid lines."

            Me.GetFinalProperties(propGrid)
        End Sub

        ''' <summary>
        ''' Sets the defaults for a new activity: four words in two columns with vertical spacing.
        ''' </summary>
        Public Sub New()
            Me.ElementName = "Wordlists.HiddenLetters"
            Me.Name = "Hidden Letters"
            Me.Instructions.MyText = "Each word below has one letter missing. Print the correct letter in the space for each word."
            Me.Appearance.HasVerticalSpacing = True
            Me.Appearance.HasColumns = True
            Me.Appearance.Columns = 2
            Me.NumberOfQuestions = 4
        End Sub

        ''' <summary>
        ''' The order matters here. New words must be in ValueSets before exercises are made, and
        ''' each table is built from its exercise's word before the base class finishes.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            Me.GenerateNewData()
            Me.CreateExercises()
            Me.CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' After a file is read, ValueSets already holds the saved words, so no new data is drawn.
        ''' The exercises and tables are rebuilt from the loaded value sets and then formatted.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            Me.CreateExercises()
            Me.CreateStructure()
            Me.RefreshStructure()
            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' The base refresh runs first, so RefreshStructure uses the updated appearance and
        ''' numbering settings.
        ''' </summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            Me.RefreshStructure()
        End Sub

        Public Overrides Sub ExerciseSetUpdate()
            MyBase.ExerciseSetUpdate()
        End Sub

        ''' <summary>
        ''' Fills ValueSets with the active words, counting repeated words along the way. The chosen
        ''' clue set decides which clue is copied. If no case matches, the clue stays empty from the
        ''' constructor.
        ''' </summary>
        Public Overrides Sub GenerateNewData()

            Dim words As TCollection(Of WordItem) = Nothing
            Dim valueSet As HiddenLettersValueSet

            Try
                words = Me.GetActiveWords(Me.NumberOfQuestions, Me.Randomized)
                Me.DuplicateCount = 0

                ' The old value sets are cleared before the loop, so the duplicate check only
                ' compares against words added in this run.
                Me.ValueSets.Clear()
                For Each word As WordItem In words
                    valueSet = New HiddenLettersValueSet
                    valueSet.Word = word.Word

                    Select Case Me.CluesBank.ClueSets
                        Case ClueSetEnumeration.Clues1
                            valueSet.Clue = word.Clue1
                        Case ClueSetEnumeration.Clues2
                            valueSet.Clue = word.Clue2
                        Case ClueSetEnumeration.Clues3
                            valueSet.Clue = word.Clue3
                    End Select

                    ' A blank or whitespace-only clue is stored as a single space.
                    If valueSet.Clue.Trim = String.Empty Then valueSet.Clue = " "

                    ' The check runs before the word is added, so only later repeats are counted.
                    ' For example, the words A, B, A, A give a DuplicateCount of 2.
                    If Me.IsDuplicate(valueSet) Then Me.DuplicateCount += 1

                    'Add
                    Me.ValueSets.Add(valueSet)
                Next

                ' IsDuplicates is only ever set to True here; this method never assigns False.
                If Me.DuplicateCount > 0 Then Me.IsDuplicates = True
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Compares words exactly, including case. If no match is found, the function falls through
        ''' and returns the default False.
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As HiddenLettersValueSet) As Boolean
            For i As Int32 = 0 To Me.ValueSets.Count - 1
                If Me.ValueSets(i).Word = valueSet.Word Then Return True
            Next

        End Function

        ''' <summary>
        ''' Replaces all items with one exercise per value set, passing the same value set object
        ''' and numbering each exercise by its position from 0.
        ''' </summary>
        Public Sub CreateExercises()
            Dim exercise As HiddenLettersExercise = Nothing

            Me.Items.Clear()
            Try
                For i As Int32 = 0 To Me.ValueSets.Count - 1
                    exercise = New HiddenLettersExercise(Me.ValueSets(i))
                    exercise.ExerciseIndex = i
                    Me.Items.Add(exercise)

                Next
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Has each item build its table from its word. The formatting is applied later by
        ''' RefreshStructure.
        ''' </summary>
        Public Sub CreateStructure()
            For Each structureItem As ActivityItem In Me.Items
                structureItem.CreateStructure()
            Next
        End Sub

        ''' <summary>
        ''' The For Each casts assume every item is a HiddenLettersExercise, which CreateExercises
        ''' guarantees. The value sets take the text case first. Then tables and numbers are
        ''' formatted, which fixes the label widths. Answer lines are set only after every exercise
        ''' has been formatted, and dimensions are measured last so that they include all of these
        ''' changes.
        ''' </summary>
        Public Sub RefreshStructure()
            For Each valueSet As HiddenLettersValueSet In Me.ValueSets
                valueSet.TextCase = Me.TextCase
            Next

            For Each exercise As HiddenLettersExercise In Me.Items
                exercise.RefreshStructureFormat(Me.Appearance.MyFont, Me.Appearance.MyColor, Me.Appearance.MyKeyColor, Me.SquareSize, Me.TextCase, Me.HiddenLetters, Me.GridLineColor, Me.GridLineWidth)
                exercise.RefreshExerciseNumber(Me.Numbering.MyFont, Me.Numbering.MyColor)
            Next

            Me.SetAnswerLines()

            For Each exercise As HiddenLettersExercise In Me.Items
                exercise.CalculateDimensions()
            Next

        End Sub

        Sub SetAnswerLines()
            Dim answerLineLength As Int32
            Dim biggestAnswerWidth As Int32
            Dim thisAnswerWidth As Int32

            For Each exercise As HiddenLettersExercise In Me.Items
                thisAnswerWidth = exercise.AcquireAnswerLabelWidth
                If thisAnswerWidth > biggestAnswerWidth Then biggestAnswerWidth = thisAnswerWidth
            Next

            'Set the length for all answer lines
            For Each exercise As HiddenLettersExercise In Me.Items
                exercise.AnswerLineWidth = biggestAnswerWidth
            Next


        End Sub

#Region "Write and Read"

        ''' <summary>
        ''' Writes one element named by ElementName in the zallalor namespace. Inside it go the
        ''' General properties, then the value sets, then the base class content. ReadElement reads
        ''' them back in the same order.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement(ElementName, "http://www.zallalor.com")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = Me.ValueSets.WriteXml(writer, "ValueSets")

            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()

            Return writer

        End Function

        ''' <summary>
        ''' Saves only the General settings plus the base options, with no value sets, so options
        ''' carry no word data.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyBase.WriteOptions(writer)
            Return writer
        End Function

        ''' <summary>
        ''' A null iterator is silently ignored. The ValueSets entries are read as
        ''' Wordlists.HiddenLettersValueSet items.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing = False Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                Me.ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.HiddenLettersValueSet")
                MyBase.ReadElement(myIterator)
            End If
        End Sub

        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing = False Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                MyBase.ReadOptions(myIterator)
            End If
        End Sub

#End Region

        ''' <summary>
        ''' MemberwiseClone would share the value set collection with the original, so the
        ''' collection is replaced by its own clone before CloneBase copies the base members.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim clonedActivity As HiddenLetters = Me.MemberwiseClone
            clonedActivity._valueSets = Me.ValueSets.Clone
            clonedActivity = Me.CloneBase(clonedActivity)
            Return clonedActivity
        End Function

#End Region

    End Class
End Namespace
