' Builds a word-placement puzzle: chosen words are laid into a grid of squares, and a bank below
' the grid lists the words grouped by length. GenerateNewData picks the active words and can
' concatenate them. It builds a TempFrameworkTable, copies its grid into MyTable, keeps its
' MyFrameworks and records any words it could not place. CreateWordBankItems then turns those
' frameworks into heading and word rows, and CreateWordBank builds the bank table from a clone of
' those rows, so the three must run in that order. RefreshTable restyles both tables for a column
' width and regenerates when the page height shrinks below the grid. AddToDisplayColumn stacks the
' instructions, grid and optional bank into one display element.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Math
Imports System.Windows.Forms


Imports ZallaLor.VocabularyWF5.Elements
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Dialogs
Imports ZallaLor.VocabularyWF5.Utilities
Imports System.Xml


Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace Wordlists


    Public Class Framework
        Inherits WordlistActivity

        ''' <summary>
        ''' Filled by GenerateNewData from the builder's frameworks and read by CreateWordBankItems.
        ''' WriteElement does not save it, so after an open the bank is rebuilt from the saved
        ''' MyWordBankItems rather than from this field.
        ''' </summary>
        Private m_myFrameworks As New TCollection(Of MyFramework)
        ''' <summary>
        ''' Words chosen by GetActiveWords, after concatenation when Concatenate is on. They are
        ''' saved and restored under "ActiveWords".
        ''' </summary>
        Private m_activeWords As New TCollection(Of WordItem)

        ''' <summary>
        ''' Grid shown in the document. GenerateNewData fills it through Transfer, and RefreshTable
        ''' restyles it.
        ''' </summary>
        Private _myTable As New FrameworkTable
        Public Property MyTable() As FrameworkTable
            Get
                Return _myTable
            End Get
            Set(ByVal value As FrameworkTable)
                _myTable = value
            End Set
        End Property

        ''' <summary>
        ''' Word bank table. CreateWordBank builds it from a clone of MyWordBankItems, and
        ''' RefreshTable restyles it.
        ''' </summary>
        Private _myWordBankTable As New FrameworkWordBankTable
        Public Property MyWordBankTable() As FrameworkWordBankTable
            Get
                Return _myWordBankTable
            End Get
            Set(ByVal value As FrameworkWordBankTable)
                _myWordBankTable = value
            End Set
        End Property

        Private _myWordBank As New FrameworkWordBankProperties
        Public Property MyWordBank() As FrameworkWordBankProperties
            Get
                Return _myWordBank
            End Get
            Set(ByVal Value As FrameworkWordBankProperties)
                _myWordBank = Value
            End Set
        End Property

        ''' <summary>
        ''' Bank rows in display order: a blank spacer, a length heading, then that length's words.
        ''' The property is read-only, but CreateWordBankItems clears and refills its contents, and
        ''' ReadElement restores them.
        ''' </summary>
        Private _myWordBankItems As New TCollection(Of FrameworkItem)
        Public ReadOnly Property MyWordBankItems() As TCollection(Of FrameworkItem)
            Get
                Return _myWordBankItems
            End Get
        End Property

        ''' <summary>
        ''' When True, GenerateNewData passes the active words through PerformConcatenation before
        ''' the grid is built.
        ''' </summary>
        Private _concatenate As Boolean = True
        <Browsable(True), PropertyValueDisplayedAs(New String() {"", ""})> _
        Public Property Concatenate() As Boolean
            Get
                Return _concatenate
            End Get
            Set(ByVal value As Boolean)
                _concatenate = value
            End Set
        End Property

        ''' <summary>
        ''' Square size that Build and MyTable.Refresh use to size the grid.
        ''' </summary>
        Private _squareSize As Integer = 25
        ''' <summary>
        ''' The property grid attaches a 15 to 50 min/max validator; the setter itself does not
        ''' check the range.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {15, 50})> _
        Public Property SquareSize() As Integer
            Get
                Return _squareSize
            End Get
            Set(ByVal Value As Integer)
                _squareSize = Value
                ' Sizes the activity font to 45% of the square. CInt rounds to the nearest
                ' integer, with halves going to the even value: 25 gives 11.25, so 11; 15 gives
                ' 6.75, so 7; 50 gives 22.5, so 22.
                Me.Appearance.MyFont = New Font(Me.Appearance.MyFont.Name, CInt(Me._squareSize * 0.45), Me.Appearance.MyFont.Style)
            End Set
        End Property

        ''' <summary>
        ''' Passed to Build so that words which cannot be linked to other words may still be placed
        ''' on their own.
        ''' </summary>
        Private _allowUnconnected As Boolean = True
        <Browsable(True), PropertyValueDisplayedAs(New String() {"", ""})> _
        Public Property AllowUnconnected() As Boolean
            Get
                Return Me._allowUnconnected
            End Get
            Set(ByVal value As Boolean)
                _allowUnconnected = value
            End Set
        End Property

        ''' <summary>
        ''' Case used when MyTable.Refresh draws the grid letters. The word bank uses its own
        ''' MyWordBank.TextCase.
        ''' </summary>
        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase
        <Browsable(True), PropertyValueDisplayedAs(New String() {"Lowercase", "Uppercase", "Original Case"})> _
        Public Property TextCase() As TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(ByVal Value As TextCaseExtendedEnumeration)
                _textCase = Value
            End Set
        End Property

        Private _gridLineColor As Color = Color.Gray
        <Browsable(True), Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor()> _
        Public Property GridLineColor() As Color
            Get
                Return Me._gridLineColor
            End Get
            Set(ByVal Value As Color)
                Me._gridLineColor = Value
            End Set
        End Property

        ''' <summary>
        ''' Passed to MyTable.Refresh along with the background color.
        ''' </summary>
        Private _orphanedSquareColor As Color = Color.Silver
        <Browsable(True), Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor()> _
        Public Property OrphanedSquareColor() As Color
            Get
                Return Me._orphanedSquareColor
            End Get
            Set(ByVal Value As Color)
                Me._orphanedSquareColor = Value
            End Set
        End Property

        ''' <summary>
        ''' Hint proportion passed to MyTable.Refresh together with HintsColor. It takes effect at
        ''' refresh, not at generation.
        ''' </summary>
        Private _hints As FrameworkHintsEnumeration = FrameworkHintsEnumeration.None
        <Browsable(True), PropertyValueDisplayedAs(New String() {"None", "5% Hints", "10% Hints", "20% Hints", "33% Hints", "First Letter"})> _
        Public Property Hints() As FrameworkHintsEnumeration
            Get
                Return _hints
            End Get
            Set(ByVal Value As FrameworkHintsEnumeration)
                _hints = Value
            End Set
        End Property

        Private _hintsColor As Color = Color.Black
        <Browsable(True), Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor()> _
        Public Property HintsColor() As Color
            Get
                Return Me._hintsColor
            End Get
            Set(ByVal Value As Color)
                Me._hintsColor = Value
            End Set
        End Property

        ''' <summary>
        ''' Page height recorded at the last generation. RefreshTable compares it with the workspace
        ''' page height to detect a page change.
        ''' </summary>
        Private _currentPageHeight As Integer
        <Browsable(True)> _
        Public Property CurrentPageHeight() As Integer
            Get
                Return _currentPageHeight
            End Get
            Set(ByVal value As Integer)
                _currentPageHeight = value
            End Set
        End Property

        ''' <summary>
        ''' Fills the property grid: general entries under the category from GetInitialProperties, a
        ''' Hints subcategory, then the Appearance, Instructions and word bank sections. Word count,
        ''' Concatenate, Square Size and Allow Unconnected feed GetActiveWords or Build, so they
        ''' carry the ActivityGenerate tag. Case, colors and hints reach only the Refresh calls, so
        ''' they carry DocumentRefresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then Throw New System.ArgumentNullException("propGrid")

            Dim p As PropertyEnumerator = Nothing
            Dim pSub As PropertyEnumerator = Nothing
            Dim pSubSub As PropertyEnumerator = Nothing

            p = GetInitialProperties(propGrid)

            'pGeneral
            pSub = propGrid.AppendProperty(p, 4, "Number of Words", Me, "NumberOfQuestions", "")
            pSub.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            pSub.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            pSub.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

            pSub = propGrid.AppendProperty(p, 2, "Show Unplaced Words Warning", Me, "ShowUnplacedWordWarning", "")
            pSub.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            pSub.Property.Value.Look = New PropertyCheckboxLook
            pSub.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            pSub.Property.Comment = "Determine whether a warning will be shown when there are unplaced words."

            pSub = propGrid.AppendProperty(p, 2, "Concatenate", Me, "Concatenate", "")
            pSub.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            pSub.Property.Value.Look = New PropertyCheckboxLook
            pSub.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            pSub.Property.Comment = "Determine whether compound, hyphenated, and punctuated words or phrases are concatenated."

            pSub = propGrid.AppendProperty(p, 4, "Square Size", Me, "SquareSize", "")
            pSub.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            pSub.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            pSub.Property.Comment = "Specify the size of the framework squares in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Activity fonts will be automatically adjusted for best fit. Range 15 to 50."

            pSub = propGrid.AppendProperty(p, 2, "Allow Unconnected", Me, "AllowUnconnected", "")
            pSub.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            pSub.Property.Value.Look = New PropertyCheckboxLook
            pSub.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            pSub.Property.Comment = "Allows words that cannot be connected to other words to be placed in Framework with no connection."


            pSub = propGrid.AppendProperty(p, 3, "Text Case", Me, "TextCase", "")
            pSub.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            pSub.Property.Value.Look = New PropertyRadioButtonLook
            ' One row per displayed choice, so each radio button gets its own line. Text Case
            ' lists three labels, so its entry is three rows tall.
            pSub.Property.HeightMultiplier = pSub.Property.Value.GetDisplayedValues.Length
            pSub.Property.Comment = "Specify the case the activity text is displayed in."
            pSub.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            pSub = propGrid.AppendProperty(p, 1, "Line Color", Me, "GridLineColor", "")
            pSub.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            pSub.Property.Comment = "Specify the color used to display the boxes around the words. Press the ellipsis button to display the color selection dialog."

            pSub = propGrid.AppendProperty(p, 1, "Orphaned Square Color", Me, "OrphanedSquareColor", "")
            pSub.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            pSub.Property.Comment = "Specify the color used for single enclosed blank squares when the background color is white. Press the ellipsis button to display the color selection dialog."

            ' Proportion and Color are nested under this subcategory rather than under the general
            ' category.
            pSub = propGrid.AppendSubCategory(p, 1, "Hints")

            pSubSub = propGrid.AppendProperty(pSub, 3, "Proportion", Me, "Hints", "")
            pSubSub.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            pSubSub.Property.Value.Look = New PropertyRadioButtonLook
            pSubSub.Property.HeightMultiplier = pSubSub.Property.Value.GetDisplayedValues.Length
            pSubSub.Property.Comment = "Adds or clears hints."
            pSubSub.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            pSubSub = propGrid.AppendProperty(pSub, 1, "Color", Me, "HintsColor", "")
            pSubSub.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            pSubSub.Property.Comment = "Specify the color used to display the hints. Press the ellipsis button to display the color selection dialog."

            ' The sections are appended in order after the general entries: appearance, then
            ' instructions, then the word bank.
            Me.Appearance.GetProperties(propGrid)

            Me.Instructions.GetProperties(propGrid)

            Me.MyWordBank.GetWordBankProperties(propGrid)

        End Sub

        ''' <summary>
        ''' Sets the element name used as the XML start element, the default instructions, no
        ''' sub-numbering, and ten words.
        ''' </summary>
        Public Sub New()
            ElementName = "Wordlists.Framework"
            Name = "Framework"
            Instructions.MyText = "Below the blank puzzle grid is a list of words. Place the words in the correct place on the grid. Tip: Start with letter sizes that have the fewest words. So if there are only 2 words with 7 letters and 5 words with 4 letters, try placing the 7 letter words first."
            HasSubNumbering = False
            NumberOfQuestions = 10
        End Sub

        ''' <summary>
        ''' Order matters: CreateWordBankItems reads the m_myFrameworks set by GenerateNewData, and
        ''' CreateWordBank reads the items just created. The base generation runs last.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateWordBankItems()
            CreateWordBank()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' After an open, the grid and bank items were already read by ReadElement. Only the bank
        ''' table is rebuilt from those items, with no new word placement.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            CreateWordBank()
            MyBase.SetupAfterOpen()
        End Sub

        Public Overrides Sub Refresh()
            MyBase.Refresh()
        End Sub

        ''' <summary>
        ''' Records the page height, picks and optionally concatenates the words, then measures the
        ''' instructions at the page width minus left and right padding. That height is passed to
        ''' Build with the square size and the summed vertical and horizontal padding.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            CurrentPageHeight = My.Forms.FormWorkspace.CurrentPageHeight
            m_activeWords = GetActiveWords(NumberOfQuestions, True)
            If Me.Concatenate Then
                m_activeWords = PerformConcatenation(m_activeWords)
            End If
            Dim instructionsHeight As Integer = GetInstructionsHeight(Instructions.MyText, Instructions.MyFont, My.Forms.FormWorkspace.CurrentPageWidth - Appearance.Padding.Left - Appearance.Padding.Right, Instructions.Spacing)

            Dim myTempTable As New TempFrameworkTable
            myTempTable.Build(m_activeWords, Me.AllowUnconnected, Me.SquareSize, instructionsHeight, Me.Appearance.Padding.Top + Me.Appearance.Padding.Bottom, Me.Appearance.Padding.Left + Me.Appearance.Padding.Right)
            ' The builder's frameworks drive the word bank, and its grid is copied into MyTable.
            m_myFrameworks = myTempTable.MyFrameworks
            MyTable.Transfer(myTempTable)

            ' Cleared first so the list holds only this build's misses. IsUnplacedWords records
            ' whether there were any, and only the Word of each unplaced entry is kept.
            UnplacedWords.Clear()
            If myTempTable.UnplacedWords.Count > 0 Then
                Me.IsUnplacedWords = True
                For i As Integer = 0 To myTempTable.UnplacedWords.Count - 1
                    UnplacedWords.Add(myTempTable.UnplacedWords(i).Word)
                Next
            Else
                Me.IsUnplacedWords = False
            End If
        End Sub

        ''' <summary>
        ''' Groups the frameworks by the length of their trimmed Word, for lengths 0 to 26 in
        ''' ascending order. Within a group the order follows m_myFrameworks. Words longer than 26
        ''' get no bank row, and no frameworks give an empty list. For CAT, DOG and HORSE the rows
        ''' are " ", "3 " &amp; Headings, CAT, DOG, " ", "5 " &amp; Headings, HORSE.
        ''' </summary>
        Private Sub CreateWordBankItems()

            MyWordBankItems.Clear()
            Dim needHeadingTitle As Boolean
            Dim myFrameworkItem As FrameworkItem
            Dim bankDescription As String = MyWordBank.Headings
            For currentWordLength As Integer = 0 To 26
                ' Despite its name, needHeadingTitle becomes True once this length's spacer and
                ' heading have been added. It is reset for each length so every non-empty group
                ' gets exactly one heading.
                needHeadingTitle = False

                For Each myFramework As MyFramework In m_myFrameworks
                    ' Grouping uses Word, but the row text is OriginalWord. When the two differ, a
                    ' word is listed under the length of its Word.
                    If myFramework.Word.Trim.Length = currentWordLength Then
                        If needHeadingTitle = False Then
                            ' The single-space item acts as a blank spacer row ahead of each
                            ' group's heading.
                            myFrameworkItem = New FrameworkItem(" ")
                            MyWordBankItems.Add(myFrameworkItem)
                            myFrameworkItem = New FrameworkItem(CStr(currentWordLength) & " " & bankDescription)
                            ' IsTitle marks the heading row so it can be told apart from the word
                            ' rows.
                            myFrameworkItem.IsTitle = True
                            MyWordBankItems.Add(myFrameworkItem)
                            myFrameworkItem = New FrameworkItem(myFramework.OriginalWord.Trim)
                            MyWordBankItems.Add(myFrameworkItem)
                            needHeadingTitle = True
                        Else
                            myFrameworkItem = New FrameworkItem(myFramework.OriginalWord.Trim)
                            MyWordBankItems.Add(myFrameworkItem)
                        End If
                    End If
                Next
            Next

        End Sub

        Private Sub CreateWordBank()
            ' The table is built from a clone of the list rather than from MyWordBankItems itself.
            MyWordBankTable.Build(CType(MyWordBankItems.Clone, TCollection(Of FrameworkItem)))
        End Sub

        ''' <summary>
        ''' Restyles both tables for the given column width. If the workspace page height differs
        ''' from the one recorded, the new height is stored first. The activity is then fully
        ''' regenerated only when the page is now shorter than the grid plus 100. For a grid 700
        ''' high, a page of 750 regenerates because 750 &lt; 800, while a page of 900 just records
        ''' the height.
        ''' </summary>
        Public Sub RefreshTable(ByVal columnWidth As Integer)
            If CurrentPageHeight <> My.Forms.FormWorkspace.CurrentPageHeight Then
                CurrentPageHeight = My.Forms.FormWorkspace.CurrentPageHeight
                If CurrentPageHeight < MyTable.Height + 100 Then
                    GenerateNewData()
                    CreateWordBankItems()
                    CreateWordBank()
                End If
            End If
            ' Runs on every call, whether or not regeneration happened, so the current fonts,
            ' colors, case and hints are always applied at this width.
            MyTable.Refresh(Appearance.MyFont, Appearance.MyKeyColor, columnWidth, SquareSize, TextCase, GridLineColor, OrphanedSquareColor, Appearance.MyBackgroundColor, Hints, HintsColor)
            MyWordBankTable.Refresh(MyWordBank.Columns, columnWidth, MyWordBank.MyFont, MyWordBank.MyColor, MyWordBank.VerticalSpacing, MyWordBank.TextCase, MyWordBank.BorderVisible, MyWordBank.BorderColor, MyWordBank.BorderWidth)
        End Sub

        ''' <summary>
        ''' Applies the font to the word bank when the WordBanks flag is set. The base class handles
        ''' the remaining targets.
        ''' </summary>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newFont As System.Drawing.Font)
            If applyChangeTo.WordBanks = True Then
                Me.MyWordBank.MyFont = newFont
            End If
            MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
        End Sub

        ''' <summary>
        ''' Same pattern as the font change, but for the word bank's text color.
        ''' </summary>
        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newColor As System.Drawing.Color)
            If applyChangeTo.WordBanks = True Then
                Me.MyWordBank.MyColor = newColor
            End If
            MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
        End Sub

        ''' <summary>
        ''' Lays the activity into a display column: the width is reduced for padding and borders,
        ''' RefreshTable is run at that width, and then stacks are added. The instructions and grid
        ''' share one stack, and the word bank gets a second stack only when visible.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            Dim topMargin As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
            Dim bottomMargin As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth
            ' Left padding plus border and right padding plus border, less two more border widths.
            ' A column of 700 with padding 10 and 10 and border 2 gives 700 - 12 - 12 - 4 = 672.
            Dim newWidth As Integer = column.Width - topMargin - bottomMargin - Appearance.Border.LineWidth * 2
            ' This can regenerate the whole activity if the page height changed, so it runs before
            ' any table is positioned.
            RefreshTable(newWidth)

            Dim myDisplayElement As DisplayElement = Nothing
            Dim myDisplayStack As DisplayStack = Nothing

            Try

                myDisplayElement = New DisplayElement
                myDisplayElement.DataElementIndex = Index
                myDisplayElement.DataSectionIndex = column.SectionIndex
                myDisplayElement.Width = column.Width
                myDisplayElement.BackgroundColor = Appearance.MyBackgroundColor
                myDisplayElement.Padding = Appearance.Padding
                myDisplayElement.Border = Appearance.Border

                '************  instructions row

                myDisplayStack = New DisplayStack(newWidth, topMargin)
                ' The instructions are added first, so the grid below starts at the stack's
                ' CurrentTop after them.
                Instructions.AddToDisplayRow(myDisplayStack, Index, Numbering.MyFont, Numbering.MyColor)

                '************ table stack
                MyTable.ElementIndex = Index
                MyTable.SectionIndex = column.SectionIndex
                MyTable.SetLocationLeft(myDisplayStack.CurrentLeft, myDisplayStack.Width)
                MyTable.SetLocationTop(myDisplayStack.CurrentTop)
                ' A clone of MyTable is added rather than MyTable itself. The grid height then
                ' advances the stack's top and height, and the stack height is added to the
                ' element.
                myDisplayStack.MyItems.Add(CType(MyTable.Clone, Item))
                myDisplayStack.CurrentTop += MyTable.Height
                myDisplayStack.Height += MyTable.Height
                myDisplayElement.Height += myDisplayStack.Height
                myDisplayElement.DisplayStacks.Add(myDisplayStack)

                '****************word bank

                If MyWordBank.Visible = True Then

                    myDisplayStack = New DisplayStack(newWidth, topMargin)
                    MyWordBankTable.ElementIndex = Index
                    MyWordBankTable.SectionIndex = column.SectionIndex
                    MyWordBankTable.SetLocationLeft(myDisplayStack.CurrentLeft, myDisplayStack.Width)
                    ' The bank is pushed down by the bank's PaddingTop. The same amount is added
                    ' to the stack's top and height below, so the layout and the measured height
                    ' agree.
                    MyWordBankTable.SetLocationTop(myDisplayStack.CurrentTop + MyWordBank.PaddingTop)
                    myDisplayStack.MyItems.Add(CType(MyWordBankTable.Clone, Item))
                    myDisplayStack.CurrentTop += MyWordBankTable.Height + MyWordBank.PaddingTop
                    myDisplayStack.Height += MyWordBankTable.Height + MyWordBank.PaddingTop
                    myDisplayElement.Height += myDisplayStack.Height
                    myDisplayElement.DisplayStacks.Add(myDisplayStack)

                End If

                ' The element's final height adds top and bottom padding and two border widths.
                ' With stacks of 600, padding 10 and 10 and border 2, the element is 600 + 20 + 4
                ' = 624.
                myDisplayElement.Height += (Appearance.Padding.Top + Appearance.Padding.Bottom + Appearance.Border.LineWidth * 2)

                column.Height += myDisplayElement.Height

                column.Elements.Add(myDisplayElement)

            Finally

            End Try

        End Sub

        ''' <summary>
        ''' Handles the word bank font button itself and passes every other property id to the base
        ''' class. It returns True when the font was changed.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            Select Case propertyId
                Case PropertyIdEnumeration.ButtonEditAnswerBankFont
                    Return EditMyWordBankFont()
                Case Else
                    Return MyBase.EditItem(propertyId)
            End Select
        End Function

        ''' <summary>
        ''' The dialog edits a clone of the bank font, and a clone of its result is stored only on
        ''' OK. Cancel leaves the font untouched and returns False.
        ''' </summary>
        Private Function EditMyWordBankFont() As Boolean
            Using fontDialog As New FormFontDialog
                fontDialog.HideColorOption = True
                fontDialog.MyFont = CType(MyWordBank.MyFont.Clone, Font)
                If fontDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Me.MyWordBank.MyFont = CType(fontDialog.MyFont.Clone, Font)
                    Return True
                End If
                Return False
            End Using
        End Function

        ''' <summary>
        ''' Writes the full element: general properties, active words, grid, bank properties, bank
        ''' rows, then base data. ReadElement reads them back in the same order. A null writer
        ''' throws.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New System.ArgumentNullException("writer")
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = WriteProperties(writer, Me, "General")
            writer = m_activeWords.WriteXml(writer, "ActiveWords")
            writer = MyTable.WriteTable(writer)
            writer = MyWordBank.WriteProperties(writer)
            writer = MyWordBankItems.WriteXml(writer, "FrameworkItems")
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Writes only settings (general and word bank properties) and no words or tables. It pairs
        ''' with ReadOptions.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New System.ArgumentNullException("writer")
            writer = WriteProperties(writer, Me, "General")
            writer = MyWordBank.WriteProperties(writer)
            Return MyBase.WriteOptions(writer)
        End Function

        ''' <summary>
        ''' Mirrors WriteElement's order. A null iterator is ignored and nothing is read.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                ReadProperties(myIterator, Me, "General")
                m_activeWords.ReadXml(myIterator, "ActiveWords", "Wordlists.WordItem")
                MyTable.ReadTable(myIterator)
                MyWordBank.ReadProperties(myIterator)
                MyWordBankItems.ReadXml(myIterator, "FrameworkItems", "Wordlists.FrameworkItem")
                MyBase.ReadElement(myIterator)
            End If
        End Sub

        ''' <summary>
        ''' Reads back only what WriteOptions wrote.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                ReadProperties(myIterator, Me, "General")
                MyWordBank.ReadProperties(myIterator)
                MyBase.ReadOptions(myIterator)
            End If
        End Sub

        ''' <summary>
        ''' MemberwiseClone shares reference fields. The two tables and MyWordBankItems are replaced
        ''' with clones here; m_myFrameworks and m_activeWords are not reassigned by this method.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim tmp As Framework = CType(MemberwiseClone(), Framework)
            tmp.MyTable = CType(MyTable.Clone, FrameworkTable)
            tmp.MyWordBankTable = CType(MyWordBankTable.Clone, FrameworkWordBankTable)
            tmp._myWordBankItems = CType(MyWordBankItems.Clone, TCollection(Of FrameworkItem))
            tmp = CType(CloneBase(tmp), Framework)
            Return tmp
        End Function

    End Class

    ''' <summary>
    ''' One word bank row: a blank spacer, a length heading (IsTitle True) or a word. Its properties
    ''' are written and read through WriteProperties and ReadProperties under the "FrameworkItem"
    ''' name.
    ''' </summary>
    Public Class FrameworkItem
        Implements IWriteRead
        Implements ICloneable

        Private _word As String
        <Browsable(True)> _
        Public Property Word() As String
            Get
                Return _word
            End Get
            Set(ByVal value As String)
                _word = value
            End Set
        End Property

        Private _isTitle As Boolean
        <Browsable(True)> _
        Public Property IsTitle() As Boolean
            Get
                Return _isTitle
            End Get
            Set(ByVal value As Boolean)
                _isTitle = value
            End Set
        End Property

        ''' <summary>
        ''' Creates an empty item whose fields can be filled afterwards, as ReadXml does through
        ''' ReadProperties.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(ByVal word As String)
            Me.Word = word
        End Sub

        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
            If Not myIterator Is Nothing Then
                ReadProperties(myIterator, Me)
            End If
        End Sub

        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
            If Not myWriter Is Nothing Then
                myWriter = WriteProperties(myWriter, Me, "FrameworkItem")
            End If
            Return myWriter
        End Function

        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' Both fields are a String and a Boolean, so the member-wise copy leaves nothing
            ' shared that can change under either item.
            Dim tmp As FrameworkItem = CType(MemberwiseClone(), FrameworkItem)
            Return tmp
        End Function

    End Class

    ''' <summary>
    ''' Data for one word in the grid. Word is what CreateWordBankItems measures for grouping,
    ''' OriginalWord is the text shown in the bank, and Characters holds FrameworkCharacter entries.
    ''' </summary>
    Public Class MyFramework

        Private _index As Integer
        <Browsable(True)> _
        Public Property Index() As Integer
            Get
                Return Me._index
            End Get
            Set(ByVal Value As Integer)
                Me._index = Value
            End Set
        End Property

        Private _wordIndex As Integer
        Public Property WordIndex() As Integer
            Get
                Return Me._wordIndex
            End Get
            Set(ByVal Value As Integer)
                Me._wordIndex = Value
            End Set
        End Property

        Private _word As String = String.Empty
        <Browsable(True)> _
        Public Property Word() As String
            Get
                Return Me._word
            End Get
            Set(ByVal Value As String)
                Me._word = Value
            End Set
        End Property

        Private _originalWord As String = String.Empty
        Public Property OriginalWord() As String
            Get
                Return Me._originalWord
            End Get
            Set(ByVal Value As String)
                Me._originalWord = Value
            End Set
        End Property

        Private _clue As String = String.Empty
        <Browsable(True)> _
        Public Property Clue() As String
            Get
                Return Me._clue
            End Get
            Set(ByVal Value As String)
                Me._clue = Value
            End Set
        End Property

        Private _orientation As String = String.Empty
        <Browsable(True)> _
        Public Property Orientation() As String
            Get
                Return _orientation
            End Get
            Set(ByVal value As String)
                _orientation = value
            End Set
        End Property

        ''' <summary>
        ''' Shared, so there is one value for all MyFramework instances rather than one per word.
        ''' </summary>
        Private Shared _FrameworkNumber As Integer
        Public Shared Property FrameworkNumber() As Integer
            Get
                Return _FrameworkNumber
            End Get
            Set(ByVal value As Integer)
                _FrameworkNumber = value
            End Set
        End Property

        Private _wordNumber As Integer
        Public Property WordNumber() As Integer
            Get
                Return _wordNumber
            End Get
            Set(ByVal value As Integer)
                _wordNumber = value
            End Set
        End Property

        ''' <summary>
        ''' The property returns the collection itself and cannot be reassigned; only its contents
        ''' can change.
        ''' </summary>
        Private _characters As New TCollection(Of FrameworkCharacter)
        Public ReadOnly Property Characters() As TCollection(Of FrameworkCharacter)
            Get
                Return _characters
            End Get
        End Property

        Private _modifiedWord As String = String.Empty

        Public Property ModifiedWord() As String
            Get
                Return _modifiedWord
            End Get
            Set(ByVal value As String)
                _modifiedWord = value
            End Set
        End Property

    End Class

End Namespace
