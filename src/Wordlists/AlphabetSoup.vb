' Builds an alphabet-soup word puzzle in which each chosen word is padded with random letters into
' a line of fixed length, with one letter of the word aligned to the same column in every line.
' ExerciseSetGenerate runs the steps in order: pick words, pad them into lines, create items and
' the word and clue banks, then build the table. SetupAfterOpen instead reuses the words restored
' from XML and only rebuilds the items and the table. m_activeWords is the shared state every step
' reads, and MyTable is sized and styled from the activity's settings when AddToDisplayColumn lays
' it out. XML read and write persist the settings together with the active words.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace Wordlists

Public Class AlphabetSoup
    Inherits WordlistActivity
    ''' <summary>
    ''' Working list of puzzle words. GenerateNewData or ReadElement fills it, PrepareWordItems
    ''' rewrites its entries in place, and CreateItems, BuildTable and WriteElement read it.
    ''' </summary>
    Private m_activeWords As New TCollection(Of WordItem)
    ''' <summary>
    ''' Puzzle grid built from m_activeWords. Clone gives each copy its own clone of it.
    ''' </summary>
    Public Property MyTable As New AlphabetSoupTable
    ''' <summary>
    ''' PrepareWordItems applies this case to both the padded line and the word. Uppercase is the
    ''' starting value.
    ''' </summary>
    <Browsable(True), PropertyValueDisplayedAs("Lowercase", "Uppercase", "Original Case")> Public Property TextCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
    <Browsable(True), PropertyValueDisplayedAs("Capsules", "Lines")> Public Property KeyStyle As KeyStyleEnumeration = KeyStyleEnumeration.Capsules
    ''' <summary>
    ''' The grid validator limits this to 1 to 10. RefreshTable passes it on as the width of the key
    ''' lines or capsules.
    ''' </summary>
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> Public Property KeylineWidth As Integer
    ''' <summary>
    ''' Holds the value for the color used to display the key lines.
    ''' </summary>
    ''' <remarks>Backing field.</remarks>
    Private _keyLineColor As Color = Color.Red
    ''' <summary>
    ''' The color used to display the key lines.
    ''' </summary>
    <Browsable(True), Editor(GetType(Properties.Editors.EditorColor), GetType(Drawing.Design.UITypeEditor)), ForceEditor()> _
    Public Property KeyLineColor() As Color
        Get
            Return _keyLineColor
        End Get
        Set(ByVal value As Color)
            _keyLineColor = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the value for the color used to display the grid lines.
    ''' </summary>
    ''' <remarks>Backing field.</remarks>
    Private _gridLineColor As Color = Color.Gray
    ''' <summary>
    ''' The color used to display the grid lines.
    ''' </summary>
    <Browsable(True), Editor(GetType(Properties.Editors.EditorColor), GetType(Drawing.Design.UITypeEditor)), ForceEditor()> _
    Public Property GridLineColor() As Color
        Get
            Return _gridLineColor
        End Get
        Set(ByVal value As Color)
            _gridLineColor = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the value for line width to be used when displaying the grid lines.
    ''' </summary>
    ''' <remarks>Backing field.</remarks>
    Private _gridLineWidth As Integer = 1
    ''' <summary>
    ''' Determines the line width to be used when displaying the grid lines.
    ''' </summary>
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
    Public Property GridLineWidth() As Integer
        Get
            Return _gridLineWidth
        End Get
        Set(ByVal value As Integer)
            _gridLineWidth = value
        End Set
    End Property
    Public Property BadWordOptions As New BadWordCheckProperties
#Region " Available Properties and Property Page "
    ''' <summary>
    ''' Places this activity's settings between the shared initial and final properties. Word count,
    ''' order and text case are tagged ActivityGenerate and are used while words are picked and
    ''' padded. The key and grid settings are tagged DocumentRefresh and reach only RefreshTable.
    ''' </summary>
    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim currentPropertyEnumerator As PropertyEnumerator = GetInitialProperties(propGrid)
        Dim lastPropertyEnumerator As PropertyEnumerator = Nothing

        lastPropertyEnumerator = propGrid.AppendProperty(currentPropertyEnumerator, 4, "Number of Words", Me, "NumberOfQuestions", "")
        lastPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        lastPropertyEnumerator.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        lastPropertyEnumerator.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

        lastPropertyEnumerator = propGrid.AppendProperty(currentPropertyEnumerator, 2, "Randomized", Me, "Randomized", "")
        lastPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        lastPropertyEnumerator.Property.Value.Look = New PropertyCheckboxLook()
        lastPropertyEnumerator.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        lastPropertyEnumerator.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

        lastPropertyEnumerator = propGrid.AppendProperty(currentPropertyEnumerator, 3, "Text Case", Me, "TextCase", "")
        lastPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        lastPropertyEnumerator.Property.Value.Look = New PropertyRadioButtonLook()
        ' One row per displayed choice, so all three case options are visible at once.
        lastPropertyEnumerator.Property.HeightMultiplier = lastPropertyEnumerator.Property.Value.GetDisplayedValues.Length
        lastPropertyEnumerator.Property.Comment = "Specify the case the activity text is displayed in."
        lastPropertyEnumerator.Property.Tag = PropertyTagEnumeration.ActivityGenerate

        lastPropertyEnumerator = propGrid.AppendProperty(currentPropertyEnumerator, 3, "Key Style", Me, "KeyStyle", "")
        lastPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        lastPropertyEnumerator.Property.Value.Look = New PropertyRadioButtonLook()
        lastPropertyEnumerator.Property.HeightMultiplier = lastPropertyEnumerator.Property.Value.GetDisplayedValues.Length
        lastPropertyEnumerator.Property.Comment = "Specify the style of the markers used to identify the answers."
        lastPropertyEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh

        lastPropertyEnumerator = propGrid.AppendProperty(currentPropertyEnumerator, 1, "Key Line Color", Me, "KeyLineColor", "")
        lastPropertyEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        lastPropertyEnumerator.Property.Comment = "Specify the color used to display the key lines. Press the ellipsis button to display the color selection dialog."

        lastPropertyEnumerator = propGrid.AppendProperty(currentPropertyEnumerator, 4, "Key Line Width", Me, "KeylineWidth", "")
        lastPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        lastPropertyEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        lastPropertyEnumerator.Property.Comment = "Set the line width of the key lines or capsules."

        lastPropertyEnumerator = propGrid.AppendProperty(currentPropertyEnumerator, 1, "Grid Line Color", Me, "GridLineColor", "")
        lastPropertyEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        lastPropertyEnumerator.Property.Comment = "Specify the color used to display the grid lines. Press the ellipsis button to display the color selection dialog."

        lastPropertyEnumerator = propGrid.AppendProperty(currentPropertyEnumerator, 4, "Grid Line Width", Me, "GridLineWidth", "")
        lastPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
        lastPropertyEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        lastPropertyEnumerator.Property.Comment = "Set the width of the grid lines."

        ' Bad-word settings follow the activity's own settings and come before the final shared
        ' ones.
        BadWordOptions.GetProperties(propGrid)

        GetFinalProperties(propGrid)
    End Sub
#End Region
    ''' <summary>
    ''' A new instance starts with the word bank and clues bank enabled and visible. The clues bank
    ''' ignores the numbering direction.
    ''' </summary>
    Public Sub New()
        ElementName = "Wordlists.AlphabetSoup"
        Name = "Alphabet Soup"

        Me.Instructions.MyText = "Each line of the puzzle has one word hidden in a list of random letters. The blank space is a missing letter that belongs to that word. Decide what word is hidden in the letters and write in the space the missing letter. A word bank has been provided. Each word in the word bank appears somewhere in the puzzle."

        HasWordBank = True
        HasCluesBank = True
        HasSubNumbering = False

        CluesBank.Visible = True
        AnswerBank.Visible = True
        CluesBank.IgnoreNumberingDirection = True

    End Sub
    ''' <summary>
    ''' Each step consumes what the previous one left in m_activeWords. The table must be built
    ''' after PrepareWordItems has set ModifiedWord, and the base call comes last.
    ''' </summary>
    Public Overrides Sub ExerciseSetGenerate()
        GenerateNewData()
        PrepareWordItems()
        CreateItems()
        BuildTable()
        MyBase.ExerciseSetGenerate()
    End Sub
    ''' <summary>
    ''' After loading, m_activeWords already holds the words read by ReadElement, so no new words
    ''' are picked and no new random letters are drawn.
    ''' </summary>
    Public Overrides Sub SetupAfterOpen()
        CreateItems()
        BuildTable()
        MyBase.SetupAfterOpen()
    End Sub
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub
    Public Overrides Sub GenerateNewData()
        ' generate a new set of random data
        Dim activeWordsTemp As New TCollection(Of WordItem)
        ' Words come back in random or original order according to Randomized, then pass through
        ' PerformConcatenation before filtering.
        activeWordsTemp = GetActiveWords(NumberOfQuestions, Randomized)
        activeWordsTemp = PerformConcatenation(activeWordsTemp)
        Me.m_activeWords.Clear() ' m_activeWords always starts as an empty collection
        ' One-letter words are dropped, since the letter chosen as the blank would be the whole
        ' word.
        For i As Integer = 0 To activeWordsTemp.Count - 1
            ' only add words with more than 1 letter
            If activeWordsTemp(i).Word.Length > 1 Then Me.m_activeWords.Add(CType(activeWordsTemp(i).Clone, WordItem))
        Next
    End Sub
    ''' <summary>
    ''' Turns each word into a puzzle line of lineLength letters: random letters, then the word,
    ''' then more random letters. A randomly chosen letter of the word lands at index shortLength -
    ''' 1 of every line, so the blanks line up in one column.
    ''' </summary>
    Private Sub PrepareWordItems()
        ' decide short length of words (for the fake letters)
        Dim langScript As String = FormWorkspace.AppSettings.LangScript.ToString
        ' The letter pool is the configured script when it has more than ten characters, otherwise
        ' the Latin alphabet. Either way it is repeated four times, which lengthens the pool the
        ' random indices select from.
        If langScript.Length > 10 Then
            langScript = langScript + langScript + langScript + langScript
        Else
            langScript = "abcdefghijklmnopqrstuvwxyz" + "abcdefghijklmnopqrstuvwxyz" + _
             "abcdefghijklmnopqrstuvwxyz" + "abcdefghijklmnopqrstuvwxyz"
        End If
        Dim longLength As Integer
        Dim word As String = String.Empty

        For j As Integer = 0 To Me.m_activeWords.Count - 1
            word = Me.m_activeWords.Item(j).Word
            If word.Length > longLength Then longLength = word.Length
        Next

        ' The line length is sized so that a word of the longest length still fits whether its
        ' blank falls on its first or its last letter.
        Dim totLength As Integer = longLength * 2 - 1

        Dim lineLength As Integer
        If (totLength Mod 2) = 0 Then
            lineLength = totLength + 1
        Else
            lineLength = totLength
        End If

        ' Example: a longest word of 5 letters gives totLength 9, lineLength 9 and shortLength 9 \
        ' 2 + 1 = 5, so the blank sits at index 4, the middle of the line.
        Dim shortLength As Integer = lineLength \ 2 + 1

        Dim blank As Integer
        Dim rndChars As Integer
        Dim charCount As Integer, rndTotal As Integer

        Dim wordChars As String = String.Empty

        Dim preChars As String = String.Empty
        Dim postChars As String = String.Empty
        Dim currentWord As String = String.Empty

        For j As Integer = 0 To Me.m_activeWords.Count - 1
            word = Me.m_activeWords.Item(j).Word
            charCount = word.Length
            ' blank is a zero-based index into the word, from 0 to charCount - 1. rndChars counts
            ' the word's letters after the blank. charCount is then reused as the number of random
            ' letters placed before the word, chosen so that this count plus blank equals
            ' shortLength - 1.
            blank = Int(Rnd() * charCount)
            rndChars = (charCount - blank) - 1
            charCount = (shortLength - blank) - 1
            ' rndTotal fills the rest of the line. Example with lineLength 9, shortLength 5 and
            ' "cat" with blank 1: rndChars = 1, there are 3 letters before the word, and rndTotal
            ' = 9 - 5 - 1 = 3. The line is then 3 + 3 + 3 = 9 letters, and "a" lands at index 4.
            rndTotal = lineLength - shortLength - rndChars
            ' Letters are taken by reading Item(i) from a fresh randomized integer list, so each
            ' letter count must stay within that list's length.
            Dim randomizedOrderLines As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(langScript.Length - 1)
            preChars = String.Empty
            For i As Integer = 0 To charCount - 1
                preChars = preChars + langScript.Substring(randomizedOrderLines.Item(i), 1)
            Next
            randomizedOrderLines = Utilities.GetRandomizedIntegers(langScript.Length - 1)
            postChars = String.Empty
            For i As Integer = 0 To rndTotal - 1
                postChars = postChars + langScript.Substring(randomizedOrderLines.Item(i), 1)
            Next
            currentWord = preChars + word + postChars

            ' ModifiedWord holds the full padded line and Word holds the word alone, both in the
            ' chosen case. OriginalWord is left unchanged, and CreateItems uses it for the items
            ' and the word bank.
            Me.m_activeWords.Item(j).ModifiedWord = StringUtilities.ChangeTextCase(currentWord, TextCase)
            Me.m_activeWords.Item(j).Word = StringUtilities.ChangeTextCase(word, TextCase)
        Next
    End Sub
    Private Sub BuildTable()
        ' The table receives a cloned collection rather than m_activeWords itself. The warning
        ' flag is set here and is not cleared anywhere in this class.
        MyTable.Build(CType(m_activeWords.Clone, TCollection(Of WordItem)))
        If BadWordCheck() > 0 Then
            ShowBadWordWarning = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds Items, WordBankWords and CluesBankClues from scratch, with one entry per active
    ''' word in the same order. Index i therefore means the same word in all three lists and in
    ''' ExerciseIndex.
    ''' </summary>
    Private Sub CreateItems()
        Dim item As AlphabetSoupItem = Nothing
        Dim clue As String = " "
        Me.Items.Clear()
        WordBankWords.Clear()
        CluesBankClues.Clear()

        Try
            For i As Integer = 0 To m_activeWords.Count - 1
                Select Case CluesBank.ClueSets
                    Case Enumerations.ClueSetEnumeration.Clues1
                        clue = m_activeWords(i).Clue1
                    Case Enumerations.ClueSetEnumeration.Clues2
                        clue = m_activeWords(i).Clue2
                    Case Enumerations.ClueSetEnumeration.Clues3
                        clue = m_activeWords(i).Clue3
                End Select

                ' Empty or whitespace-only clues become a single space, the same value clue starts
                ' with.
                If clue.Trim = String.Empty Then clue = " "

                item = New AlphabetSoupItem(m_activeWords(i).OriginalWord, clue)
                item.ExerciseIndex = i
                Me.Items.Add(item)

                WordBankWords.Add(m_activeWords(i).OriginalWord)
                CluesBankClues.Add(clue)
            Next
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Counts bad words in the built table only when the bad-word option is active, and returns 0
    ''' otherwise. The result is always stored in BadWordCount, so turning the check off also resets
    ''' an earlier count.
    ''' </summary>
    Private Function BadWordCheck() As Integer
        Dim foundCount As Integer
        If Me.BadWordOptions.Active = True Then
            foundCount = MyTable.BadWordCheck()
        End If
        Me.BadWordCount = foundCount

        Return foundCount
    End Function
    ''' <summary>
    ''' Applies the current appearance and the key and grid settings to the table for the given
    ''' width. These are the settings tagged DocumentRefresh in GetProperties.
    ''' </summary>
    Public Sub RefreshTable(ByVal columnWidth As Integer)
        MyTable.Refresh(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, columnWidth, KeyStyle, KeylineWidth, GridLineColor, GridLineWidth, KeyLineColor)
    End Sub
    ''' <summary>
    ''' Builds one display element holding the instructions, then the table, then the clues and word
    ''' banks.
    ''' </summary>
    Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
        ' add the puzzle table to the display column
        Dim leftMargin As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
        Dim rightMargin As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth
        ' The border width is counted in both margins and is then subtracted twice more. Example:
        ' column width 500, padding 10 on each side and border 2 give margins of 12 and
        ' parentWidth 500 - 12 - 12 - 4 = 472.
        Dim parentWidth As Integer = column.Width - leftMargin - rightMargin - (Appearance.Border.LineWidth * 2)

        ' This must run before MyTable.Height is read below, because the table is refreshed for
        ' this width.
        RefreshTable(parentWidth)

        Dim element As DisplayElement = Nothing
        Dim stack As DisplayStack = Nothing
        Try
            element = New DisplayElement
            element.DataElementIndex = Me.Index
            element.DataSectionIndex = column.SectionIndex
            element.Width = column.Width
            element.BackgroundColor = Appearance.MyBackgroundColor
            element.Padding = Appearance.Padding
            element.Border = Appearance.Border

            stack = New DisplayStack(parentWidth, leftMargin)
            Instructions.AddToDisplayRow(stack, Me.Index, Numbering.MyFont, Numbering.MyColor)
            Me.MyTable.ElementIndex = Me.Index
            Me.MyTable.SectionIndex = column.SectionIndex
            ' The location is set before cloning, so the copy added to the stack carries the final
            ' position.
            Me.MyTable.SetLocationLeft(stack.CurrentLeft, stack.Width)
            Me.MyTable.SetLocationTop(stack.CurrentTop)
            stack.MyItems.Add(Me.MyTable.Clone)
            stack.CurrentTop += Me.MyTable.Height
            stack.Height += Me.MyTable.Height

            element.Height += stack.Height
            element.DisplayStacks.Add(stack)

            CluesBank.AddToDisplayElement(element)
            WordBank.AddToDisplayElement(element)

            ' By this point element.Height holds the stack height plus whatever the bank calls
            ' added. Padding and the border on both sides are added last, and that total goes to
            ' the column.
            element.Height += Appearance.Padding.Top + Appearance.Padding.Bottom + (Appearance.Border.LineWidth * 2)
            column.Height += element.Height
            column.Elements.Add(element)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Shows the bad-word options dialog. OK regenerates the whole exercise with newly drawn words
    ''' and letters, and any other result leaves it as it was. The function returns True either way.
    ''' </summary>
    Public Overrides Function EditBadWords() As Boolean
        Using form As New FormBadWordOptions
            Dim result As DialogResult = form.ShowDialog
            If result = Windows.Forms.DialogResult.OK Then
                ' refresh data
                ExerciseSetGenerate()
            End If
        End Using
        Return True
    End Function
#Region " XML "
    ''' <summary>
    ''' Writes one namespace-qualified element whose content is, in order: general properties,
    ''' bad-word options, the active words, then the base activity's data. ReadElement reads the
    ''' same groups in the same order.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As System.Xml.XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        ' begin new element
        writer.WriteStartElement(ElementName, "http://www.zallalor.com")
        ' write all properties
        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Me.BadWordOptions.WriteProperties(writer)
        writer = Me.m_activeWords.WriteXml(writer, "ActiveWords")
        ' write base Activity's WriteElement which will write out data for all element's properties
        writer = MyBase.WriteElement(writer)
        ' end new element
        writer.WriteEndElement()
        Return writer
    End Function
    ''' <summary>
    ''' Writes the same settings as WriteElement but leaves out the active words, so only options
    ''' are saved, not puzzle content.
    ''' </summary>
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As System.Xml.XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Me.BadWordOptions.WriteProperties(writer)
        writer = MyBase.WriteOptions(writer)
        Return writer
    End Function
    ''' <summary>
    ''' A Nothing iterator leaves the activity unchanged. The active words read here are what
    ''' SetupAfterOpen builds from.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Me.BadWordOptions.ReadProperties(myIterator)
            Me.m_activeWords.ReadXml(myIterator, "ActiveWords", "Wordlists.WordItem")
            ' call base activities ReadElement which will read data from element into Activities's properties
            MyBase.ReadElement(myIterator)
        End If
    End Sub
    Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Me.BadWordOptions.ReadProperties(myIterator)
            ' call base activities ReadOptions which will read data from element into Activities's properties
            MyBase.ReadOptions(myIterator)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' The copy gets its own clones of m_activeWords and MyTable.
    ''' </summary>
    Public Overrides Function Clone() As Object
        ' MemberwiseClone alone would leave the copy sharing the word collection and the table
        ' with this instance, so both are replaced with clones before CloneBase completes the
        ' copy.
        Dim copy As AlphabetSoup = CType(MyBase.MemberwiseClone(), AlphabetSoup)
        copy.m_activeWords = CType(m_activeWords.Clone, TCollection(Of WordItem))
        copy.MyTable = CType(MyTable.Clone, AlphabetSoupTable)
        copy = CType(CloneBase(copy), AlphabetSoup)
        Return copy
    End Function
End Class
''' <summary>
''' Item for one puzzle word. The solution is the word passed in, which CreateItems takes from
''' OriginalWord. The clue is the text from the selected clue set, or a single space.
''' </summary>
Public Class AlphabetSoupItem
    Inherits ZallaLor.VocabularyWF5.Items.ActivityItem
    ''' <summary>
    ''' Holds the value for the word for this item.
    ''' </summary>
    ''' <remarks>Backing field.</remarks>
    Private m_word As String = String.Empty
    ''' <summary>
    ''' Holds the value for the clue for this item.
    ''' </summary>
    ''' <remarks>Backing field.</remarks>
    Private m_clue As String = String.Empty
    ''' <summary>
    ''' Initializes a new instance of the AlphabetSoupItem class.
    ''' </summary>
    Public Sub New(ByVal word As String, ByVal clue As String)
        m_word = word
        m_clue = clue
    End Sub
    Public Overrides Function AcquireFormattedSolution() As String
        Return m_word
    End Function

    Public Overrides Function AcquireClue() As String
        Return m_clue
    End Function
    ''' <summary>
    ''' The memberwise copy shares the word and clue strings, which cannot change in place.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim item As AlphabetSoupItem = CType(MyBase.MemberwiseClone(), AlphabetSoupItem)
        Return item
    End Function
End Class
End Namespace
