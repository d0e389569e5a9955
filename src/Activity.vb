Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Properties.Common
Imports ZallaLor.VocabularyWF5.Structures

''' <summary>
''' Base of every activity: instructions, numbered items laid out in columns, appearance, and
''' the word and answer banks below them. The kinds of activity (word lists, sentences, texts,
''' miscellaneous) add their source data; each activity fills Items when it generates.
''' </summary>
Public MustInherit Class Activity
    Inherits DocData.Element

    ''' <summary>Gap on each side of the space between two columns of items.</summary>
    Protected Const ColumnSpacer As Integer = 8

#Region " Parts "

    Private _appearance As AppearanceProperties
    <Browsable(False)> _
    Public Property Appearance() As AppearanceProperties
        Get
            Return _appearance
        End Get
        Set(ByVal value As AppearanceProperties)
            _appearance = value
        End Set
    End Property

    Private _instructions As DocData.Instructions
    <Browsable(False)> _
    Public Property Instructions() As DocData.Instructions
        Get
            Return _instructions
        End Get
        Set(ByVal value As DocData.Instructions)
            _instructions = value
        End Set
    End Property

    Private _wordBank As DocData.WordBank
    <Browsable(False)> _
    Public Property WordBank() As DocData.WordBank
        Get
            Return _wordBank
        End Get
        Set(ByVal value As DocData.WordBank)
            _wordBank = value
        End Set
    End Property

    Private _answerBank As DocData.AnswerBank
    <Browsable(False)> _
    Public Property AnswerBank() As DocData.AnswerBank
        Get
            Return _answerBank
        End Get
        Set(ByVal value As DocData.AnswerBank)
            _answerBank = value
        End Set
    End Property

    Private _items As New MyCollections.TCollection(Of ActivityItem)
    ''' <summary>
    ''' The exercises of the activity, rebuilt from the activity's data when it generates or
    ''' opens.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property Items() As MyCollections.TCollection(Of ActivityItem)
        Get
            Return _items
        End Get
    End Property

    Private _wordBankWords As New MyCollections.TCollection(Of String)
    ''' <summary>
    ''' Words for the word bank, filled when the activity generates.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property WordBankWords() As MyCollections.TCollection(Of String)
        Get
            Return _wordBankWords
        End Get
    End Property

#End Region

#Region " Options "

    Private _numberOfQuestions As Integer = 10
    <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 100)> _
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            _numberOfQuestions = value
        End Set
    End Property

    Private _randomized As Boolean = True
    <Browsable(True), PropertyValueDisplayedAs("", "")> _
    Public Property Randomized() As Boolean
        Get
            Return _randomized
        End Get
        Set(ByVal value As Boolean)
            _randomized = value
        End Set
    End Property

    Private _showDuplicateWarning As Boolean = True
    <Browsable(True), PropertyValueDisplayedAs("", "")> _
    Public Property ShowDuplicateWarning() As Boolean
        Get
            Return _showDuplicateWarning
        End Get
        Set(ByVal value As Boolean)
            _showDuplicateWarning = value
        End Set
    End Property

#End Region

#Region " State "

    Private _duplicateCount As Integer
    <Browsable(False)> _
    Public Property DuplicateCount() As Integer
        Get
            Return _duplicateCount
        End Get
        Set(ByVal value As Integer)
            _duplicateCount = value
        End Set
    End Property

    Private _isDuplicates As Boolean
    ''' <summary>
    ''' Set by an activity that repeated items while generating; the warning is shown and the
    ''' flag cleared at the end of ExerciseSetGenerate.
    ''' </summary>
    <Browsable(False)> _
    Public Property IsDuplicates() As Boolean
        Get
            Return _isDuplicates
        End Get
        Set(ByVal value As Boolean)
            _isDuplicates = value
        End Set
    End Property

    Private _badWordCount As Integer
    <Browsable(False)> _
    Public Property BadWordCount() As Integer
        Get
            Return _badWordCount
        End Get
        Set(ByVal value As Integer)
            _badWordCount = value
        End Set
    End Property

    Private _showBadWordWarning As Boolean
    ''' <summary>
    ''' Set by an activity whose bad word check found words; the warning is shown and the flag
    ''' cleared at the end of ExerciseSetGenerate.
    ''' </summary>
    <Browsable(False)> _
    Public Property ShowBadWordWarning() As Boolean
        Get
            Return _showBadWordWarning
        End Get
        Set(ByVal value As Boolean)
            _showBadWordWarning = value
        End Set
    End Property

    Private _hasSubNumbering As Boolean = True
    ''' <summary>
    ''' True when the items are numbered; False for activities that take one number as a whole
    ''' (puzzles and grids).
    ''' </summary>
    <Browsable(False)> _
    Public Property HasSubNumbering() As Boolean
        Get
            Return _hasSubNumbering
        End Get
        Set(ByVal value As Boolean)
            _hasSubNumbering = value
        End Set
    End Property

    Private _hasTableNumbering As Boolean
    ''' <summary>
    ''' True when the numbers sit in a table the activity numbers itself (ApplyTableNumbering).
    ''' </summary>
    <Browsable(False)> _
    Public Property HasTableNumbering() As Boolean
        Get
            Return _hasTableNumbering
        End Get
        Set(ByVal value As Boolean)
            _hasTableNumbering = value
        End Set
    End Property

    Private _startingNumber As Integer = 1
    ''' <summary>
    ''' Number of the activity's first item, set by the document numbering (0 when the items
    ''' are not numbered).
    ''' </summary>
    <Browsable(False)> _
    Public Property StartingNumber() As Integer
        Get
            Return _startingNumber
        End Get
        Set(ByVal value As Integer)
            _startingNumber = value
        End Set
    End Property

    Private _hasWordBank As Boolean
    <Browsable(False)> _
    Public Property HasWordBank() As Boolean
        Get
            Return _hasWordBank
        End Get
        Set(ByVal value As Boolean)
            _hasWordBank = value
        End Set
    End Property

    Private _hasAnswerBank As Boolean
    <Browsable(False)> _
    Public Property HasAnswerBank() As Boolean
        Get
            Return _hasAnswerBank
        End Get
        Set(ByVal value As Boolean)
            _hasAnswerBank = value
        End Set
    End Property

#End Region

#Region " Constructors "

    Protected Sub New()
        MyBase.New()
        ElementType = ElementTypeEnumeration.Activity
        Appearance = New AppearanceProperties
        Instructions = New DocData.Instructions
        WordBank = New DocData.WordBank
        AnswerBank = New DocData.AnswerBank
    End Sub

#End Region

#Region " Property Grid "

    ''' <summary>
    ''' Starts the activity's rows: the "Activity" category with the instructions text. The
    ''' activity adds its own rows to the returned category.
    ''' </summary>
    Public Function GetInitialProperties(ByVal propGrid As PropertyGrid) As PropertyEnumerator
        If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

        Dim categoryEnumerator As PropertyEnumerator = propGrid.AppendRootCategory(1000, "Activity")
        categoryEnumerator.Property.Tag = PropertyTagEnumeration.Category

        AppendSourceProperties(propGrid, categoryEnumerator)

        Dim propEnumerator As PropertyEnumerator = propGrid.AppendProperty(categoryEnumerator, 1, "Instructions Text", Instructions, "MyText", "")
        propEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        propEnumerator.Property.Comment = "Set the text for the instructions. Maximum length is 1000 characters."

        Return categoryEnumerator
    End Function

    ''' <summary>
    ''' Row of the editor of the activity's source (word list, sentences, text), added at the top
    ''' of the Activity category. The base has no source.
    ''' </summary>
    Protected Overridable Sub AppendSourceProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnumerator As PropertyEnumerator)
    End Sub

    ''' <summary>
    ''' Ends the activity's rows with the appearance, instructions and bank categories.
    ''' </summary>
    Friend Overridable Sub GetFinalProperties(ByVal propGrid As PropertyGrid)
        If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
        Appearance.GetProperties(propGrid)
        Instructions.GetProperties(propGrid)
        If HasWordBank Then WordBank.GetProperties(propGrid)
        If HasAnswerBank Then AnswerBank.GetProperties(propGrid)
    End Sub

    Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
        GetInitialProperties(propGrid)
        GetFinalProperties(propGrid)
    End Sub

#End Region

#Region " Generation "

    ''' <summary>
    ''' Picks new data for the activity. Each activity does its own.
    ''' </summary>
    Public Overridable Sub GenerateNewData()
    End Sub

    ''' <summary>
    ''' Ends a generation, after the activity has made its data and items: fills the banks,
    ''' brings the items up to date (Refresh) and reports duplicates and bad words.
    ''' </summary>
    Public Overrides Sub ExerciseSetGenerate()
        CreateBanks()
        Refresh()
        ShowWarnings()
    End Sub

    ''' <summary>
    ''' Rebuilds the items from the current data and options without picking new data.
    ''' </summary>
    Public Overrides Sub ExerciseSetUpdate()
        Refresh()
    End Sub

    ''' <summary>
    ''' Ends the set-up after a document is read: the activity has rebuilt its items; the banks
    ''' are rebuilt when they were not saved.
    ''' </summary>
    Public Overrides Sub SetupAfterOpen()
        If WordBank.Words.Count = 0 AndAlso WordBankWords.Count > 0 Then WordBank.Create(WordBankWords)
        If AnswerBank.Answers.Count = 0 Then AnswerBank.Create(Items)
    End Sub

    ''' <summary>
    ''' Brings the parts up to date with the options; the activity refreshes its items.
    ''' </summary>
    Public Overrides Sub Refresh()
        WordBank.Refresh()
        WordBank.NumberingDirection = Numbering.Direction
        AnswerBank.NumberingDirection = Numbering.Direction
    End Sub

    ''' <summary>
    ''' Fills the banks from the data of the latest generation.
    ''' </summary>
    Protected Overridable Sub CreateBanks()
        WordBank.Create(WordBankWords)
        AnswerBank.Create(Items)
    End Sub

    ''' <summary>
    ''' Reports what the generation flagged, when the activity asks for it, and clears the
    ''' flags.
    ''' </summary>
    Protected Overridable Sub ShowWarnings()
        If IsDuplicates AndAlso ShowDuplicateWarning Then
            Utilities.ShowWarningMessage(Name & ": the list does not hold enough different items for this activity, so " & CStr(DuplicateCount) & " item(s) are repeated. Add items to the list or lower the number of questions.")
        End If
        IsDuplicates = False

        If ShowBadWordWarning Then
            Utilities.ShowWarningMessage(Name & ": " & CStr(BadWordCount) & " word(s) on the bad word list were found in the activity. Generate the activity again to replace them.")
        End If
        ShowBadWordWarning = False
    End Sub

#End Region

#Region " Layout "

    ''' <summary>
    ''' Number of item columns from the appearance options (one when the activity has none).
    ''' </summary>
    Protected Function AcquireColumnCount() As Integer
        Dim columnCount As Integer = 1
        Dim setting As String = Nothing
        If Appearance.HasThreeColumns Then
            setting = Appearance.ThreeColumns
        ElseIf Appearance.HasColumns Then
            setting = Appearance.Columns
        End If
        If setting IsNot Nothing Then
            If Not Integer.TryParse(setting, columnCount) Then columnCount = 1
        End If
        If columnCount < 1 Then columnCount = 1
        Return columnCount
    End Function

    ''' <summary>
    ''' Height an item needs: its contents or its number, whichever is taller.
    ''' </summary>
    Private Shared Function AcquireItemHeight(ByVal item As ActivityItem) As Integer
        Dim height As Integer = item.InnerHeight
        If item.ExerciseNumber IsNot Nothing AndAlso item.ExerciseNumber.Text <> String.Empty Then
            height = Math.Max(height, item.ExerciseNumber.Height)
        End If
        Return height
    End Function

    ''' <summary>
    ''' The height of the tallest item from firstIndex to lastIndex (indexes past the end are
    ''' ignored), so all items of a row get the same height.
    ''' </summary>
    Public Function AcquireRowHeight(ByVal firstIndex As Integer, ByVal lastIndex As Integer) As Integer
        Dim height As Integer
        For i As Integer = Math.Max(0, firstIndex) To Math.Min(lastIndex, Items.Count - 1)
            height = Math.Max(height, AcquireItemHeight(Items(i)))
        Next
        Return height
    End Function

    ''' <summary>
    ''' Lets the activity resize its items to the width of an item column before layout. The
    ''' base leaves them as they are.
    ''' </summary>
    Public Overridable Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)
    End Sub

    ''' <summary>
    ''' Lays the activity out: the instructions, then the items in rows of Appearance.Columns
    ''' columns (the numbers run along the rows or down the columns as the numbering direction says),
    ''' then the banks. Each row is one display stack, so a page may break between rows.
    ''' </summary>
    Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
        Dim leftMargin As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
        Dim rightMargin As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth
        Dim elementWidth As Integer = column.Width - leftMargin - rightMargin - (Appearance.Border.LineWidth * 2)

        Dim columnCount As Integer = AcquireColumnCount()
        Dim columnWidth As Integer = elementWidth
        If columnCount > 1 Then
            columnWidth = (elementWidth - (columnCount - 1) * ColumnSpacer * 2) \ columnCount
        End If

        AdjustQuestionsToFitColumnWidth(columnWidth)

        Dim displayElement As New DisplayElement
        displayElement.DataElementIndex = Index
        displayElement.DataSectionIndex = column.SectionIndex
        displayElement.Width = column.Width
        displayElement.BackgroundColor = Appearance.MyBackgroundColor
        displayElement.Padding = Appearance.Padding
        displayElement.Border = Appearance.Border

        Dim stack As New DisplayStack(elementWidth, leftMargin)
        stack.SectionIndex = column.SectionIndex
        Instructions.AddToDisplayRow(stack, Index, Numbering.MyFont, Numbering.MyColor)

        Dim rowCount As Integer = (Items.Count + columnCount - 1) \ columnCount

        For row As Integer = 0 To rowCount - 1
            ' The items of this row, with the column each one goes in.
            Dim rowItems As New List(Of KeyValuePair(Of Integer, ActivityItem))
            For itemColumn As Integer = 0 To columnCount - 1
                Dim itemIndex As Integer = row * columnCount + itemColumn
                If itemIndex < Items.Count Then
                    rowItems.Add(New KeyValuePair(Of Integer, ActivityItem)(itemColumn, Items(itemIndex)))
                End If
            Next

            Dim rowHeight As Integer
            For Each entry As KeyValuePair(Of Integer, ActivityItem) In rowItems
                rowHeight = Math.Max(rowHeight, AcquireItemHeight(entry.Value))
            Next

            For Each entry As KeyValuePair(Of Integer, ActivityItem) In rowItems
                Dim activityItem As ActivityItem = entry.Value
                activityItem.ElementIndex = Index
                activityItem.SectionIndex = column.SectionIndex
                activityItem.Width = columnWidth
                activityItem.Height = rowHeight
                activityItem.SetLocationLeft(leftMargin + entry.Key * (columnWidth + ColumnSpacer * 2), columnWidth)
                activityItem.SetLocationTop(stack.CurrentTop)
                stack.MyItems.Add(DirectCast(activityItem.Clone, Item))
            Next

            stack.Height += rowHeight + Appearance.VerticalSpacing
            displayElement.Height += stack.Height
            displayElement.DisplayStacks.Add(stack)

            stack = New DisplayStack(elementWidth, leftMargin)
            stack.SectionIndex = column.SectionIndex
        Next

        ' Instructions of an activity without items still take their place.
        If rowCount = 0 AndAlso stack.Height > 0 Then
            displayElement.Height += stack.Height
            displayElement.DisplayStacks.Add(stack)
        End If

        AddBanksToDisplayElement(displayElement)

        displayElement.Height += (Appearance.Padding.Top + Appearance.Padding.Bottom) + (Appearance.Border.LineWidth * 2)

        column.Height += displayElement.Height
        column.Elements.Add(displayElement)
    End Sub

    ''' <summary>
    ''' Adds the banks the activity has below its items.
    ''' </summary>
    Protected Overridable Sub AddBanksToDisplayElement(ByVal displayElement As DisplayElement)
        If HasWordBank Then WordBank.AddToDisplayElement(displayElement)
        If HasAnswerBank Then AnswerBank.AddToDisplayElement(displayElement)
    End Sub

#End Region

#Region " Numbering "

    ''' <summary>
    ''' Sets the number labels of the items and the width they take. An empty list of numbers
    ''' clears the numbers and gives them no width.
    ''' </summary>
    Private Sub ApplyItemNumbers(ByVal numbers As List(Of String), ByVal drawInCircle As Boolean)
        Dim numberingFont As Font = Numbering.MyFont
        Dim widest As Integer
        ' The items fill the rows; numbered by column, the numbers run down each column in turn.
        Dim columnCount As Integer = AcquireColumnCount()
        Dim order As New List(Of Integer)
        For i As Integer = 0 To Items.Count - 1
            order.Add(i)
        Next
        If Numbering.Direction = NumberingDirectionEnumeration.ByColumn Then
            order.Sort(Function(a, b) ((a Mod columnCount) * Items.Count + a).CompareTo((b Mod columnCount) * Items.Count + b))
        End If
        For i As Integer = 0 To Items.Count - 1
            Dim position As Integer = order.IndexOf(i)
            Dim text As String = If(position < numbers.Count, numbers(position), String.Empty)
            Items(i).SetExerciseNumber(text, drawInCircle)
            If numberingFont IsNot Nothing Then
                Items(i).RefreshExerciseNumber(numberingFont, Numbering.MyColor)
                If text <> String.Empty Then widest = Math.Max(widest, Items(i).ExerciseNumber.Width)
            End If
        Next

        ' The number area keeps a gap after the widest number.
        Dim areaWidth As Integer = 0
        If widest > 0 Then areaWidth = widest + 6
        For Each item As ActivityItem In Items
            item.ExerciseNumberingWidth = widest
            item.ExerciseNumberingAreaWidth = areaWidth
        Next
    End Sub

    ''' <summary>
    ''' No numbering: the items carry no numbers.
    ''' </summary>
    Public Overridable Sub SetNumberingWidthNone(ByVal appendage As String)
        StartingNumber = 0
        ApplyItemNumbers(New List(Of String), False)
    End Sub

    ''' <summary>
    ''' Document numbering: the items are numbered on from startNumber; returns the number after
    ''' the last one, where the next activity goes on. A circled style has no appendage.
    ''' </summary>
    Public Overridable Function SetNumberingWidthDocument(ByVal appendage As String, ByVal startNumber As Integer) As Integer
        StartingNumber = startNumber
        Dim numbers As New List(Of String)
        For i As Integer = 0 To Items.Count - 1
            numbers.Add(CStr(startNumber + i) & appendage)
        Next
        ApplyItemNumbers(numbers, appendage = String.Empty)
        Return startNumber + Items.Count
    End Function

    ''' <summary>
    ''' Activity numbering: the activity has a letter and its items are numbered from 1.
    ''' </summary>
    Public Overridable Sub SetNumberingWidthExerciseSet(ByVal appendage As String)
        NumberItemsInActivity(appendage)
    End Sub

    ''' <summary>
    ''' Letter-only numbering: the activity letter has no decoration; the items are numbered
    ''' from 1 as with activity numbering.
    ''' </summary>
    Public Overridable Sub SetNumberingWidthLetterOnly(ByVal appendage As String)
        NumberItemsInActivity(appendage)
    End Sub

    ''' <summary>
    ''' Numbers the items from 1 within the activity (a table numbers its own cells); an activity
    ''' that takes one number as a whole leaves its items unnumbered.
    ''' </summary>
    Private Sub NumberItemsInActivity(ByVal appendage As String)
        Dim numbers As New List(Of String)
        If HasSubNumbering AndAlso Not HasTableNumbering Then
            StartingNumber = 1
            For i As Integer = 0 To Items.Count - 1
                numbers.Add(CStr(i + 1) & appendage)
            Next
        Else
            StartingNumber = 0
        End If
        ApplyItemNumbers(numbers, appendage = String.Empty)
        ' A table numbers its own cells, from 1 within the activity.
        If HasSubNumbering AndAlso HasTableNumbering Then
            StartingNumber = 1
            ApplyTableNumbering(1, appendage, appendage = String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Numbers the cells of an activity's table from itemNumbering on and returns the next free
    ''' number. The base has no table and returns itemNumbering.
    ''' </summary>
    Public Overridable Function ApplyTableNumbering(ByVal itemNumbering As Integer, ByVal decoration As String, Optional ByVal drawInCircle As Boolean = False) As Integer
        Return itemNumbering
    End Function

#End Region

#Region " Global Format Changes "

    Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
        If newFont IsNot Nothing Then
            If applyChangeTo.Activities Then Appearance.MyFont = CType(newFont.Clone, Font)
            If applyChangeTo.Instructions Then Instructions.MyFont = CType(newFont.Clone, Font)
            If applyChangeTo.WordBanks Then WordBank.ApplyFontChange(newFont)
            If applyChangeTo.AnswerBanks Then AnswerBank.ApplyFontChange(newFont)
        End If
        MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
    End Sub

    Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
        If newColor <> Color.Empty Then
            If applyChangeTo.Activities Then Appearance.MyColor = newColor
            If applyChangeTo.Instructions Then Instructions.MyColor = newColor
            If applyChangeTo.WordBanks Then WordBank.ApplyColorChange(newColor)
            If applyChangeTo.AnswerBanks Then AnswerBank.ApplyColorChange(newColor)
        End If
        MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
    End Sub

    ''' <summary>
    ''' Applies the document's answer line settings to an activity that has answer lines.
    ''' </summary>
    Public Overrides Sub ApplyAnswerLineChange(ByVal visible As Boolean, ByVal lineColor As Color, ByVal lineWidth As Integer, ByVal lineStyle As DashStyle)
        If Not Appearance.HasAnswerLines Then Return
        Appearance.MyAnswerLineVisibility = visible
        Appearance.MyAnswerLineColor = lineColor
        Appearance.MyAnswerLineWidth = lineWidth
        Appearance.MyAnswerLineDashStyle = lineStyle
    End Sub

    Public Overrides Sub ApplyGlobalKeyColorChange(ByVal newColor As Color)
        Appearance.MyKeyColor = newColor
    End Sub

#End Region

#Region " Editing "

    ''' <summary>
    ''' Opens the font dialog for the font rows of the parts every activity has (appearance,
    ''' instructions, numbering, word and answer banks); the editors of the base for the rest.
    ''' </summary>
    Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
        Select Case propertyId
            Case PropertyIdEnumeration.ButtonEditAppearanceFont
                Dim newFont As Font = EditFont(Appearance.MyFont)
                If newFont Is Nothing Then Return False
                Appearance.MyFont = newFont
                Return True
            Case PropertyIdEnumeration.ButtonEditInstructionsFont
                Dim newFont As Font = EditFont(Instructions.MyFont)
                If newFont Is Nothing Then Return False
                Instructions.MyFont = newFont
                Return True
            Case PropertyIdEnumeration.ButtonEditNumberingFont
                Dim newFont As Font = EditFont(Numbering.MyFont)
                If newFont Is Nothing Then Return False
                Numbering.MyFont = newFont
                Return True
            Case PropertyIdEnumeration.ButtonEditAnswerBankFont
                Dim bank As BankBase = If(HasWordBank, CType(WordBank, BankBase), AnswerBank)
                Dim newFont As Font = EditFont(bank.MyFont)
                If newFont Is Nothing Then Return False
                bank.MyFont = newFont
                Return True
        End Select
        Return MyBase.EditItem(propertyId)
    End Function

    ''' <summary>
    ''' Shows the font dialog without its color option; returns the chosen font, or Nothing when
    ''' the dialog is cancelled.
    ''' </summary>
    Protected Shared Function EditFont(ByVal currentFont As Font) As Font
        Using fontDialog As New FormFontDialog
            fontDialog.HideColorOption = True
            If currentFont IsNot Nothing Then fontDialog.MyFont = CType(currentFont.Clone, Font)
            If fontDialog.ShowDialog() = DialogResult.OK Then
                Return CType(fontDialog.MyFont.Clone, Font)
            End If
        End Using
        Return Nothing
    End Function

#End Region

#Region " XML "

    ''' <summary>
    ''' Writes the data every activity has (appearance, instructions, banks and the word bank
    ''' words) inside the activity's element, in an ActivityData node. The activity's own options
    ''' are written by the activity in its General node.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        writer.WriteStartElement("ActivityData", "http://www.zallalor.com")
        writer = Appearance.WriteProperties(writer)
        writer = Instructions.WriteProperties(writer)
        writer = WordBank.WriteXml(writer)
        writer = AnswerBank.WriteXml(writer)
        writer = BankBase.WriteStringList(writer, "WordBankWords", WordBankWords)
        writer.WriteEndElement()
        Return writer
    End Function

    ''' <summary>
    ''' Reads what WriteElement wrote from the ActivityData node below the element.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
        Dim dataNode As XPathNodeIterator = AcquireDataNode(myIterator, "ActivityData")
        If dataNode Is Nothing Then Return
        Appearance.ReadProperties(dataNode.Clone)
        Instructions.ReadProperties(dataNode.Clone)
        WordBank.ReadXml(dataNode.Clone)
        AnswerBank.ReadXml(dataNode.Clone)
        BankBase.ReadStringList(dataNode.Clone, "WordBankWords", WordBankWords)
    End Sub

    ''' <summary>
    ''' Writes the settings every activity has, without data, for the saved options.
    ''' </summary>
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        writer.WriteStartElement("ActivityData", "http://www.zallalor.com")
        writer = Appearance.WriteProperties(writer)
        writer = Instructions.WriteProperties(writer)
        writer = WordBank.WriteOptionsXml(writer)
        writer = AnswerBank.WriteOptionsXml(writer)
        writer.WriteEndElement()
        writer = MyBase.WriteOptions(writer)
        Return writer
    End Function

    Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
        Dim dataNode As XPathNodeIterator = AcquireDataNode(myIterator, "ActivityData")
        If dataNode IsNot Nothing Then
            Appearance.ReadProperties(dataNode.Clone)
            Instructions.ReadProperties(dataNode.Clone)
            WordBank.ReadOptionsXml(dataNode.Clone)
            AnswerBank.ReadOptionsXml(dataNode.Clone)
        End If
        MyBase.ReadOptions(myIterator)
    End Sub

    ''' <summary>
    ''' An iterator standing on the first node of the given name below the iterator's current
    ''' node, or Nothing when there is none.
    ''' </summary>
    Protected Shared Function AcquireDataNode(ByVal myIterator As XPathNodeIterator, ByVal nodeName As String) As XPathNodeIterator
        If myIterator Is Nothing Then Return Nothing
        Dim dataNode As XPathNodeIterator = myIterator.Current.SelectDescendants(nodeName, "http://www.zallalor.com", True)
        If dataNode.MoveNext() Then Return dataNode
        Return Nothing
    End Function

#End Region

#Region " Cloning "

    ''' <summary>
    ''' Completes a memberwise copy of an activity: the copy gets its own parts, items and word
    ''' bank words, so changing it leaves this activity untouched.
    ''' </summary>
    Public Overloads Shared Function CloneBase(ByVal clonedObject As Activity) As Object
        If clonedObject Is Nothing Then Return Nothing
        clonedObject._appearance = DirectCast(clonedObject.Appearance.Clone, AppearanceProperties)
        clonedObject._instructions = DirectCast(clonedObject.Instructions.Clone, DocData.Instructions)
        clonedObject._wordBank = DirectCast(clonedObject.WordBank.Clone, DocData.WordBank)
        clonedObject._answerBank = DirectCast(clonedObject.AnswerBank.Clone, DocData.AnswerBank)

        Dim items As New MyCollections.TCollection(Of ActivityItem)
        For Each item As ActivityItem In clonedObject.Items
            Dim itemCopy As ActivityItem = TryCast(item.Clone, ActivityItem)
            items.Add(If(itemCopy, item))
        Next
        clonedObject._items = items

        clonedObject._wordBankWords = New MyCollections.TCollection(Of String)(New List(Of String)(clonedObject.WordBankWords))

        Return Element.CloneBase(clonedObject)
    End Function

    Public Overrides Function Clone() As Object
        Return CloneBase(DirectCast(MemberwiseClone(), Activity))
    End Function

#End Region

End Class
