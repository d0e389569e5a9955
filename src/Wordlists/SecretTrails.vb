' Builds a word-search style activity in which each chosen word is hidden as a connected trail of
' letters in its own small square grid. SecretTrails takes the active words, concatenates them,
' picks one grid size for the whole set from the longest word, and stores one SecretTrailsValueSet
' per word. It then wraps each value set in a SecretTrailsExercise that owns a SecretTrailsTable.
' The calls must run in order: data, then exercises, then table structure, then formatting and
' dimensions. The same value sets are written to and read from XML, so a reopened document
' rebuilds identical grids without picking new words.
Imports ZallaLor.VocabularyWF5.Enumerations
Imports VisualHint.SmartPropertyGrid
Imports System.Collections.Generic
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.Items
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
    ''' <summary>
    ''' The activity holds the generated value sets, the display settings shared by every grid, and
    ''' the bad-word options, and it drives each exercise through generation, refresh and saving.
    ''' </summary>
    Public Class SecretTrails
        Inherits WordlistActivity

        ''' <summary>
        ''' Fills the property grid in a fixed order: the base class's initial properties, then this
        ''' activity's own settings, then the bad-word options, then the base class's final
        ''' properties. Settings that change word choice or grid construction are tagged
        ''' ActivityGenerate. Settings that only change how existing grids look are tagged
        ''' DocumentRefresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then
                Throw New ArgumentNullException("propGrid")
            End If
            Dim myEnumeratorInitial As PropertyEnumerator = Nothing
            Dim myEnumeratorNew As PropertyEnumerator = Nothing
            myEnumeratorInitial = MyBase.GetInitialProperties(propGrid)

            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 4, "Number of Words", Me, "NumberOfQuestions", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            myEnumeratorNew.Property.Comment = "Set the number of words used in the activity. Range 1 to 100."
            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myEnumeratorNew.Property.Value.Look = New PropertyCheckboxLook
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumeratorNew.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."
            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 2, "Randomized", Me, "Randomized", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myEnumeratorNew.Property.Value.Look = New PropertyCheckboxLook
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            myEnumeratorNew.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."


            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 2, "Allow Diagonal Placement", Me, "AllowDiagonal", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myEnumeratorNew.Property.Value.Look = New PropertyCheckboxLook
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            myEnumeratorNew.Property.Comment = "Determine whether letters in the hidden words can be placed diagonally to each other."
            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 2, "Show First Letter", Me, "ShowFirstLetter", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myEnumeratorNew.Property.Value.Look = New PropertyCheckboxLook
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumeratorNew.Property.Comment = "Determine whether the first letter in the hidden word is indicated by a circle."
            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 3, "Text Case", Me, "TextCase", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            myEnumeratorNew.Property.Value.Look = New PropertyRadioButtonLook
            ' Each radio-button option gets its own row, so the row height scales with the option
            ' count; the three text cases give a multiplier of 3.
            myEnumeratorNew.Property.HeightMultiplier = myEnumeratorNew.Property.Value.GetDisplayedValues.Length
            myEnumeratorNew.Property.Comment = "Specify the case the activity text is displayed in."
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 3, "Concatenation", Me, "Concatenate", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            myEnumeratorNew.Property.Value.Look = New PropertyRadioButtonLook
            myEnumeratorNew.Property.HeightMultiplier = myEnumeratorNew.Property.Value.GetDisplayedValues.Length
            myEnumeratorNew.Property.Comment = "Determine whether compound, hyphenated, and punctuated words or phrases are concatenated."
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 4, "Square Size", Me, "SquareSize", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            ' The font is derived from the square size in the SquareSize setter, so changing this
            ' value also replaces Appearance.MyFont.
            myEnumeratorNew.Property.Comment = "Specify the size of the trail squares in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). The activity font will be automatically adjusted for best fit. Range 15 to 50."

            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 4, "Key Line Width", Me, "KeylineWidth", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumeratorNew.Property.Comment = "Set the line width of the secret trail line."

            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 1, "Grid Line Color", Me, "GridLineColor", "")
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumeratorNew.Property.Comment = "Specify the color used to display the grid lines. Press the ellipsis button to display the color selection dialog."

            myEnumeratorNew = propGrid.AppendProperty(myEnumeratorInitial, 4, "Grid Line Width", Me, "GridLineWidth", "")
            myEnumeratorNew.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            myEnumeratorNew.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumeratorNew.Property.Comment = "Set the width of the grid lines."

            ' Bad-word settings are appended before the base final properties, so they appear
            ' ahead of the generic closing entries.
            Me.BadWordOptions.GetProperties(propGrid)
            MyBase.GetFinalProperties(propGrid)
        End Sub


        ''' <summary>
        ''' The defaults give four words, uppercase text, 25-hundredths squares, a keyline width of
        ''' 2 and gray grid lines one unit wide, laid out in two columns.
        ''' </summary>
        Public Sub New()
            ElementName = "Wordlists.SecretTrails"
            Name = "Secret Trails"
            Instructions.MyText = "For each question a grid of letters is presented. Locate the word within the grid and draw a line from square to square to link the letters of the word."
            HasWordBank = True
            HasCluesBank = True
            Appearance.HasVerticalSpacing = True
            Appearance.HasThreeColumns = True
            Appearance.Columns = 2
            NumberOfQuestions = 4
        End Sub

        ''' <summary>
        ''' Full regeneration picks new words and rebuilds every exercise and its table before the
        ''' base class runs. The order matters because CreateExercises reads ValueSets and
        ''' CreateStructure needs the exercises.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateExercises()
            CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' After a document is opened, ValueSets already hold the saved words from ReadElement, so
        ''' no new data is generated. Only the exercises and tables are rebuilt, and then the
        ''' current formatting is applied to them.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            CreateExercises()
            CreateStructure()
            RefreshStructure()
            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' The base refresh runs first, and then the formatting, dimensions and bad-word count of
        ''' every grid are recomputed.
        ''' </summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            RefreshStructure()
        End Sub

        Public Overrides Sub ExerciseSetUpdate()
            MyBase.ExerciseSetUpdate()
        End Sub

        ''' <summary>
        ''' Rebuilds ValueSets, the word-bank list and the clue-bank list from the active words, and
        ''' counts repeated words. With no active words, the longest length stays 0 and the grid
        ''' size falls to "5x5".
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            'Get words from Word Bank.
            Dim wordItems As TCollection(Of WordItem) = Nothing
            Dim longestWord As Integer
            Dim setSize As String

            Try
                wordItems = Me.GetActiveWords(NumberOfQuestions, Randomized)

                'Perform concatenation.
                wordItems = MyBase.PerformConcatenation(wordItems, Concatenate)
                ' The longest length is measured on OriginalWord, while the table is later built
                ' from the concatenated Word stored as ModifiedWord.
                For Each wordEntry As WordItem In wordItems
                    If wordEntry.OriginalWord.Length > longestWord Then
                        longestWord = wordEntry.OriginalWord.Length
                    End If
                Next
                setSize = String.Empty
                ' One grid size is chosen for the whole set. For example, a longest word of 22
                ' letters gives "5x5" (25 squares), and 23 letters gives "6x6" (36 squares).
                Select Case longestWord
                    Case Is < 23
                        setSize = "5x5"
                    Case Is > 22
                        setSize = "6x6"
                End Select
                'Create a list of value sets.
                DuplicateCount = 0
                ValueSets.Clear()
                WordBankWords.Clear()
                CluesBankClues.Clear()
                For Each wordEntry As WordItem In wordItems
                    Dim valueSet As New SecretTrailsValueSet
                    valueSet.Word = wordEntry.OriginalWord
                    valueSet.ModifiedWord = wordEntry.Word
                    valueSet.AllowDiagonal = Me.AllowDiagonal
                    valueSet.GridSize = setSize
                    WordBankWords.Add(wordEntry.OriginalWord)
                    ' Only the clue set selected in the clue bank is copied. The clue-bank list
                    ' stays index-aligned with ValueSets because one clue is added per word.
                    Select Case Me.CluesBank.ClueSets
                        Case ZallaLor.VocabularyWF5.Enumerations.ClueSetEnumeration.Clues1
                            valueSet.Clue = wordEntry.Clue1
                        Case ZallaLor.VocabularyWF5.Enumerations.ClueSetEnumeration.Clues2
                            valueSet.Clue = wordEntry.Clue2
                        Case ZallaLor.VocabularyWF5.Enumerations.ClueSetEnumeration.Clues3
                            valueSet.Clue = wordEntry.Clue3
                    End Select
                    'Place a space in clue so that situation where a clue does not exist is handled.
                    If Not valueSet.Clue.Trim = String.Empty Then
                    Else
                        ' A blank or whitespace-only clue becomes a single space, so the clue bank
                        ' still gets an entry for this word.
                        valueSet.Clue = " "
                    End If
                    CluesBankClues.Add(valueSet.Clue)
                    ' The check runs before this value set is added, so it compares only against
                    ' earlier words. For the words A, B, A, A the count becomes 2, because the
                    ' first A is not counted.
                    If IsDuplicate(valueSet) Then
                        DuplicateCount += 1
                    End If
                    ValueSets.Add(valueSet)
                Next
                ' IsDuplicates is only ever set to True here. A set without repeats leaves any
                ' earlier True value unchanged.
                If DuplicateCount > 0 Then
                    IsDuplicates = True
                End If
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Returns True if any value set already in ValueSets has the same Word, using a linear
        ''' scan over the list.
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As SecretTrailsValueSet) As Boolean
            For ctr As Integer = 0 To ValueSets.Count - 1
                If ValueSets.Item(ctr).Word = valueSet.Word Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Discards all current exercises and creates one per value set, in ValueSets order. Each
        ''' exercise gets its position in the list as its ExerciseIndex.
        ''' </summary>
        Public Sub CreateExercises()
            Dim exercise As SecretTrailsExercise = Nothing

            Me.Items.Clear()
            Try
                For index As Integer = 0 To ValueSets.Count - 1
                    exercise = New SecretTrailsExercise(ValueSets.Item(index))
                    exercise.ExerciseIndex = index
                    Me.Items.Add(exercise)
                Next
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Asks each exercise to build its table. Exercises must already exist, so CreateExercises
        ''' has to run first.
        ''' </summary>
        Public Sub CreateStructure()
            For Each activity As ActivityItem In Items
                activity.CreateStructure()
            Next
        End Sub

        ''' <summary>
        ''' Reapplies the current formatting to every exercise, recalculates their sizes, and
        ''' recounts bad words, in three separate passes.
        ''' </summary>
        Public Sub RefreshStructure()
            For Each valueSet As SecretTrailsValueSet In ValueSets
                ' The text case is stored on each value set as well as being passed to the tables
                ' below.
                valueSet.TextCase = Me.TextCase
            Next

            Dim formatExercise As SecretTrailsExercise
            For Each listItem As Item In Me.Items
                formatExercise = CType(listItem, SecretTrailsExercise)
                ' KeylineWidth is passed in the position of the parameter named numberOfTrails.
                ' The enum TextCase is passed to an Integer parameter.
                formatExercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, Me.SquareSize, Me.TextCase, Me.KeylineWidth, Me.ShowFirstLetter, GridLineColor, GridLineWidth)
                formatExercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next

            Dim exercise As SecretTrailsExercise
            For Each listItem As Item In Me.Items
                exercise = CType(listItem, SecretTrailsExercise)
                ' Dimensions are read from each table only after every table has been given its
                ' new square size and font in the pass above.
                exercise.CalculateDimensions()
            Next

            ' The count is rebuilt from zero on each refresh. The warning flag is only set to True
            ' here, and only when bad-word checking is active.
            BadWordCount = 0
            Dim secretTrailsExerciseBW As SecretTrailsExercise
            For Each listItem As Item In Me.Items
                secretTrailsExerciseBW = DirectCast(listItem, SecretTrailsExercise)
                BadWordCount += secretTrailsExerciseBW.BadWordCheck()
            Next
            If BadWordCount > 0 AndAlso BadWordOptions.Active Then
                ShowBadWordWarning = True
            End If
        End Sub

        ''' <summary>
        ''' Shows the bad-word options dialog. If the user confirms with OK, the whole set is
        ''' regenerated, which also selects new words. The function returns True whether or not the
        ''' dialog was confirmed.
        ''' </summary>
        Public Overrides Function EditBadWords() As Boolean
            Using badWordDialog As New FormBadWordOptions
                Dim result As DialogResult = badWordDialog.ShowDialog
                If result = Windows.Forms.DialogResult.OK Then
                    Me.ExerciseSetGenerate()
                End If
            End Using
            Return True
        End Function

        ''' <summary>
        ''' Writes one namespaced element containing the General properties, then the value sets,
        ''' then the base class content. ReadElement reads them back in the same order.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If


            writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")
            ' Each helper returns the writer, so the reference is reassigned after every call.
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = Me.ValueSets.WriteXml(writer, "ValueSets")

            writer = MyBase.WriteElement(writer)

            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Writes only the settings, without the value sets, so saved options carry no word data.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If

            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function

        ''' <summary>
        ''' Unlike the write methods, a missing iterator is ignored rather than raising an
        ''' exception.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then
                Return
            End If

            XmlUtilities.ReadProperties(myIterator, Me, "General")
            ' The value-set type name is passed so the collection can recreate
            ' SecretTrailsValueSet items from the stored entries.
            Me.ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.SecretTrailsValueSet")

            MyBase.ReadElement(myIterator)
        End Sub

        ''' <summary>
        ''' Reads only the settings. The current value sets and exercises are left unchanged.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then
                Return
            End If

            XmlUtilities.ReadProperties(myIterator, Me, "General")
            MyBase.ReadOptions(myIterator)
        End Sub

        ''' <summary>
        ''' MemberwiseClone copies field references, so the value-set collection is replaced with
        ''' its own clone before the base class finishes cloning the shared parts.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim cloneSecretTrails As SecretTrails = CType(MyBase.MemberwiseClone(), SecretTrails)

            cloneSecretTrails._valueSets = CType(ValueSets.Clone(), TCollection(Of SecretTrailsValueSet))
            cloneSecretTrails = CType(MyBase.CloneBase(cloneSecretTrails), SecretTrails)

            Return cloneSecretTrails
        End Function

        ''' <summary>
        ''' Holds one entry per generated word. The list is filled by GenerateNewData or ReadXml and
        ''' then read by CreateExercises and RefreshStructure.
        ''' </summary>
        Private _valueSets As New TCollection(Of SecretTrailsValueSet)
        Public ReadOnly Property ValueSets() As TCollection(Of SecretTrailsValueSet)
            Get
                Return _valueSets
            End Get
        End Property

        Private _allowDiagonal As Boolean
        ''' <summary>
        ''' The empty display strings are kept as they stand for the checkbox.
        ''' </summary>
        <Browsable(True)> _
        <PropertyValueDisplayedAs(New String() {"", ""})> _
        Public Property AllowDiagonal() As Boolean
            Get
                Return _allowDiagonal
            End Get
            Set(ByVal value As Boolean)
                _allowDiagonal = value
            End Set
        End Property

        Private _showFirstLetter As Boolean
        <Browsable(True)> _
        <PropertyValueDisplayedAs(New String() {"", ""})> _
        Public Property ShowFirstLetter() As Boolean
            Get
                Return _showFirstLetter
            End Get
            Set(ByVal value As Boolean)
                _showFirstLetter = value
            End Set
        End Property

        ''' <summary>
        ''' The order of the display strings must match the order of the enumeration members they
        ''' label.
        ''' </summary>
        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
        <Browsable(True)> _
        <PropertyValueDisplayedAs(New String() {"Lowercase", "Uppercase", "Original Case"})> _
        Public Property TextCase() As TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(ByVal value As TextCaseExtendedEnumeration)
                _textCase = value
            End Set
        End Property

        ''' <summary>
        ''' The validator limits the value to 15 through 50 hundredths of an inch.
        ''' </summary>
        Private _squareSize As Integer = 25
        <Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 15, 50)> _
        Public Property SquareSize() As Integer
            Get
                Return _squareSize
            End Get
            Set(ByVal value As Integer)
                _squareSize = value
                ' The font size is 0.45 of the square size, and CInt rounds half to even. For
                ' example, 25 gives 11.25 and so 11, 15 gives 6.75 and so 7, and 50 gives 22.5 and
                ' so 22.
                Appearance.MyFont = New System.Drawing.Font(Me.Appearance.MyFont.Name, CInt(CDbl(_squareSize) * 0.45), Appearance.MyFont.Style)
            End Set
        End Property

        ''' <summary>
        ''' This property shadows the base Concatenate property, and GenerateNewData passes this
        ''' value to PerformConcatenation.
        ''' </summary>
        Private _concatenate As ConcatenationEnumeration = ConcatenationEnumeration.Concatenation
        <Browsable(True)> _
        <PropertyValueDisplayedAs(New String() {"Concatenation", "No Concatenation", "No Concatenation with Fill Letters"})> _
        Public Shadows Property Concatenate() As ConcatenationEnumeration
            Get
                Return Me._concatenate
            End Get
            Set(ByVal value As ConcatenationEnumeration)
                Me._concatenate = value
            End Set
        End Property

        ''' <summary>
        ''' The validator limits the trail line width to 1 through 10.
        ''' </summary>
        Private _keylineWidth As Integer = 2
        <Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property KeylineWidth() As Integer
            Get
                Return _keylineWidth
            End Get
            Set(ByVal value As Integer)
                _keylineWidth = value
            End Set
        End Property

        ''' <summary>
        ''' The editor attributes make the property grid open the color dialog through the ellipsis
        ''' button.
        ''' </summary>
        Private _gridLineColor As Color = Color.Gray
        <Browsable(True)> _
        <ForceEditor()> _
        <Editor(GetType(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property GridLineColor() As Color
            Get
                Return _gridLineColor
            End Get
            Set(ByVal value As Color)
                _gridLineColor = value
            End Set
        End Property

        ''' <summary>
        ''' The validator limits the grid line width to 1 through 10.
        ''' </summary>
        Private _gridLineWidth As Integer = 1
        <Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property GridLineWidth() As Integer
            Get
                Return _gridLineWidth
            End Get
            Set(ByVal value As Integer)
                _gridLineWidth = value
            End Set
        End Property

        ''' <summary>
        ''' These options add their own entries to the property grid and control whether a bad-word
        ''' count raises the warning.
        ''' </summary>
        Private _badWordOptions As New BadWordCheckProperties
        Public Property BadWordOptions() As BadWordCheckProperties
            Get
                Return _badWordOptions
            End Get
            Set(ByVal value As BadWordCheckProperties)
                _badWordOptions = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One grid on the page, pairing the value set for one word with the table that builds, lays
    ''' out and draws that word's letter grid.
    ''' </summary>
    Public Class SecretTrailsExercise
        Inherits ActivityItem

        ''' <summary>
        ''' Stores the given value set itself, replacing the default instance created by the field
        ''' initializer.
        ''' </summary>
        Public Sub New(ByVal valueSet As SecretTrailsValueSet)
            m_ValueSet = valueSet
        End Sub

        ''' <summary>
        ''' Builds the grid from the concatenated word, the diagonal setting and the grid size
        ''' string chosen for the whole set.
        ''' </summary>
        Public Overrides Sub CreateStructure()
            m_table.Build(m_ValueSet.ModifiedWord, m_ValueSet.AllowDiagonal, m_ValueSet.GridSize)
        End Sub

        ''' <summary>
        ''' Forwards all formatting to the table, which must already have been built by
        ''' CreateStructure.
        ''' </summary>
        Public Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal squareSize As Integer, ByVal textCase As Integer, ByVal numberOfTrails As Integer, ByVal showFirstLetter As Boolean, ByVal gridLineColor As Color, ByVal gridLineWidth As Integer)
            m_table.Refresh(font, color, keyColor, squareSize, textCase, numberOfTrails, showFirstLetter, gridLineColor, gridLineWidth)
        End Sub

        ''' <summary>
        ''' The height is the table height alone. The outer width adds the numbering area, so a
        ''' table 200 wide with a numbering area of 30 gives 230.
        ''' </summary>
        Public Overrides Sub CalculateDimensions()
            InnerHeight = m_table.Height
            InnerWidth = m_table.Width
            OuterWidth = m_table.Width + ExerciseNumberingAreaWidth
        End Sub

        ''' <summary>
        ''' The table starts to the right of the exercise-number area.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.SetLocationLeft(left, columnWidth)
            m_table.SetLocationLeft(left + ExerciseNumberingAreaWidth)
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.SetLocationTop(top)
            ' Me.Top is read after the base call has set it, so the table lines up with the
            ' exercise.
            m_table.SetLocationTop(Me.Top)
        End Sub

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Color)
            m_table.RefreshKeyColor(keyColor)
        End Sub

        Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)
            m_table.ApplyFontColorChange(newColor)
        End Sub

        ''' <summary>
        ''' The exercise and its table are moved by the same amount so that they stay aligned.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.AdjustLocationLeft(leftAdjustment)
            m_table.AdjustLocationLeft(leftAdjustment)
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.AdjustLocationTop(topAdjustment)
            m_table.AdjustLocationTop(topAdjustment)
        End Sub

        ''' <summary>
        ''' The solution is the original word, not the concatenated form used to build the grid.
        ''' </summary>
        Public Overrides Function AcquireFormattedSolution() As String
            Return m_ValueSet.Word
        End Function

        Public Overrides Function AcquireClue() As String
            Return m_ValueSet.Clue
        End Function

        ''' <summary>
        ''' Returns the count reported by the table, which RefreshStructure adds up across all
        ''' exercises.
        ''' </summary>
        Public Function BadWordCheck() As Integer
            Return m_table.BadWordCheck
        End Function

        ''' <summary>
        ''' Replaces the value set, the table and the exercise-number label with clones, because
        ''' MemberwiseClone alone would leave them shared with the original.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim newSecretTrailsExercise As SecretTrailsExercise = CType(MyBase.MemberwiseClone, SecretTrailsExercise)

            newSecretTrailsExercise.m_ValueSet = CType(Me.m_ValueSet.Clone, SecretTrailsValueSet)
            newSecretTrailsExercise.m_table = CType(Me.m_table.Clone, SecretTrailsTable)

            newSecretTrailsExercise.ExerciseNumber = CType(Me.ExerciseNumber.Clone, XLabel)

            Return newSecretTrailsExercise
        End Function

        ''' <summary>
        ''' Draws the number and then the table using the same offsets and zoom. The key flag
        ''' decides whether the solution trail is drawn.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            m_table.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        End Sub

        ''' <summary>
        ''' Both fields start with new instances, so an exercise always has a table and a value set
        ''' to work with.
        ''' </summary>
        Private m_table As New SecretTrailsTable
        Private m_ValueSet As New SecretTrailsValueSet
    End Class
End Namespace
