Imports System.ComponentModel
Imports System.Globalization
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Properties.TypeConverters

Namespace TextActivities
    ''' <summary>
    ''' Missing letters in a text. Letters are taken out of every Increment-th word of the passage
    ''' (the vowels, the consonants, custom letter groups, a fixed number or a random share of the
    ''' letters) and each leaves a blank on an answer line. The key shows the letters on the lines.
    ''' The places of the missing letters are saved, so a reopened worksheet keeps its blanks.
    ''' </summary>
    Public Class MissingLetters
        Inherits TextPassageActivity

        Private _letters As MissingLettersEnumeration = MissingLettersEnumeration.Vowels
        Private _custom As String = "ei,ai,ea"
        Private _increment As Integer = 1
        Private _missingPositions As String = String.Empty

#Region " Properties "

        <Browsable(True), TypeConverter(GetType(ConverterGeneric))>
        <Editor(GetType(EditorMissingLetters), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property Letters() As MissingLettersEnumeration
            Get
                Return _letters
            End Get
            Set(ByVal value As MissingLettersEnumeration)
                _letters = value
            End Set
        End Property

        ''' <summary>
        ''' Letters and letter groups, separated by commas, taken out when Letters is Custom.
        ''' </summary>
        <Browsable(True)>
        Public Property Custom() As String
            Get
                Return _custom
            End Get
            Set(ByVal value As String)
                _custom = value
            End Set
        End Property

        ''' <summary>
        ''' 1 takes letters out of every word, 2 out of every second word. The validator keeps it
        ''' within 1 to 10.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)>
        Public Property Increment() As Integer
            Get
                Return _increment
            End Get
            Set(ByVal value As Integer)
                _increment = value
            End Set
        End Property

        ''' <summary>
        ''' Positions in the passage of the letters taken out ("3,7,12"); not shown in the grid.
        ''' </summary>
        <Browsable(True)>
        Public Property MissingPositions() As String
            Get
                Return _missingPositions
            End Get
            Set(ByVal value As String)
                _missingPositions = If(value, String.Empty)
            End Set
        End Property

#End Region

#Region " Category Properties "

        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim e As PropertyEnumerator
            Dim myEnum As PropertyEnumerator = GetInitialProperties(propGrid)

            e = propGrid.AppendProperty(myEnum, 1, "Letters", Me, "Letters", "")
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "Specify which letters to hide."
            e = propGrid.AppendProperty(myEnum, 1, "Custom", Me, "Custom", "")
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "Determine the letters and letter combinations to hide when Custom is selected in the Letters list. Separate the letters and letter combinations with commas."
            e = propGrid.AppendProperty(myEnum, 4, "Increment", Me, "Increment", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "Determine which words lose letters. For example, 1 = every word, 2 = every second word, etc. Valid values: 1 to 10"

            GetFinalProperties(propGrid)
        End Sub

#End Region

        Public Sub New()
            ElementName = "TextActivities.MissingLetters"
            Name = "Missing Letters in Text"

            Appearance.HasAnswerLines = True

            Instructions.MyText = "There are letters missing in the words of the text below. Read the text and write the missing letters on the blank lines."
        End Sub

#Region " Exercise Set Generate Update "

        ''' <summary>
        ''' The texts are made again from the passage and the saved positions, without choosing new
        ''' letters.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            BuildTexts()
            MyBase.SetupAfterOpen()
        End Sub

#End Region

#Region " Content Generation "

        ''' <summary>
        ''' Chooses the letters to take out of the passage and makes the texts.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Dim text As String = RichTextUtilities.ProcessText(MyRtfText).Text
            Dim positions As New List(Of Integer)
            ' As in Dictation, the first word counts as 1, so with Increment 3 the third, sixth
            ' and ninth words lose letters.
            Dim wordCount As Integer
            For Each word As TextWord In TextWords.FindWords(text)
                wordCount += 1
                If wordCount >= Increment Then
                    positions.AddRange(ChooseLetters(text, word))
                    wordCount = 0
                End If
            Next
            positions.Sort()
            MissingPositions = TextWords.JoinNumbers(positions)
            BuildTexts()
        End Sub

        ''' <summary>
        ''' Positions in the text of the letters of one word that are taken out.
        ''' </summary>
        Private Function ChooseLetters(ByVal text As String, ByVal word As TextWord) As List(Of Integer)
            Dim chosen As New List(Of Integer)
            Dim wordText As String = text.Substring(word.Start, word.Length).ToLower(CultureInfo.CurrentCulture)

            Select Case Letters
                Case MissingLettersEnumeration.Vowels, MissingLettersEnumeration.Consonants
                    For i As Integer = 0 To wordText.Length - 1
                        If Not Char.IsLetter(wordText(i)) Then Continue For
                        ' "y" counts as a consonant, as in the word-list activity.
                        Dim isVowel As Boolean = "aeiou".IndexOf(wordText(i)) >= 0
                        If isVowel = (Letters = MissingLettersEnumeration.Vowels) Then chosen.Add(word.Start + i)
                    Next

                Case MissingLettersEnumeration.Custom
                    ' Groups are taken in list order; a letter already taken is not taken again.
                    For Each part As String In Split(Custom, ",")
                        Dim group As String = Trim(part).ToLower(CultureInfo.CurrentCulture)
                        If group = String.Empty Then Continue For
                        Dim found As Integer = wordText.IndexOf(group, StringComparison.Ordinal)
                        Do While found >= 0
                            For i As Integer = found To found + group.Length - 1
                                If Not chosen.Contains(word.Start + i) Then chosen.Add(word.Start + i)
                            Next
                            found = wordText.IndexOf(group, found + group.Length, StringComparison.Ordinal)
                        Loop
                    Next

                Case Else
                    ' Random takes 60% of the letters, One to Six that many; at least one letter
                    ' of each word stays, so a one-letter word keeps its letter.
                    Dim letterIndexes As New List(Of Integer)
                    For i As Integer = 0 To wordText.Length - 1
                        If Char.IsLetter(wordText(i)) Then letterIndexes.Add(word.Start + i)
                    Next
                    Dim limit As Integer
                    If Letters = MissingLettersEnumeration.Random Then
                        limit = CType(letterIndexes.Count * 0.6, Integer)
                    Else
                        limit = TextUtilities.MissingLettersFromEnumeration(Letters)
                    End If
                    If limit >= letterIndexes.Count Then limit = letterIndexes.Count - 1
                    Dim order As MyCollections.TCollection(Of Integer) = Utilities.GetRandomizedIntegers(letterIndexes.Count)
                    For k As Integer = 0 To limit - 1
                        chosen.Add(letterIndexes(order(k)))
                    Next
            End Select

            Return chosen
        End Function

        ''' <summary>
        ''' The missing letters become key characters on an answer line: blank on the worksheet,
        ''' in the key colour on the key.
        ''' </summary>
        Private Sub BuildTexts()
            Dim worksheet As RichText = RichTextUtilities.ProcessText(MyRtfText)
            For Each position As Integer In TextWords.SplitNumbers(MissingPositions)
                If position >= 0 AndAlso position < worksheet.Characters.Count Then
                    Dim character As RichTextCharacter = worksheet.Characters(position)
                    character.KeyCharacter = True
                    character.Underscore = True
                End If
            Next
            TextWorksheet = worksheet
            TextAnswerKey = DirectCast(worksheet.Clone, RichText)
        End Sub

#End Region

    End Class
End Namespace
