' Defines a multiple-choice wordlist activity in which each active word becomes a question: a clue
' from one of three clue sets, plus lettered choices that mix the word with distractors drawn from
' the same list. GenerateNewData turns the words into MultipleChoiceValueSet records in ValueSets.
' CreateExercises wraps each record in a MultipleChoiceExercise, and CreateStructure then
' RefreshStructure build and format those exercises with the clue font and color kept here.
' ValueSets is saved and loaded through the XML methods, so SetupAfterOpen rebuilds exercises from
' it without drawing new distractors. GetProperties exposes the settings in a property grid.
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.Items
Imports VisualHint.SmartPropertyGrid

Namespace Wordlists
  Public Class MultipleChoice
    Inherits WordlistActivity
    ''' <summary>
    ''' One generator per instance, used only to pick distractor words. Clone copies the reference,
    ''' so a clone draws from the same generator.
    ''' </summary>
    Private m_random As New Random()
    ''' <summary>
    ''' Holds one record per question with its clue, the joined choice text and the answer letter.
    ''' GenerateNewData clears and refills it, ReadElement loads it from a saved file, and
    ''' CreateExercises turns each entry into an exercise in the same order.
    ''' </summary>
    Private _valueSets As New MyCollections.TCollection(Of MultipleChoiceValueSet)
    Public ReadOnly Property ValueSets() As MyCollections.TCollection(Of MultipleChoiceValueSet)
      Get
        Return _valueSets
      End Get
    End Property
    ''' <summary>
    ''' Chooses which of a word's three clues, Clue1, Clue2 or Clue3, GenerateNewData copies into
    ''' each value set. The three display strings give the radio button labels in enumeration order.
    ''' </summary>
    Private _clueSets As Enumerations.ClueSetEnumeration = Enumerations.ClueSetEnumeration.Clues1
    <Browsable(True), _
    PropertyValueDisplayedAs(New String() {"Clues 1", "Clues 2", "Clues 3"})> _
    Public Overloads Property ClueSets() As Enumerations.ClueSetEnumeration
      Get
        Return _clueSets
      End Get
      Set(ByVal value As Enumerations.ClueSetEnumeration)
        _clueSets = value
      End Set
    End Property
    ''' <summary>
    ''' Counts the correct word plus its distractors. The grid validator keeps edits in 2 to 6, and
    ''' GenerateNewData depends on that range: it fills at most five distractor arrays and labels
    ''' choices from a six-letter alphabet.
    ''' </summary>
    Private _numberOfChoices As Integer = 4
    <Browsable(True), _
    PropertyValidator(GetType(PropertyValidatorMinMax), 2, 6)> _
    Public Property NumberOfChoices() As Integer
      Get
        Return _numberOfChoices
      End Get
      Set(ByVal value As Integer)
        _numberOfChoices = value
      End Set
    End Property
    ''' <summary>
    ''' Read in this class only by GenerateNewData, which bakes the case into the stored choice
    ''' strings, so a change shows only after the data is generated again.
    ''' </summary>
    Private _textCase As Enumerations.TextCaseExtendedEnumeration = Enumerations.TextCaseExtendedEnumeration.Uppercase
    <Browsable(True), _
    PropertyValueDisplayedAs(New String() {"Lowercase", "Uppercase", "Original Case"})> _
    Public Property TextCase() As Enumerations.TextCaseExtendedEnumeration
      Get
        Return _textCase
      End Get
      Set(ByVal value As Enumerations.TextCaseExtendedEnumeration)
        _textCase = value
      End Set
    End Property
    ''' <summary>
    ''' Passed to GetSubsetOfAlphabet, so it sets the case of both the letters inside the choice
    ''' text and the stored Answer letter.
    ''' </summary>
    Private _letteringCase As Enumerations.TextCaseEnumeration = Enumerations.TextCaseEnumeration.Uppercase
    <Browsable(True), _
    PropertyValueDisplayedAs(New String() {"Lowercase", "Uppercase"})> _
    Public Property LetteringCase() As Enumerations.TextCaseEnumeration
      Get
        Return _letteringCase
      End Get
      Set(ByVal value As Enumerations.TextCaseEnumeration)
        _letteringCase = value
      End Set
    End Property
    ''' <summary>
    ''' Text form of CluesFont shown in the grid's edit-button row. The CluesFont setter keeps it in
    ''' step, and the font itself is picked through EditMyCluesFont when that row's button is
    ''' pressed.
    ''' </summary>
    Private _editCluesFont As String = String.Empty
    Public Property EditCluesFont() As String
      Get
        Return _editCluesFont
      End Get
      Set(ByVal value As String)
        _editCluesFont = value
      End Set
    End Property
    Private _cluesFont As Font
    <Browsable(True)> _
    Public Property CluesFont() As Font
      Get
        Return _cluesFont
      End Get
      Set(ByVal value As Font)
        _cluesFont = value
        ' Example: a 10.5-point bold Arial font gives "Arial, 10.5, Bold". The invariant culture
        ' keeps the decimal point as a dot whatever the user's locale, and a Nothing font clears
        ' the text.
        If _cluesFont IsNot Nothing Then
          EditCluesFont = String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                         "{0}, {1}, {2}", _cluesFont.Name, _cluesFont.Size, _cluesFont.Style)
        Else
          EditCluesFont = String.Empty
        End If
      End Set
    End Property
    Private _cluesColor As Color = Color.Black
    <Browsable(True), _
     EditorAttribute(GetType(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
     ForceEditor()> _
    Public Property CluesColor() As Color
      Get
        Return _cluesColor
      End Get
      Set(ByVal value As Color)
        _cluesColor = value
      End Set
    End Property
    ''' <summary>
    ''' Builds the grid for this activity: the base class adds its leading rows, this method appends
    ''' the activity's own rows, including a Choices subcategory, and GetFinalProperties closes the
    ''' list. Each row binds to a property of Me by its name string. Tags follow use: ClueSets,
    ''' NumberOfChoices, TextCase and LetteringCase are used in GenerateNewData and tagged
    ''' ActivityGenerate, while CluesColor is read in RefreshStructure and tagged DocumentRefresh.
    ''' </summary>
    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid. _
                                       PropertyGrid)
      If propGrid Is Nothing Then
        Throw New ArgumentNullException("propGrid")
      End If
      Dim PropertyEnumerator As PropertyEnumerator = Nothing
      Dim ChildPropertyEnumerator As PropertyEnumerator = Nothing
      Dim GrandChildPropertyEnumerator As PropertyEnumerator = Nothing
      PropertyEnumerator = GetInitialProperties(propGrid)
      ChildPropertyEnumerator = propGrid.AppendProperty(PropertyEnumerator, 4, _
                                     "Number of Words", Me, "NumberOfQuestions", _
                                     "")
      ChildPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      ChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                             ActivityGenerate
      ChildPropertyEnumerator.Property.Comment = "Set the number of questions in the " & _
                                                 "activity. Range 1 to 100."
      ChildPropertyEnumerator = propGrid.AppendProperty(PropertyEnumerator, 2, _
                                     "Show Duplicate Warnings", Me, _
                                     "ShowDuplicateWarning", "")
      ChildPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
      ChildPropertyEnumerator.Property.Value.Look = New PropertyCheckboxLook()
      ChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                             DocumentRefresh
      ChildPropertyEnumerator.Property.Comment = "Determine whether a duplicate warning " & _
                                                 "will be shown when there are " & _
                                                 "duplicate items."
      ChildPropertyEnumerator = propGrid.AppendProperty(PropertyEnumerator, 2, _
                                     "Randomized", Me, "Randomized", "")
      ChildPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
      ChildPropertyEnumerator.Property.Value.Look = New PropertyCheckboxLook()
      ChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                             ActivityGenerate
      ChildPropertyEnumerator.Property.Comment = "Determine whether the words in the " & _
                                                 "activity are randomized or in the " & _
                                                 "original order."
      ChildPropertyEnumerator = propGrid.AppendProperty(PropertyEnumerator, 3, _
                                     "Clue Set", Me, "ClueSets", _
                                    "")
      ChildPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      ChildPropertyEnumerator.Property.Value.Look = New PropertyRadioButtonLook()
      ' One line per radio option: ClueSets displays three values, so this row is three lines
      ' tall.
      ChildPropertyEnumerator.Property.HeightMultiplier = ChildPropertyEnumerator. _
                                          Property.Value.GetDisplayedValues().Length
      ChildPropertyEnumerator.Property.Comment = "Specify the set of clues to use in " & _
                                                "the activity."
      ChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                             ActivityGenerate
      ' The ButtonEditFont2 id is what EditItem maps to EditMyCluesFont when the ellipsis is
      ' pressed. The row itself shows the EditCluesFont text.
      ChildPropertyEnumerator = propGrid.AppendProperty(PropertyEnumerator, Enumerations.PropertyIdEnumeration.ButtonEditFont2, _
                                     "Clues Font", Me, "EditCluesFont", "")
      ChildPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
      ChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                             ActivityGenerate
      ChildPropertyEnumerator.Property.Comment = "The font used to display the clues " & _
                                                 "text. Press the ellipsis button to " & _
                                                 "display the font selection dialog. " & _
                                                 "Maximum font size is 144 points."
      ChildPropertyEnumerator = propGrid.AppendProperty(PropertyEnumerator, 1, _
                                     "Clues Color", Me, "CluesColor", "")
      ChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                             DocumentRefresh
      ChildPropertyEnumerator.Property.Comment = "The color used to display the clues " & _
                                                 "text. Press the ellipsis button to " & _
                                                 "display the color selection dialog."
      ' Rows appended to ChildPropertyEnumerator from here on sit under the Choices subcategory
      ' rather than at the activity level.
      ChildPropertyEnumerator = propGrid.AppendSubCategory(PropertyEnumerator, 1, _
                                           "Choices")
      GrandChildPropertyEnumerator = propGrid.AppendProperty(ChildPropertyEnumerator, 4, _
                                        "Number of Choices", Me, "NumberOfChoices", _
                                        "")
      GrandChildPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      GrandChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                                  ActivityGenerate
      GrandChildPropertyEnumerator.Property.Comment = "Set the number of choices for " & _
                                                      "each item. Range is 2 to 6."
      GrandChildPropertyEnumerator = propGrid.AppendProperty(ChildPropertyEnumerator, 3, _
                                           "Choices Case", Me, "TextCase", _
                                           "")
      GrandChildPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      GrandChildPropertyEnumerator.Property.Value.Look = New PropertyRadioButtonLook()
      GrandChildPropertyEnumerator.Property.HeightMultiplier = GrandChildPropertyEnumerator. _
                                            Property.Value.GetDisplayedValues().Length
      GrandChildPropertyEnumerator.Property.Comment = "Specify the case the choices " & _
                                                      "text is displayed in."
      GrandChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                                  ActivityGenerate
      GrandChildPropertyEnumerator = propGrid.AppendProperty(ChildPropertyEnumerator, 3, _
                                           "Lettering Case", Me, "LetteringCase", "")
      GrandChildPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      GrandChildPropertyEnumerator.Property.Value.Look = New PropertyRadioButtonLook()
      ' LetteringCase lists two display values, so this row is two lines tall.
      GrandChildPropertyEnumerator.Property.HeightMultiplier = GrandChildPropertyEnumerator. _
                                            Property.Value.GetDisplayedValues().Length
      GrandChildPropertyEnumerator.Property.Comment = "Specify the case the lettering " & _
                                                      "is displayed in."
      GrandChildPropertyEnumerator.Property.Tag = Enumerations.PropertyTagEnumeration. _
                                                  ActivityGenerate
      GetFinalProperties(propGrid)
    End Sub
    ''' <summary>
    ''' Sets the defaults a new activity starts with. The clue font is a copy of the application
    ''' default rather than the same instance. It is assigned through CluesFont, so EditCluesFont is
    ''' filled as well.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      ElementName = "Wordlists.MultipleChoice"
      Name = "Multiple Choice"
      Appearance.HasVerticalSpacing = True
      Appearance.HasColumns = True
      Appearance.HasAnswerLines = True
      Instructions.MyText = "From the words provided for each clue, provide the " & _
                            "letter of the word which best matches the clue."
      CluesFont = DirectCast(My.Forms.FormWorkspace.AppSettings.DefaultCluesFont.Clone(), Font)
      CluesColor = My.Forms.FormWorkspace.AppSettings.DefaultCluesColor
    End Sub
    ''' <summary>
    ''' Order matters: new value sets must exist before exercises are built from them, and exercises
    ''' must exist before their structure is created. The base class runs last.
    ''' </summary>
    Public Overrides Sub ExerciseSetGenerate()
      GenerateNewData()
      CreateExercises()
      CreateStructure()
      MyBase.ExerciseSetGenerate()
    End Sub
    ''' <summary>
    ''' Runs after a file is read, when ValueSets already holds the saved questions, so no new
    ''' distractors are drawn. Exercises and structures are rebuilt from the stored sets and then
    ''' formatted.
    ''' </summary>
    Public Overrides Sub SetupAfterOpen()
      CreateExercises()
      CreateStructure()
      RefreshStructure()
      MyBase.SetupAfterOpen()
    End Sub
    ''' <summary>
    ''' Runs the base refresh first, then reapplies fonts, colors and sizes to every exercise.
    ''' </summary>
    Public Overrides Sub Refresh()
      MyBase.Refresh()
      RefreshStructure()
    End Sub
    Public Overrides Sub ExerciseSetUpdate()
      MyBase.ExerciseSetUpdate()
    End Sub
    ''' <summary>
    ''' Builds one value set per active word. For each word it draws distractors at random from the
    ''' same list, places the correct word and the distractors behind letters in shuffled order,
    ''' records the correct letter as the answer and attaches the chosen clue. An empty word list
    ''' leaves ValueSets cleared and empty.
    ''' </summary>
    Public Overrides Sub GenerateNewData()
      Dim Items As MyCollections.TCollection(Of WordItem) = Nothing
      Try
        Items = GetActiveWords(NumberOfQuestions, Randomized)
        Dim Outerindex As Integer, Innerindex As Integer
        Dim NumberOfWords As Integer = Items.Count
        Dim CorrectAnswerArray As New ArrayList
        ' Arrays declared with an upper bound of NumberOfWords have one spare slot, and index K
        ' matches the K-th item. Choice1Array holds each question's first distractor, Choice2Array
        ' its second, and so on.
        Dim Choice1Array(NumberOfWords) As String
        Dim Choice2Array(NumberOfWords) As String
        Dim Choice3Array(NumberOfWords) As String
        Dim Choice4Array(NumberOfWords) As String
        Dim Choice5Array(NumberOfWords) As String
        Dim K As Integer
        ' CorrectAnswerArray keeps the words in item order, so index K is the right answer for
        ' question K.
        For K = 0 To Items.Count - 1
          CorrectAnswerArray.Add(Items(K).Word)
        Next
        For K = 0 To Items.Count - 1
          Dim AttemptCount As Integer = 0
          Dim RandomizedArray As MyCollections.TCollection(Of Integer) = _
              Utilities.GetRandomizedIntegers(NumberOfWords)
          ' Redraws until the first distractor differs from the correct word, giving up after 100
          ' draws and keeping the last one. Example with words cat, dog, sun: for cat, a draw of
          ' index 0 repeats cat and is redrawn, and a draw of index 2 keeps sun. With a single
          ' word every draw is that word, so after 100 draws the correct word itself is kept.
          Do
            Innerindex = m_random.Next(NumberOfWords)
            Choice1Array(K) = Items(Innerindex).Word
            AttemptCount += 1
            If AttemptCount = 100 Then
              Exit Do
            End If
          Loop While Choice1Array(K) = CStr(CorrectAnswerArray(K))
          ' Each further distractor is drawn only when NumberOfChoices needs it. It must differ
          ' from the correct word and from every earlier distractor for the same question, under
          ' the same 100-draw limit. With three words and four choices no third distinct
          ' distractor exists, so the limit is reached and a repeated word is kept.
          If NumberOfChoices > 2 Then
            AttemptCount = 0
            RandomizedArray = Utilities.GetRandomizedIntegers(NumberOfWords)
            Do
              Innerindex = m_random.Next(NumberOfWords)
              Choice2Array(K) = Items(Innerindex).Word
              AttemptCount += 1
              If AttemptCount = 100 Then
                Exit Do
              End If
            Loop Until Choice2Array(K) <> CStr(CorrectAnswerArray(K)) AndAlso _
                       Choice2Array(K) <> Choice1Array(K)
          End If
          If NumberOfChoices > 3 Then
            AttemptCount = 0
            RandomizedArray = Utilities.GetRandomizedIntegers(NumberOfWords)
            Do
              Innerindex = m_random.Next(NumberOfWords)
              Choice3Array(K) = Items(Innerindex).Word
              AttemptCount += 1
              If AttemptCount = 100 Then
                Exit Do
              End If
            Loop Until Choice3Array(K) <> CStr(CorrectAnswerArray(K)) And _
                       Choice3Array(K) <> Choice1Array(K) And _
                       Choice3Array(K) <> Choice2Array(K)
          End If
          If NumberOfChoices > 4 Then
            AttemptCount = 0
            RandomizedArray = Utilities.GetRandomizedIntegers(NumberOfWords)
            Do
              Innerindex = m_random.Next(NumberOfWords)
              Choice4Array(K) = Items(Innerindex).Word
              AttemptCount += 1
              If AttemptCount = 100 Then
                Exit Do
              End If
            Loop Until Choice4Array(K) <> CStr(CorrectAnswerArray(K)) And _
                       Choice4Array(K) <> Choice1Array(K) And _
                       Choice4Array(K) <> Choice2Array(K) And _
                       Choice4Array(K) <> Choice3Array(K)
          End If
          If NumberOfChoices > 5 Then
            AttemptCount = 0
            RandomizedArray = Utilities.GetRandomizedIntegers(NumberOfWords)
            Do
              Innerindex = m_random.Next(NumberOfWords)
              Choice5Array(K) = Items(Innerindex).Word
              AttemptCount += 1
              If AttemptCount = 100 Then
                Exit Do
              End If
            Loop Until Choice5Array(K) <> CStr(CorrectAnswerArray(K)) And _
                       Choice5Array(K) <> Choice1Array(K) And _
                       Choice5Array(K) <> Choice2Array(K) And _
                       Choice5Array(K) <> Choice3Array(K) And _
                       Choice5Array(K) <> Choice4Array(K)
          End If
        Next
        ' Seven slots, reused for every question. Slots past NumberOfChoices - 1 are never written
        ' in a run and stay Nothing, which joins as an empty string.
        Dim ChoiceArray(6) As String
        Dim ValueSetChoicesArray(NumberOfWords) As String
        Dim ValueSetAnswerArray(NumberOfWords) As String
        ' Six letters are always taken, the most NumberOfChoices allows. Position Innerindex gets
        ' letter Innerindex, whatever word lands there.
        Dim Alphabet As String = StringUtilities.GetSubsetOfAlphabet(6, LetteringCase)
        Dim SeparatorString As String = String.Empty
        For Outerindex = 0 To Items.Count - 1
          ' RandomizedChoices decides which source fills each lettered position: value 0 is the
          ' correct word, and values 1 to 5 select Choice1Array to Choice5Array.
          Dim RandomizedChoices As MyCollections.TCollection(Of Integer) = Utilities.GetRandomizedIntegers(NumberOfChoices)
          For Innerindex = 0 To NumberOfChoices - 1
            ' Choices after the first are preceded by three spaces, so the joined text reads as
            ' one spaced line.
            If Innerindex = 0 Then
              SeparatorString = ""
            Else
              SeparatorString = "   "
            End If
            Select Case RandomizedChoices(Innerindex)
              ' The answer is the letter of whichever position received value 0. Example with
              ' three choices and RandomizedChoices 2, 0, 1: the first letter gets the second
              ' distractor, the second letter the correct word and the third letter the first
              ' distractor, so the answer is the second letter.
              Case 0
                ChoiceArray(Innerindex) = SeparatorString & _
                  Alphabet.Substring(Innerindex, 1) & "." & _
                  StringUtilities.ChangeTextCase(CStr(CorrectAnswerArray(Outerindex)), TextCase)
                ValueSetAnswerArray(Outerindex) = Alphabet.Substring(Innerindex, 1)
              Case 1
                ChoiceArray(Innerindex) = SeparatorString & _
                  Alphabet.Substring(Innerindex, 1) & "." & _
                  StringUtilities.ChangeTextCase(Choice1Array(Outerindex), TextCase)
              Case 2
                ChoiceArray(Innerindex) = SeparatorString & _
                  Alphabet.Substring(Innerindex, 1) & "." & _
                  StringUtilities.ChangeTextCase(Choice2Array(Outerindex), TextCase)
              Case 3
                ChoiceArray(Innerindex) = SeparatorString & _
                  Alphabet.Substring(Innerindex, 1) & "." & _
                  StringUtilities.ChangeTextCase(Choice3Array(Outerindex), TextCase)
              Case 4
                ChoiceArray(Innerindex) = SeparatorString & _
                  Alphabet.Substring(Innerindex, 1) & "." & _
                  StringUtilities.ChangeTextCase(Choice4Array(Outerindex), TextCase)
              Case 5
                ChoiceArray(Innerindex) = SeparatorString & _
                  Alphabet.Substring(Innerindex, 1) & "." & _
                  StringUtilities.ChangeTextCase(Choice5Array(Outerindex), TextCase)
            End Select
          Next
          ' All six entries are joined. Empty slots add nothing, so only the filled positions
          ' appear.
          ValueSetChoicesArray(Outerindex) = ChoiceArray(0) & ChoiceArray(1) & _
                                             ChoiceArray(2) & ChoiceArray(3) & _
                                             ChoiceArray(4) & ChoiceArray(5)
        Next
        ' The count restarts each run. Each set is checked only against sets already added, so the
        ' first of matching sets is not counted: three identical sets give a count of 2.
        DuplicateCount = 0
        ValueSets.Clear()
        Dim ValueSetIndex As Integer
        ' ValueSetIndex starts at 0 and follows the For Each order, which matches the index used
        ' to build the choice and answer arrays.
        For Each item As WordItem In Items
          Dim NewValueSet As New MultipleChoiceValueSet
          NewValueSet.Choices = ValueSetChoicesArray(ValueSetIndex)
          NewValueSet.Answer = ValueSetAnswerArray(ValueSetIndex)
          Select Case ClueSets
            Case Enumerations.ClueSetEnumeration.Clues1
              NewValueSet.Clue = item.Clue1
            Case Enumerations.ClueSetEnumeration.Clues2
              NewValueSet.Clue = item.Clue2
            Case Enumerations.ClueSetEnumeration.Clues3
              NewValueSet.Clue = item.Clue3
          End Select
          ' A clue that is empty or only whitespace is stored as a single space.
          If NewValueSet.Clue.Trim = String.Empty Then
            NewValueSet.Clue = " "
          End If
          If IsDuplicate(NewValueSet) Then
            DuplicateCount += 1
          End If
          ValueSets.Add(NewValueSet)
          ValueSetIndex += 1
        Next
        If DuplicateCount > 0 Then
          IsDuplicates = True
        End If
      Finally
      End Try
    End Sub
    ''' <summary>
    ''' Two sets match only when both the joined choice text and the clue are equal. The same word
    ''' with a different clue, or with its choices shuffled into another order, is not a duplicate.
    ''' </summary>
    Private Function IsDuplicate(ByVal valueSet As MultipleChoiceValueSet) As Boolean
      Dim K As Integer
      For K = 0 To ValueSets.Count - 1
        If ValueSets.Item(K).Choices = valueSet.Choices Then
          If ValueSets.Item(K).Clue = valueSet.Clue Then
            Return True
          End If
        End If
      Next
      Return False
    End Function
    ''' <summary>
    ''' Replaces the activity's items with one exercise per value set and passes K as the exercise
    ''' index, so numbering follows ValueSets order. It must run before CreateStructure and
    ''' RefreshStructure, which work on these items.
    ''' </summary>
    Public Sub CreateExercises()
      Dim NewExercise As MultipleChoiceExercise = Nothing
      Items.Clear()
      Try
        For K As Integer = 0 To ValueSets.Count - 1
          NewExercise = New MultipleChoiceExercise(ValueSets(K))
          NewExercise.ExerciseIndex = K
          Items.Add(NewExercise)
        Next
      Finally
      End Try
    End Sub
    Public Sub CreateStructure()
      For Each item As ActivityItem In Items
        item.CreateStructure()
      Next
    End Sub
    ''' <summary>
    ''' Two passes: every exercise first gets its fonts, colors, answer-line settings and number,
    ''' and only then are dimensions calculated. Each item is cast to MultipleChoiceExercise, so
    ''' Items must hold the exercises CreateExercises made.
    ''' </summary>
    Public Sub RefreshStructure()
      For Each item As MultipleChoiceExercise In Items
        item.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, _
                                    Appearance.MyKeyColor, Appearance.MyAnswerLineColor, _
                                    Appearance.MyAnswerLineWidth, _
                                    Appearance.MyAnswerLineVisibility, CluesFont, _
                                    CluesColor, Appearance.MyAnswerLineDashStyle)
        item.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
      Next
      For Each item As MultipleChoiceExercise In Items
        item.CalculateDimensions()
      Next
    End Sub
#Region "Override Text Format"
    ''' <summary>
    ''' M is the widest answer label over all items, and N is the width left for the question text.
    ''' For example, with an item column width of 400 and M = 30, one column gives 400 - 30 - 4 = 366.
    ''' Two columns give 400 - 30 - 12 = 358.
    ''' </summary>
    Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)
      Dim M As Integer, N As Integer
      For Each item As MultipleChoiceExercise In Items
        ' M starts at 0, so with no items N is simply the column width less the fixed margins.
        If item.AcquireAnswerLabelWidth() > M Then
          M = item.AcquireAnswerLabelWidth()
        End If
      Next
      If Appearance.Columns = "1" Then
        N = columnWidth - M - 4
      Else
        N = columnWidth - M - 4 - 8
      End If
      For Each Item As MultipleChoiceExercise In Items
        Item.RecalculateDimensions(N, M)
      Next
    End Sub
    ''' <summary>
    ''' Going through the CluesFont property also refreshes EditCluesFont. The change is then passed
    ''' on to the base class.
    ''' </summary>
    Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newFont As System.Drawing.Font)
      If applyChangeTo.Clues Then
        Me.CluesFont = newFont
      End If
      MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
    End Sub
    ''' <summary>
    ''' Clue color follows the same Clues flag, and the change is then passed on to the base class.
    ''' </summary>
    Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newColor As System.Drawing.Color)
      If applyChangeTo.Clues Then
        Me.CluesColor = newColor
      End If
      MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
    End Sub
    ''' <summary>
    ''' Only the clues font row is handled here, and every other property id goes to the base class.
    ''' For the font row the result is True only when the dialog was confirmed.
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
    ''' The dialog works on a copy, so cancelling leaves CluesFont untouched. On OK a second copy is
    ''' stored, so the kept font is separate from the instance the dialog holds when the Using block
    ''' disposes it. The color option is hidden because clue color is a separate property.
    ''' </summary>
    Private Function EditMyCluesFont() As Boolean
      Using FontDialog As New FormFontDialog()
        FontDialog.HideColorOption = True
        FontDialog.MyFont = DirectCast(Me.CluesFont.Clone(), Font)
        Dim Result As DialogResult = FontDialog.ShowDialog()
        If Result = Windows.Forms.DialogResult.OK Then
          Me.CluesFont = DirectCast(FontDialog.MyFont.Clone(), Font)
          Return True
        Else
          Return False
        End If
      End Using
    End Function
#End Region
#Region "XML"
    ''' <summary>
    ''' Writes one element named after ElementName: the General properties, then a ValueSets element
    ''' wrapping each value set's own XML, then the base class content, and finally closes the
    ''' element. ReadElement reads these parts back in the same order.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As Xml.XmlTextWriter) As _
                                           Xml.XmlTextWriter
      If writer Is Nothing Then
        Throw New ArgumentNullException("writer")
      End If
      writer.WriteStartElement(ElementName, "http://www.zallalor.com")
      writer = XmlUtilities.WriteProperties(writer, Me, "General")
      writer.WriteStartElement("ValueSets", "http://www.zallalor.com")
      For Each item As MultipleChoiceValueSet In ValueSets
        writer = item.WriteXml(writer)
      Next
      writer.WriteEndElement()
      writer = MyBase.WriteElement(writer)
      writer.WriteEndElement()
      Return writer
    End Function
    Public Overrides Function WriteOptions(ByVal writer As Xml.XmlTextWriter) As _
                                           Xml.XmlTextWriter
      If writer Is Nothing Then
        Throw New ArgumentNullException("writer")
      End If
      writer = XmlUtilities.WriteProperties(writer, Me, "General")
      writer = MyBase.WriteOptions(writer)
      Return writer
    End Function
    ''' <summary>
    ''' Reads the General properties, then the value sets, then the base content, and a Nothing
    ''' iterator leaves the activity unchanged. Loading ValueSets here is what lets SetupAfterOpen
    ''' rebuild exercises without calling GenerateNewData.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As Xml.XPath.XPathNodeIterator)
      If myIterator IsNot Nothing Then
        XmlUtilities.ReadProperties(myIterator, Me, "General")
        ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.MultipleChoiceValueSet")
        MyBase.ReadElement(myIterator)
      End If
    End Sub
    Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
      If myIterator IsNot Nothing Then
        XmlUtilities.ReadProperties(myIterator, Me, "General")
        MyBase.ReadOptions(myIterator)
      End If
    End Sub
#End Region
#Region "Clone"
    ''' <summary>
    ''' MemberwiseClone copies field references, so the clone would share the value-set collection
    ''' with this activity. Giving it the result of ValueSets.Clone keeps adding or removing sets on
    ''' one from affecting the other. Fields such as the random generator and the clue font remain
    ''' shared references, and CloneBase then handles the base class part.
    ''' </summary>
    Public Overrides Function Clone() As Object
      Dim WorkItem As MultipleChoice = DirectCast(Me.MemberwiseClone(), MultipleChoice)
      WorkItem._valueSets = DirectCast(Me.ValueSets.Clone(), _
                            MyCollections.TCollection(Of MultipleChoiceValueSet))
      WorkItem = DirectCast(CloneBase(WorkItem), MultipleChoice)
      Return WorkItem
    End Function
#End Region
  End Class
End Namespace
