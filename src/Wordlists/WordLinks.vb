' Turns a list of words into a word-linking worksheet, where each word is split in two, the second
' halves are shuffled, and the pupil joins the matching halves. GenerateNewData picks the active
' words and builds one value set per word. CreateItems fills the word and clue banks from those
' words. Refresh builds the table from the value sets, and AddToDisplayColumn sizes it and places
' a copy into the page layout. The value sets and active words are saved to XML and read back, so
' an opened document keeps its shuffle and is not generated again.
Option Explicit On
Option Strict On

Imports VisualHint.SmartPropertyGrid

Namespace Wordlists
    ''' <summary>
    ''' Worksheet activity whose data is the list of value sets plus the active words they came
    ''' from; the base class supplies the banks, instructions, numbering and appearance used here.
    ''' </summary>
    Public Class WordLinks
        Inherits WordlistActivity

#Region "Class Variables etc"
        ''' <summary>
        ''' Words chosen by the last GenerateNewData, in the same order as ValueSets; CreateItems
        ''' reads it, and it is saved and read back under "ActiveWords".
        ''' </summary>
        Private m_activeWords As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of ZallaLor.VocabularyWF5.Wordlists.WordItem) = New ZallaLor.VocabularyWF5.MyCollections.TCollection(Of ZallaLor.VocabularyWF5.Wordlists.WordItem)

#End Region

#Region "Properties"
        ''' <summary>
        ''' One entry per active word, holding the row number, the left part, the shuffled right
        ''' part, connector keys and the answer; BuildTable passes this collection to the table.
        ''' </summary>
        Private _valueSets As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of ZallaLor.VocabularyWF5.Wordlists.WordLinksValueSet) = New ZallaLor.VocabularyWF5.MyCollections.TCollection(Of ZallaLor.VocabularyWF5.Wordlists.WordLinksValueSet)
        ''' <summary>
        ''' Gets the value sets.
        ''' </summary>
        ''' <value>The value sets.</value>
        Public ReadOnly Property ValueSets() As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of ZallaLor.VocabularyWF5.Wordlists.WordLinksValueSet)
            Get
                Return _valueSets
            End Get
        End Property

        ''' <summary>
        ''' Layout table built from ValueSets; Clone replaces it with a copy, and AddToDisplayColumn
        ''' places a clone of it rather than this instance.
        ''' </summary>
        Private _myTable As ZallaLor.VocabularyWF5.Wordlists.WordLinksTable = New ZallaLor.VocabularyWF5.Wordlists.WordLinksTable
        ''' <summary>
        ''' Gets or sets the table.
        ''' </summary>
        ''' <value>The table.</value>
        Public Property MyTable() As ZallaLor.VocabularyWF5.Wordlists.WordLinksTable
            Get
                Return _myTable
            End Get
            Set(ByVal value As ZallaLor.VocabularyWF5.Wordlists.WordLinksTable)
                _myTable = value
            End Set
        End Property
#End Region

#Region "Properties Grid"
        ''' <summary>
        ''' Gets the properties specific to the current element to display in the properties grid.
        ''' </summary>
        ''' <param name="propGrid">The propeties grid.</param>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then
                Throw New ArgumentNullException("propGrid")
            End If

            ' The three properties below are appended under the enumerator the base returns, and
            ' GetFinalProperties closes the list afterwards, so both base calls bracket these
            ' additions.
            Dim propertyEnumerator As VisualHint.SmartPropertyGrid.PropertyEnumerator = MyBase.GetInitialProperties(propGrid)
            Dim myPropertyEnumerator As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

            myPropertyEnumerator = propGrid.AppendProperty(propertyEnumerator, 4, "Number of Words", Me, _
                "NumberOfQuestions", "")
            myPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            ' Number of Words and Randomized are both arguments to GetActiveWords in
            ' GenerateNewData, so they share the ActivityGenerate tag; the duplicate-warning
            ' option feeds no generation step and is tagged DocumentRefresh.
            myPropertyEnumerator.Property.Tag = ZallaLor.VocabularyWF5.Enumerations.PropertyTagEnumeration.ActivityGenerate
            myPropertyEnumerator.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

            myPropertyEnumerator = propGrid.AppendProperty(propertyEnumerator, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
            myPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myPropertyEnumerator.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
            myPropertyEnumerator.Property.Tag = ZallaLor.VocabularyWF5.Enumerations.PropertyTagEnumeration.DocumentRefresh
            myPropertyEnumerator.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

            myPropertyEnumerator = propGrid.AppendProperty(propertyEnumerator, 2, "Randomized", Me, "Randomized", "")
            myPropertyEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myPropertyEnumerator.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
            myPropertyEnumerator.Property.Tag = ZallaLor.VocabularyWF5.Enumerations.PropertyTagEnumeration.ActivityGenerate
            myPropertyEnumerator.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

            MyBase.GetFinalProperties(propGrid)
        End Sub
#End Region

#Region "New, Setup & Refresh"
        Public Sub New()
            MyBase.New()
            Dim myFont As System.Drawing.Font = FontUtilities.AcquireDefaultDocumentFont
            ElementName = "Wordlists.WordLinks"
            Name = "Word Links"
            ' Describes the split-and-link layout that GenerateNewData produces, so the wording
            ' needs to stay in step with how words are split there.
            Instructions.MyText = "The words on the list are split, with the first part of the word listed on the left-hand side of the worksheet and the second part listed somewhere on the right-hand side of the worksheet. Draw lines to connect the two parts of each word. Then write the complete word on the blank line."
            Appearance.HasVerticalSpacing = True
            HasWordBank = True
            HasCluesBank = True
            HasTableNumbering = True
            Appearance.HasAnswerLines = True
            CluesBank.IgnoreNumberingDirection = True
        End Sub

        ''' <summary>
        ''' GenerateNewData must run before CreateItems, because CreateItems reads the m_activeWords
        ''' list that GenerateNewData replaces.
        ''' </summary>
        Public Overloads Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateItems()
            MyBase.ExerciseSetGenerate()
        End Sub
        ''' <summary>
        ''' Performs the activity setup after it has been opened.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overloads Overrides Sub SetupAfterOpen()
            ' Only the banks are rebuilt after opening; ValueSets and the active words come from
            ' ReadElement, so the saved split and shuffle are kept.
            CreateItems()
            MyBase.SetupAfterOpen()
        End Sub
        Public Overrides Sub Refresh()
            BuildTable()
            MyBase.Refresh()
        End Sub
#End Region

#Region "Generating Data, Creating Items etc"
        Public Overloads Overrides Sub GenerateNewData()
            ' The trimmed word is split at its first space, otherwise at its first hyphen,
            ' otherwise at its midpoint; the space or hyphen itself is dropped. For example "ice
            ' cream" becomes "ice|cream" and "x-ray" becomes "x|ray".
            m_activeWords = GetActiveWords(NumberOfQuestions, Randomized)
            Dim textValue As String = String.Empty
            Dim splitWord As String = String.Empty
            Dim firstHalf As String = String.Empty
            Dim secondhalf As String = String.Empty

            ' The counter is reset on every generation, but IsDuplicates is only ever set to True
            ' below, never back to False.
            DuplicateCount = 0
            For Each item As ZallaLor.VocabularyWF5.Wordlists.WordItem In m_activeWords
                textValue = item.Word.Trim
                splitWord = String.Empty
                If textValue.Contains(" ") Then
                    Dim spacePosition As Integer = textValue.IndexOf(" ", StringComparison.OrdinalIgnoreCase)
                    firstHalf = textValue.Substring(0, spacePosition)
                    secondhalf = textValue.Substring(spacePosition + 1)
                    splitWord = firstHalf & "|" & secondhalf
                ElseIf textValue.Contains("-") Then
                    Dim spacePosition As Integer = textValue.IndexOf("-", StringComparison.OrdinalIgnoreCase)
                    firstHalf = textValue.Substring(0, spacePosition)
                    secondhalf = textValue.Substring(spacePosition + 1)
                    splitWord = firstHalf & "|" & secondhalf
                Else
                    ' CInt rounds halves to even, so length 3 gives 2 ("dog" becomes "do|g"),
                    ' length 5 gives 2 ("house" becomes "ho|use") and length 7 gives 4. An empty
                    ' word gives position 0 and the result "|", so both parts are empty.
                    Dim halfwayPosition As Integer = CInt(textValue.Length / 2)
                    splitWord = textValue.Substring(0, halfwayPosition) & "|" & textValue.Substring(halfwayPosition)
                End If
                item.ModifiedWord = splitWord
            Next
            ' Old sets are cleared before rebuilding, so IsDuplicate below compares each new set
            ' only against the sets already added for this generation.
            ValueSets.Clear()

            Dim itemCounter As Integer = 0
            For Each item As ZallaLor.VocabularyWF5.Wordlists.WordItem In m_activeWords
                Dim newWordLinksValueSet As New ZallaLor.VocabularyWF5.Wordlists.WordLinksValueSet
                newWordLinksValueSet.NumberText = (itemCounter + 1) & "."
                Dim splitArray() As String = Split(item.ModifiedWord, "|")
                newWordLinksValueSet.WordLink1Text = splitArray(0)
                newWordLinksValueSet.WordLink1OriginalText = splitArray(0)
                ' Both connectors start equal to the row index; after the shuffle, the right part
                ' carries its own Connector2, so a right part matches the row whose Connector1
                ' equals that key.
                newWordLinksValueSet.Connector1 = itemCounter
                newWordLinksValueSet.WordLink2Text = splitArray(1)
                newWordLinksValueSet.WordLink2OriginalText = splitArray(1)
                newWordLinksValueSet.Connector2 = itemCounter
                ' The answer keeps item.Word untrimmed, whereas the split parts come from the
                ' trimmed text.
                newWordLinksValueSet.AnswerText = item.Word
                newWordLinksValueSet.AnswerOriginalText = item.Word
                ' The check runs before Add, so the first occurrence of a word is not counted and
                ' each later repeat adds one. For example, the words a, b, a, a give a
                ' DuplicateCount of 2.
                If IsDuplicate(newWordLinksValueSet) Then
                    DuplicateCount += 1
                End If
                ValueSets.Add(newWordLinksValueSet)
                itemCounter += 1
            Next
            ' randomize 2nd part of links
            Dim randomizedSequence As MyCollections.TCollection(Of Integer) = ZallaLor.VocabularyWF5.Utilities.GetRandomizedIntegers(ValueSets.Count)
            ' The ListBox serves only as a temporary list of "text|connector" strings and is
            ' disposed by Using. Its items keep insertion order, so position counter holds the
            ' right part taken from row randomizedSequence(counter).
            Using suffixList As New System.Windows.Forms.ListBox
                Dim value As String = String.Empty
                Dim counter As Integer
                For counter = 0 To ValueSets.Count - 1
                    Dim valueSet As WordLinksValueSet = ValueSets.Item(randomizedSequence.Item(counter))
                    value = valueSet.WordLink2Text & "|" & CStr(valueSet.Connector2)
                    suffixList.Items.Add(value)
                Next
                ' The right parts are written back in a second pass because doing it in the first
                ' pass would overwrite a row's right part before a later index had read it.
                For counter = 0 To ValueSets.Count - 1
                    Dim valueSet As WordLinksValueSet = ValueSets.Item(counter)
                    value = CStr(suffixList.Items.Item(counter))
                    Dim splitArray() As String = Split(value, "|")
                    valueSet.WordLink2Text = splitArray(0)
                    ' The text is split on "|" again, so splitArray(0) is the right part and
                    ' splitArray(1) is the connector key stored next to it.
                    valueSet.Connector2 = CInt(splitArray(1))
                Next
            End Using
            If DuplicateCount > 0 Then
                IsDuplicates = True
            End If
        End Sub

        ''' <summary>
        ''' Linear scan comparing answer text exactly, with case counting; over a whole generation
        ''' the checks grow with the square of the word count.
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As ZallaLor.VocabularyWF5.Wordlists.WordLinksValueSet) As Boolean
            For counter As Integer = 0 To ValueSets.Count - 1
                If ValueSets.Item(counter).AnswerOriginalText = valueSet.AnswerOriginalText Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Both banks are rebuilt in m_activeWords order, one word and one clue per active word, so
        ''' the two lists stay parallel.
        ''' </summary>
        Private Sub CreateItems()
            Dim clueValue As String = " "
            WordBankWords.Clear()
            CluesBankClues.Clear()

            For counter As Integer = 0 To m_activeWords.Count - 1
                ' When ClueSets matches none of the three cases, clueValue keeps the value from
                ' the previous word, which is a single space for the first word.
                Select Case CluesBank.ClueSets
                    Case VocabularyWF5.Enumerations.ClueSetEnumeration.Clues1
                        clueValue = m_activeWords.Item(counter).Clue1
                    Case VocabularyWF5.Enumerations.ClueSetEnumeration.Clues2
                        clueValue = m_activeWords.Item(counter).Clue2
                    Case VocabularyWF5.Enumerations.ClueSetEnumeration.Clues3
                        clueValue = m_activeWords.Item(counter).Clue3
                End Select
                ' A blank or whitespace-only clue is stored as a single space, so every word still
                ' has a clue entry at the same index.
                If clueValue.Trim = String.Empty Then
                    clueValue = " "
                End If
                ' The bank uses OriginalWord, while the split and the answers come from Word.
                WordBankWords.Add(m_activeWords.Item(counter).OriginalWord)
                CluesBankClues.Add(clueValue)
            Next
        End Sub
#End Region

#Region "Build & Refresh the Table"
        ''' <summary>
        ''' Builds the table.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub BuildTable()
            ' Called from Refresh, so the table reflects ValueSets as they stand at that point; a
            ' change to ValueSets shows only after the next Refresh.
            MyTable.Build(ValueSets)
        End Sub
        ''' <summary>
        ''' Refreshes the table.
        ''' </summary>
        Public Sub RefreshTable(ByVal columnWidth As Integer)
            ' Pushes the current appearance, numbering and answer-line settings into the table for
            ' the given width; AddToDisplayColumn calls this before it reads the table's height.
            MyTable.Refresh(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, columnWidth, Numbering.MyFont, _
                Numbering.MyColor, Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, _
                Appearance.VerticalSpacing, StartingNumber, Appearance.MyAnswerLineDashStyle)
        End Sub

#End Region

#Region "Display Elements & Appearance etc"
        ''' <summary>
        ''' Adds to display column.
        ''' </summary>
        ''' <param name="column">The column.</param>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As VocabularyWF5.DisplayColumn)
            Dim leftPaddingAndBorder As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
            Dim rightPaddingAndBorder As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth
            ' The border width is taken off four times in all: once in each side's
            ' padding-and-border and twice more here. For example, with a column width of 600,
            ' padding of 10 on each side and a border of 1, this gives 600 - 11 - 11 - 2 = 576.
            Dim usableWidth As Integer = column.Width - leftPaddingAndBorder - rightPaddingAndBorder - (Appearance.Border.LineWidth * 2)
            RefreshTable(usableWidth)
            Dim displayElement As VocabularyWF5.DisplayElement = Nothing
            Dim displayStack As VocabularyWF5.DisplayStack = Nothing

            Try
                displayElement = New VocabularyWF5.DisplayElement
                displayElement.DataElementIndex = Index
                displayElement.DataSectionIndex = column.SectionIndex
                displayElement.Width = column.Width
                displayElement.BackgroundColor = Appearance.MyBackgroundColor
                displayElement.Padding = Appearance.Padding
                displayElement.Border = Appearance.Border
                displayStack = New DisplayStack(usableWidth, leftPaddingAndBorder)

                ' The instructions go into the stack first, so the table's top comes from the
                ' stack's CurrentTop after them.
                Instructions.AddToDisplayRow(displayStack, Index, Numbering.MyFont, Numbering.MyColor)
                'create table and related items, add it to the displaystack
                MyTable.ElementIndex = Index
                MyTable.SectionIndex = column.SectionIndex
                MyTable.SetLocationLeft(displayStack.CurrentLeft, displayStack.Width)
                MyTable.SetLocationTop(displayStack.CurrentTop)
                ' The stack receives a clone taken after the index and location were set, not
                ' MyTable itself.
                displayStack.MyItems.Add(DirectCast(MyTable.Clone(), ZallaLor.VocabularyWF5.Items.Item))
                displayStack.CurrentTop += MyTable.Height

                ' The table height moves both the stack's running top and its total height; the
                ' element then takes the stack height before the clue and word banks add
                ' themselves.
                displayStack.Height += MyTable.Height
                displayElement.Height += displayStack.Height
                displayElement.DisplayStacks.Add(displayStack)
                CluesBank.AddToDisplayElement(displayElement)
                WordBank.AddToDisplayElement(displayElement)
                ' Top and bottom padding and both border lines are added last, and the finished
                ' element height is added to the column's running height.
                displayElement.Height += (Appearance.Padding.Top + Appearance.Padding.Bottom + (Appearance.Border.LineWidth * 2))
                column.Height += displayElement.Height

                column.Elements.Add(displayElement)
            Finally

            End Try
        End Sub


        ''' <summary>
        ''' Applies the item numbering, including table item numbering.
        ''' </summary>
        ''' <param name="itemNumbering">The new item numbering.</param>
        ''' <param name="decoration">The decoration in use, if any.</param>
        ''' <param name="drawInCircle">if set to <c>true</c> [draw in circle].</param>
        ''' <returns>The next item number</returns>
        ''' <remarks></remarks>
        Public Overrides Function ApplyTableNumbering(ByVal itemNumbering As Integer, ByVal decoration As String, Optional ByVal drawInCircle As Boolean = False) As Integer
            ' Numbering is delegated to the table, which returns the next free number so that
            ' later elements can continue the sequence.
            Return MyTable.ApplyItemNumbering(itemNumbering, decoration, drawInCircle)
        End Function

        ''' <summary>
        ''' Applies the global font change.
        ''' </summary>
        ''' <param name="applyChangeTo">The apply change structure.</param>
        ''' <param name="newFont">The new font.</param>
        ''' <remarks></remarks>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ZallaLor.VocabularyWF5.Structures.ApplyFormatChange, ByVal newFont As System.Drawing.Font)
            ' A Nothing font skips the whole call, including the base class change.
            If newFont IsNot Nothing Then
                If applyChangeTo.Numbering = True Then
                    MyTable.ApplyGlobalNumberingFontChange(newFont)
                End If
                MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
            End If
        End Sub

        ''' <summary>
        ''' Applies the global font color change.
        ''' </summary>
        ''' <param name="applyChangeTo">The apply change to.</param>
        ''' <param name="newColor">The new color.</param>
        ''' <remarks></remarks>
        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ZallaLor.VocabularyWF5.Structures.ApplyFormatChange, ByVal newColor As System.Drawing.Color)
            ' No Nothing check is needed here because Color is a structure; the table's numbering
            ' colour changes only when Numbering is selected.
            If applyChangeTo.Numbering = True Then
                MyTable.ApplyGlobalNumberingColorChange(newColor)
            End If
            MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
        End Sub
#End Region

#Region "Reading and Writing XML"
        ''' <summary>
        ''' Writes the element for this Items specific type, including all properties and subproperties
        ''' </summary>
        ''' <param name="writer">The XmlWriter to write with</param>
        ''' <returns>The written XmlWriter</returns>        
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If

            ' The element is written with the "General" properties first, then ValueSets,
            ' ActiveWords and the base content; ReadElement reads the same section names and item
            ' type names, so the two must stay in step.
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = ValueSets.WriteXml(writer, "ValueSets")
            writer = m_activeWords.WriteXml(writer, "ActiveWords")
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Writes the activity options to the XMl.
        ''' </summary>
        ''' <param name="writer">The writer.</param>
        ''' <returns>The XMLWriter</returns>
        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then
                Throw New ArgumentNullException("writer")
            End If
            ' Options hold only the "General" properties and base options; no value sets or words
            ' are written, so loading options never changes generated content.
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyBase.WriteOptions(writer)
            Return writer
        End Function

        ' for reading properties from the XmlNodelist, we know the type of object to read into and pass this
        ''' <summary>
        ''' Reads a DataElement from the xmlNodeList.
        ''' </summary>
        ''' <param name="myIterator">The XPathNodeIterator.</param>
        ''' <remarks></remarks>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            ' A Nothing iterator is skipped silently and leaves the current data unchanged.
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.WordLinksValueSet")
                m_activeWords.ReadXml(myIterator, "ActiveWords", "Wordlists.WordItem")
                MyBase.ReadElement(myIterator)
            End If
        End Sub

        ''' <summary>
        ''' Reads the options from the XMl.
        ''' </summary>
        ''' <param name="myIterator">The XPathNodeIterator.</param>
        ''' <remarks></remarks>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                MyBase.ReadOptions(myIterator)
            End If
        End Sub
#End Region

#Region "Additional Methods"
        Public Overrides Function Clone() As Object
            ' MemberwiseClone copies references, so ValueSets and MyTable are given their own
            ' copies here; other reference fields keep the copied references unless CloneBase
            ' replaces them.
            Dim newItem As WordLinks = DirectCast(MemberwiseClone(), WordLinks)
            newItem._valueSets = DirectCast(ValueSets.Clone, MyCollections.TCollection(Of WordLinksValueSet))
            newItem.MyTable = DirectCast(MyTable.Clone, WordLinksTable)
            newItem = DirectCast(CloneBase(newItem), ZallaLor.VocabularyWF5.Wordlists.WordLinks)
            Return newItem
        End Function
#End Region

    End Class
End Namespace
