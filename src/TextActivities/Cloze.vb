Imports System.ComponentModel
Imports System.Globalization
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Structures

Namespace TextActivities
    ''' <summary>
    ''' Cloze exercise. Words of the passage become blanks on answer lines, with an optional gap
    ''' number, and go into the word bank. Generating blanks every Increment-th word that has at
    ''' least MinimumWordLength letters, and every word marked in the text with the mark character
    ''' (e.g. "#river"); the cloze editor lets the user pick the words by hand. The numbers of the
    ''' blanked words are saved, so a reopened worksheet keeps its blanks.
    ''' </summary>
    Public Class Cloze
        Inherits TextPassageActivity

        ''' <summary>The colour that ProcessTextForCloze turns into blanks (as in Dictation).</summary>
        Private Shared ReadOnly ClozeColor As Color = Color.FromArgb(209, 9, 19)

#Region " Properties "

        <Browsable(True), PropertyValueDisplayedAs("", "")>
        Public Property ShowNumbering() As Boolean = True

        ''' <summary>
        ''' How often a word is blanked: 1 every word, 5 every fifth word. The validator keeps it
        ''' within 1 to 10.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)>
        Public Property Increment() As Integer = 5

        ''' <summary>
        ''' A word shorter than this is passed over by the increment; the next long enough word is
        ''' blanked instead. The validator keeps it within 1 to 15.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 15)>
        Public Property MinimumWordLength() As Integer = 4

        ''' <summary>
        ''' Passed to ProcessTextForCloze as the answer line length. The validator keeps it within 1
        ''' to 15.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 15)>
        Public Property LineLength() As Integer = 10

        ''' <summary>
        ''' Put before a word in the text, it makes the word a blank; it is not printed. Taken from
        ''' the cloze editor settings when the activity is made, and saved with it.
        ''' </summary>
        <Browsable(True)>
        Public Property MarkCharacter() As String = "#"

        ''' <summary>
        ''' Numbers (0-based, in text order) of the words that are blanks ("3,9,14"); not shown in
        ''' the grid.
        ''' </summary>
        <Browsable(True)>
        Public Property ClozeWords() As String = String.Empty

        Private _clozeEditor As String = String.Empty
        ''' <summary>
        ''' Grid row that opens the cloze editor; the text itself means nothing.
        ''' </summary>
        <Browsable(False), TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric))>
        Public Property ClozeEditor() As String
            Get
                Return _clozeEditor
            End Get
            Set(ByVal value As String)
                _clozeEditor = String.Empty
            End Set
        End Property

#End Region

#Region " Category Properties "

        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim e As PropertyEnumerator
            Dim myEnum As PropertyEnumerator = GetInitialProperties(propGrid)

            e = propGrid.AppendProperty(myEnum, PropertyIdEnumeration.ButtonEditElement2, "Cloze Editor", Me, "ClozeEditor", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            e.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            e.Property.ImageIndex = 0
            e.Property.Comment = "Opens the cloze editor to pick the words that become blanks."
            e = propGrid.AppendProperty(myEnum, 2, "Show Numbering", Me, "ShowNumbering", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            e.Property.Value.Look = New PropertyCheckboxLook
            e.Property.Tag = PropertyTagEnumeration.ActivityUpdate
            e.Property.Comment = "Determine whether the missing words are numbered."
            e = propGrid.AppendProperty(myEnum, 4, "Increment", Me, "Increment", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "Determine the frequency of words removed. For example, 1 = every word, 5 = every fifth word, etc. Valid values: 1 to 10"
            e = propGrid.AppendProperty(myEnum, 4, "Minimum Word Length", Me, "MinimumWordLength", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "Set the number of letters a word needs to be removed. Valid values: 1 to 15"
            e = propGrid.AppendProperty(myEnum, 4, "Answer Line Length", Me, "LineLength", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            e.Property.Tag = PropertyTagEnumeration.ActivityUpdate
            e.Property.Comment = "Set the minimum length of the answer lines based on character width and font size. To automatically set lines relative to word length set to smallest value. Valid range: 1 to 15"
            GetFinalProperties(propGrid)
        End Sub

#End Region

        Public Sub New()
            ElementName = "TextActivities.Cloze"
            Name = "Cloze"
            HasWordBank = True

            Appearance.HasAnswerLines = True

            Instructions.MyText = "Some words are missing from the text below. Read the text, then fill in each blank with the word that fits best. Use the words in the word bank."

            WordBank.Numbering = AnswerBankNumberingEnumeration.None

            Dim settings As ClozeEditorSettings = FormWorkspace.AppSettings.ClozeEditorSettings
            If settings IsNot Nothing AndAlso Not String.IsNullOrEmpty(settings.SpecialProcessingCharacter) Then MarkCharacter = settings.SpecialProcessingCharacter
        End Sub

#Region " Exercise Set Generate Update "

        ''' <summary>
        ''' The texts are made from the passage and the saved blanks, without picking new words.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            BuildTexts()
            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' Numbering and answer line length change the texts, not the blanks.
        ''' </summary>
        Public Overrides Sub ExerciseSetUpdate()
            BuildTexts()
            MyBase.ExerciseSetUpdate()
        End Sub

#End Region

#Region " Content Generation "

        ''' <summary>
        ''' Picks the blanks (marked words and the increment) and makes the texts and word bank.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Using box As New RichTextBox
                Dim marked As New List(Of Integer)
                Dim words As List(Of String) = AcquireWordTexts(box, LoadPassage(box, marked))
                ClozeWords = TextWords.JoinNumbers(PickWords(words, marked, Increment, MinimumWordLength, String.Empty))
            End Using
            BuildTexts()
        End Sub

        ''' <summary>
        ''' The blanks: the marked words, the words of specificWords (a comma-separated list, any
        ''' case), and every increment-th word (0 for none) of at least minimumLength characters.
        ''' The numbers come back in text order.
        ''' </summary>
        Friend Shared Function PickWords(ByVal words As List(Of String), ByVal marked As IEnumerable(Of Integer), ByVal increment As Integer, ByVal minimumLength As Integer, ByVal specificWords As String) As List(Of Integer)
            Dim picked As New SortedSet(Of Integer)(marked)
            Dim specific As New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
            For Each part As String In Split(If(specificWords, String.Empty), ",")
                If Trim(part) <> String.Empty Then specific.Add(Trim(part))
            Next

            ' As in Dictation, the first word counts as 1, so with increment 5 the fifth word is
            ' the first one tried.
            Dim wordCount As Integer
            For i As Integer = 0 To words.Count - 1
                wordCount += 1
                If specific.Contains(words(i)) Then picked.Add(i)
                If increment > 0 AndAlso wordCount >= increment AndAlso words(i).Length >= minimumLength Then
                    picked.Add(i)
                    wordCount = 0
                End If
            Next
            Return New List(Of Integer)(picked)
        End Function

        ''' <summary>
        ''' Puts the passage into the box with the mark characters taken out, and returns its
        ''' words. The numbers of the words that carried a mark go into marked (when given).
        ''' </summary>
        Friend Function LoadPassage(ByVal box As RichTextBox, ByVal marked As List(Of Integer)) As List(Of TextWord)
            Try
                box.Rtf = MyRtfText
            Catch ex As ArgumentException
                box.Text = MyText
            End Try

            ' From the end, so the places still to be looked at do not move; the marks already
            ' taken out move back by the length of the mark.
            Dim markStarts As New List(Of Integer)
            If Not String.IsNullOrEmpty(MarkCharacter) Then
                Dim text As String = box.Text
                Dim position As Integer = text.LastIndexOf(MarkCharacter, StringComparison.Ordinal)
                Do While position >= 0
                    Dim after As Integer = position + MarkCharacter.Length
                    If after < text.Length AndAlso Char.IsLetterOrDigit(text(after)) Then
                        box.Select(position, MarkCharacter.Length)
                        box.SelectedText = String.Empty
                        For k As Integer = 0 To markStarts.Count - 1
                            markStarts(k) -= MarkCharacter.Length
                        Next
                        markStarts.Add(position)
                    End If
                    If position = 0 Then Exit Do
                    position = text.LastIndexOf(MarkCharacter, position - 1, StringComparison.Ordinal)
                Loop
            End If

            Dim words As List(Of TextWord) = TextWords.FindWords(box.Text)
            If marked IsNot Nothing Then
                For i As Integer = 0 To words.Count - 1
                    If markStarts.Contains(words(i).Start) Then marked.Add(i)
                Next
            End If
            Return words
        End Function

        Private Shared Function AcquireWordTexts(ByVal box As RichTextBox, ByVal words As List(Of TextWord)) As List(Of String)
            Dim text As String = box.Text
            Dim result As New List(Of String)
            For Each word As TextWord In words
                result.Add(text.Substring(word.Start, word.Length))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Marks each blank in the cloze colour, after its number in brackets, fills the word bank
        ''' in text order and makes the texts. From the last blank to the first, so the places of
        ''' the others do not move.
        ''' </summary>
        Private Sub BuildTexts()
            Using box As New RichTextBox
                Dim words As List(Of TextWord) = LoadPassage(box, Nothing)
                Dim wordTexts As List(Of String) = AcquireWordTexts(box, words)
                Dim picked As New List(Of Integer)
                For Each number As Integer In TextWords.SplitNumbers(ClozeWords)
                    If number >= 0 AndAlso number < words.Count AndAlso Not picked.Contains(number) Then picked.Add(number)
                Next
                picked.Sort()

                WordBankWords.Clear()
                For Each number As Integer In picked
                    WordBankWords.Add(wordTexts(number))
                Next

                For k As Integer = picked.Count - 1 To 0 Step -1
                    Dim word As TextWord = words(picked(k))
                    Dim marker As String = String.Empty
                    If ShowNumbering Then marker = "[" & (k + 1).ToString(CultureInfo.InvariantCulture) & "]"
                    box.Select(word.Start, word.Length)
                    box.SelectedText = marker & wordTexts(picked(k))
                    box.Select(word.Start + marker.Length, word.Length)
                    box.SelectionColor = ClozeColor
                Next

                TextWorksheet = RichTextUtilities.ProcessTextForCloze(box.Rtf, Appearance.MyFont, Appearance.AllowFontOverride, Appearance.AllowFontSizeOverride, Appearance.AllowFontStyleOverride, LineLength)
                TextAnswerKey = DirectCast(TextWorksheet.Clone, RichText)
            End Using
        End Sub

#End Region

#Region " Cloze Editor "

        ''' <summary>
        ''' Opens the cloze editor on the passage. On OK the picked words become the blanks.
        ''' </summary>
        Public Overrides Function EditElement2() As Boolean
            Using editor As New FormClozeEditor(Me)
                If editor.ShowDialog() <> DialogResult.OK Then Return False
                ClozeWords = TextWords.JoinNumbers(editor.PickedWords)
                ShowNumbering = editor.Numbered
            End Using
            BuildTexts()
            CreateBanks()
            Refresh()
            Return True
        End Function

#End Region

        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
            If applyChangeTo.WordBanks Then WordBank.MyFont = newFont
            MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
        End Sub

        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
            If applyChangeTo.WordBanks Then WordBank.MyColor = newColor
            MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
        End Sub

    End Class
End Namespace
