Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Structures

Namespace Wordlists
    ''' <summary>
    ''' Base of the activities made from a word list. It keeps the word pool and its file, hands
    ''' out the words of a generation (GetActiveWords), and adds the clues bank and the unplaced
    ''' words warning of the puzzles.
    ''' </summary>
    Public MustInherit Class WordlistActivity
        Inherits Activity

#Region " Word List "

        Private _wordPool As New TCollection(Of WordItem)
        ''' <summary>
        ''' The active words of the word list the activity draws from.
        ''' </summary>
        <Browsable(False)> _
        Public Property WordPool() As TCollection(Of WordItem)
            Get
                Return _wordPool
            End Get
            Set(ByVal value As TCollection(Of WordItem))
                If value Is Nothing Then value = New TCollection(Of WordItem)
                _wordPool = value
            End Set
        End Property

        Private _filePath As String = String.Empty
        ''' <summary>
        ''' The word list file the pool came from; empty for the default or an edited list.
        ''' </summary>
        <Browsable(False)> _
        Public Property FilePath() As String
            Get
                Return _filePath
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                _filePath = value
            End Set
        End Property

        Private _wordListEditor As String = String.Empty
        ''' <summary>
        ''' Grid row that opens the word list editor; the text itself means nothing.
        ''' </summary>
        <Browsable(False), TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric))> _
        Public Property WordListEditor() As String
            Get
                Return _wordListEditor
            End Get
            Set(ByVal value As String)
                _wordListEditor = String.Empty
            End Set
        End Property

#End Region

#Region " Clues Bank "

        Private _cluesBank As New DocData.CluesBank
        <Browsable(False)> _
        Public Property CluesBank() As DocData.CluesBank
            Get
                Return _cluesBank
            End Get
            Set(ByVal value As DocData.CluesBank)
                _cluesBank = value
            End Set
        End Property

        Private _cluesBankClues As New TCollection(Of String)
        ''' <summary>
        ''' Clues for the clues bank, filled when the activity generates.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property CluesBankClues() As TCollection(Of String)
            Get
                Return _cluesBankClues
            End Get
        End Property

        Private _hasCluesBank As Boolean
        <Browsable(False)> _
        Public Property HasCluesBank() As Boolean
            Get
                Return _hasCluesBank
            End Get
            Set(ByVal value As Boolean)
                _hasCluesBank = value
            End Set
        End Property

        Private _hasCrosswordCluesBank As Boolean
        ''' <summary>
        ''' True for the crossword, which lists its clues in its own Across and Down bank.
        ''' </summary>
        <Browsable(False)> _
        Public Property HasCrosswordCluesBank() As Boolean
            Get
                Return _hasCrosswordCluesBank
            End Get
            Set(ByVal value As Boolean)
                _hasCrosswordCluesBank = value
            End Set
        End Property

#End Region

#Region " Unplaced Words "

        Private _unplacedWords As New TCollection(Of String)
        ''' <summary>
        ''' Words a puzzle could not place in its grid at the latest generation.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property UnplacedWords() As TCollection(Of String)
            Get
                Return _unplacedWords
            End Get
        End Property

        Private _isUnplacedWords As Boolean
        <Browsable(False)> _
        Public Property IsUnplacedWords() As Boolean
            Get
                Return _isUnplacedWords
            End Get
            Set(ByVal value As Boolean)
                _isUnplacedWords = value
            End Set
        End Property

        Private _showUnplacedWordWarning As Boolean = True
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property ShowUnplacedWordWarning() As Boolean
            Get
                Return _showUnplacedWordWarning
            End Get
            Set(ByVal value As Boolean)
                _showUnplacedWordWarning = value
            End Set
        End Property

        ''' <summary>
        ''' Takes the words a table could not place (strings) as the unplaced words.
        ''' </summary>
        Public Sub SetUnplacedWords(ByVal words As IEnumerable)
            UnplacedWords.Clear()
            If words IsNot Nothing Then
                For Each word As Object In words
                    UnplacedWords.Add(CStr(word))
                Next
            End If
            IsUnplacedWords = UnplacedWords.Count > 0
        End Sub

#End Region

#Region " Other Options "

        Private _hasVerticalLineSpacing As Boolean
        ''' <summary>
        ''' True for activities whose vertical spacing is a line spacing.
        ''' </summary>
        <Browsable(False)> _
        Public Property HasVerticalLineSpacing() As Boolean
            Get
                Return _hasVerticalLineSpacing
            End Get
            Set(ByVal value As Boolean)
                _hasVerticalLineSpacing = value
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' A new activity draws from the current word list file, or from the default list when
        ''' there is none.
        ''' </summary>
        Protected Sub New()
            MyBase.New()
            ActivityType = ActivityTypeEnumeration.Wordlists
            FilePath = FileUtilities.AcquireWordListFilePath()
            If FilePath <> String.Empty Then
                WordPool = WordListUtilities.GetWordPoolFromList(FilePath)
            End If
            If WordPool.Count = 0 Then
                FilePath = String.Empty
                WordPool = WordListUtilities.GetDefaultWordList()
            End If
        End Sub

#End Region

#Region " Words "

        ''' <summary>
        ''' The words of one generation: count copies of pool words, in pool order or shuffled.
        ''' When the pool holds fewer words, they are used again (the activity then reports
        ''' duplicates). Each copy keeps the word in OriginalWord, its position in Index and a
        ''' WordNumber counting from 1.
        ''' </summary>
        Public Function GetActiveWords(ByVal count As Integer, ByVal randomized As Boolean) As TCollection(Of WordItem)
            Dim pool As New List(Of WordItem)
            For Each item As WordItem In WordPool
                If item IsNot Nothing AndAlso item.IsActive AndAlso item.Word.Trim <> String.Empty Then pool.Add(item)
            Next
            If pool.Count = 0 Then pool.Add(WordListUtilities.GetSafetyWord())

            Dim words As New TCollection(Of WordItem)
            Dim order As TCollection(Of Integer) = Nothing
            For i As Integer = 0 To count - 1
                Dim position As Integer = i Mod pool.Count
                If randomized Then
                    ' A new shuffle for each pass through the pool, so every word is used once
                    ' before any word is used again.
                    If position = 0 Then order = Utilities.GetRandomizedIntegers(pool.Count)
                    position = order(position)
                End If
                Dim word As WordItem = DirectCast(pool(position).Clone, WordItem)
                word.OriginalWord = word.Word
                word.Index = i
                word.WordNumber = i + 1
                word.IsPlaced = False
                words.Add(word)
            Next
            Return words
        End Function

        ''' <summary>
        ''' Copies of the words with spaces, hyphens and punctuation taken out of Word, so a
        ''' phrase can fill a grid ("ice-cream" gives "icecream"). OriginalWord keeps the word as
        ''' written.
        ''' </summary>
        Public Shared Function PerformConcatenation(ByVal words As TCollection(Of WordItem)) As TCollection(Of WordItem)
            Dim result As New TCollection(Of WordItem)
            If words Is Nothing Then Return result
            For Each item As WordItem In words
                Dim word As WordItem = DirectCast(item.Clone, WordItem)
                If word.OriginalWord = String.Empty Then word.OriginalWord = word.Word
                Dim joined As New System.Text.StringBuilder
                For Each character As Char In word.Word
                    If Char.IsLetterOrDigit(character) Then joined.Append(character)
                Next
                ' A word of punctuation only is left as it is rather than emptied.
                If joined.Length > 0 Then word.Word = joined.ToString
                result.Add(word)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Concatenates the words for Concatenation; the other choices keep the words as written
        ''' (the grid fills or skips the gaps).
        ''' </summary>
        Public Shared Function PerformConcatenation(ByVal words As TCollection(Of WordItem), ByVal concatenate As ConcatenationEnumeration) As TCollection(Of WordItem)
            If concatenate = ConcatenationEnumeration.Concatenation Then Return PerformConcatenation(words)
            Dim result As New TCollection(Of WordItem)
            If words IsNot Nothing Then
                For Each item As WordItem In words
                    result.Add(DirectCast(item.Clone, WordItem))
                Next
            End If
            Return result
        End Function

        ''' <summary>
        ''' Height the instructions take at the given width, spacing included.
        ''' </summary>
        Public Shared Function GetInstructionsHeight(ByVal text As String, ByVal font As Font, ByVal width As Integer, ByVal spacing As Integer) As Integer
            If text Is Nothing OrElse text.Trim = String.Empty OrElse font Is Nothing Then Return 0
            Dim lines As ArrayList = Utilities.GetTextLines(text, width, font)
            Return lines.Count * FontUtilities.GetFontHeight(font) + spacing
        End Function

#End Region

#Region " Word List Editing "

        ''' <summary>
        ''' Opens the word list editor on the activity's list (its file while that is there, else
        ''' its pool). On OK the activity takes the edited list and generates again; the result
        ''' tells the document whether to apply the list to the other word list activities too.
        ''' </summary>
        Public Function EditWordList(ByVal allowAllDocOption As Boolean) As WordListFileInfoArg
            Dim result As New WordListFileInfoArg
            Using editor As New WordlistEditor()
                editor.WordPool = DirectCast(WordPool.Clone, TCollection(Of WordItem))
                editor.FilePath = FilePath
                editor.CheckBoxApplyToAllDocuments.Enabled = allowAllDocOption
                If editor.ShowDialog() = DialogResult.OK Then
                    result.IsEdited = True
                    result.WordPool = editor.WordPool
                    result.FilePath = editor.FilePath
                    result.ApplyToAllActivities = editor.CheckBoxApplyToAllActivities.Checked
                    result.ApplyToAllDocuments = allowAllDocOption AndAlso editor.CheckBoxApplyToAllDocuments.Checked
                    ApplyWordList(DirectCast(editor.WordPool.Clone, TCollection(Of WordItem)), editor.FilePath)
                Else
                    result.IsCanceled = True
                End If
            End Using
            Return result
        End Function

        ''' <summary>
        ''' Takes a new word pool and its file and generates the activity from it.
        ''' </summary>
        Public Sub ApplyWordList(ByVal newWordPool As TCollection(Of WordItem), ByVal newFilePath As String)
            WordPool = newWordPool
            FilePath = newFilePath
            ExerciseSetGenerate()
        End Sub

        Public Overrides Function EditElement1() As Boolean
            Return EditWordList(False).IsEdited
        End Function

#End Region

#Region " Property Grid "

        ''' <summary>
        ''' The Word List row, which opens the word list editor.
        ''' </summary>
        Protected Overrides Sub AppendSourceProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnumerator As PropertyEnumerator)
            Dim propEnumerator As PropertyEnumerator = propGrid.AppendProperty(categoryEnumerator, PropertyIdEnumeration.ButtonEditElement1, "Word List", Me, "WordListEditor", "")
            propEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnumerator.Property.Comment = "Opens the word list editor to select and edit the words of the activity."
        End Sub

        Friend Overrides Sub GetFinalProperties(ByVal propGrid As PropertyGrid)
            MyBase.GetFinalProperties(propGrid)
            If HasCluesBank Then CluesBank.GetProperties(propGrid)
        End Sub

#End Region

#Region " Generation and Layout "

        Protected Overrides Sub CreateBanks()
            CluesBank.Create(CluesBankClues)
            MyBase.CreateBanks()
        End Sub

        Public Overrides Sub SetupAfterOpen()
            If CluesBank.Clues.Count = 0 AndAlso CluesBankClues.Count > 0 Then CluesBank.Create(CluesBankClues)
            MyBase.SetupAfterOpen()
        End Sub

        Public Overrides Sub Refresh()
            CluesBank.NumberingDirection = Numbering.Direction
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub ShowWarnings()
            If IsUnplacedWords AndAlso ShowUnplacedWordWarning AndAlso UnplacedWords.Count > 0 Then
                Utilities.ShowWarningMessage(Name & ": these words could not be placed: " & String.Join(", ", New List(Of String)(UnplacedWords).ToArray) & ".")
            End If
            MyBase.ShowWarnings()
        End Sub

        ''' <summary>
        ''' The clues bank comes before the word bank.
        ''' </summary>
        Protected Overrides Sub AddBanksToDisplayElement(ByVal displayElement As DisplayElement)
            If HasCluesBank Then CluesBank.AddToDisplayElement(displayElement)
            MyBase.AddBanksToDisplayElement(displayElement)
        End Sub

#End Region

#Region " Global Format Changes and Editing "

        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
            If applyChangeTo.Clues Then CluesBank.ApplyFontChange(newFont)
            MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
        End Sub

        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
            If applyChangeTo.Clues Then CluesBank.ApplyColorChange(newColor)
            MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
        End Sub

        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            If propertyId = PropertyIdEnumeration.ButtonEditCluesFont Then
                Dim newFont As Font = EditFont(CluesBank.MyFont)
                If newFont Is Nothing Then Return False
                CluesBank.MyFont = newFont
                Return True
            End If
            Return MyBase.EditItem(propertyId)
        End Function

#End Region

#Region " XML "

        ''' <summary>
        ''' Writes the word pool and its file, the clues bank and its clues in a WordlistData
        ''' node, then the data every activity has.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement("WordlistData", "http://www.zallalor.com")
            writer.WriteElementString("WordListFile", "http://www.zallalor.com", FilePath)
            writer = WordPool.WriteXml(writer, "WordPool")
            writer = CluesBank.WriteXml(writer)
            writer = BankBase.WriteStringList(writer, "CluesBankClues", CluesBankClues)
            writer.WriteEndElement()
            Return MyBase.WriteElement(writer)
        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            Dim dataNode As XPathNodeIterator = AcquireDataNode(myIterator, "WordlistData")
            If dataNode IsNot Nothing Then
                Dim fileNode As XPathNodeIterator = AcquireDataNode(dataNode.Clone, "WordListFile")
                If fileNode IsNot Nothing Then FilePath = fileNode.Current.Value
                Dim pool As New TCollection(Of WordItem)
                pool.ReadXml(dataNode.Clone, "WordPool", "Wordlists.WordItem")
                If pool.Count > 0 Then WordPool = pool
                CluesBank.ReadXml(dataNode.Clone)
                BankBase.ReadStringList(dataNode.Clone, "CluesBankClues", CluesBankClues)
            End If
            MyBase.ReadElement(myIterator)
        End Sub

        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement("WordlistData", "http://www.zallalor.com")
            writer = CluesBank.WriteOptionsXml(writer)
            writer.WriteEndElement()
            Return MyBase.WriteOptions(writer)
        End Function

        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            Dim dataNode As XPathNodeIterator = AcquireDataNode(myIterator, "WordlistData")
            If dataNode IsNot Nothing Then CluesBank.ReadOptionsXml(dataNode.Clone)
            MyBase.ReadOptions(myIterator)
        End Sub

#End Region

#Region " Cloning "

        ''' <summary>
        ''' Completes a memberwise copy of a word list activity: the copy gets its own clues bank
        ''' and word collections, then the parts every activity has.
        ''' </summary>
        Public Overloads Shared Function CloneBase(ByVal clonedObject As WordlistActivity) As Object
            If clonedObject Is Nothing Then Return Nothing
            clonedObject._cluesBank = DirectCast(clonedObject.CluesBank.Clone, DocData.CluesBank)
            clonedObject._cluesBankClues = New TCollection(Of String)(New List(Of String)(clonedObject.CluesBankClues))
            clonedObject._unplacedWords = New TCollection(Of String)(New List(Of String)(clonedObject.UnplacedWords))
            clonedObject._wordPool = DirectCast(clonedObject.WordPool.Clone, TCollection(Of WordItem))
            Return Activity.CloneBase(clonedObject)
        End Function

        Public Overrides Function Clone() As Object
            Return CloneBase(DirectCast(MemberwiseClone(), WordlistActivity))
        End Function

#End Region

    End Class
End Namespace
