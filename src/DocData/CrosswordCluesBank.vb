Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Wordlists

Namespace DocData
    ''' <summary>
    ''' The headings of the crossword clue lists.
    ''' </summary>
    Public Class CrosswordCluesHeadings
        Implements ICloneable

        ''' <summary>
        ''' Heading text printed above the Across list; the setter keeps it from being Nothing, so
        ''' BuildLines can call Trim on it without a null check.
        ''' </summary>
        Private _across As String = "Across"
        <Browsable(True)> _
        Public Property Across() As String
            Get
                Return _across
            End Get
            Set(ByVal value As String)
                ' Nothing becomes an empty string; an empty or blank heading makes BuildLines
                ' leave out the heading line entirely, so that list starts directly with its first
                ' clue.
                _across = If(value, String.Empty)
            End Set
        End Property

        Private _down As String = "Down"
        <Browsable(True)> _
        Public Property Down() As String
            Get
                Return _down
            End Get
            Set(ByVal value As String)
                _down = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Text shown in the grid's font row with its edit button; only the MyFont setter fills it,
        ''' and assigning this property directly does not change MyFont.
        ''' </summary>
        Private _editMyFont As String = String.Empty
        Public Property EditMyFont() As String
            Get
                Return _editMyFont
            End Get
            Set(ByVal value As String)
                _editMyFont = value
            End Set
        End Property

        Private _myFont As Font
        <Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                If _myFont IsNot Nothing Then
                    ' Builds the displayed text from the font, e.g. Arial at 10.5 points bold
                    ' gives "Arial, 10.5, Bold"; the invariant culture keeps the decimal point
                    ' regardless of the user's locale.
                    _editMyFont = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _myFont.Name, _myFont.Size, _myFont.Style)
                Else
                    _editMyFont = String.Empty
                End If
            End Set
        End Property

        Private _myColor As Color = Color.Black
        <Browsable(True), Editor(GetType(EditorColor), GetType(UITypeEditor)), ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property

        Public Function Clone() As Object Implements ICloneable.Clone
            ' MemberwiseClone is shallow, so the copy and the original refer to the same Font
            ' object; only the strings and the Color value are independent.
            Return MemberwiseClone()
        End Function
    End Class

    ''' <summary>
    ''' The Across and Down clue lists of a crossword, printed side by side below the grid (or
    ''' across the full width when one of them is hidden).
    ''' </summary>
    Public Class CrosswordCluesBank
        Implements ICloneable

        ''' <summary>
        ''' ColumnGap is the space between the Across and Down columns; NumberGap is the space
        ''' between a clue number and its text, both in layout units.
        ''' </summary>
        Private Const ColumnGap As Integer = 20
        Private Const NumberGap As Integer = 6

#Region " Properties "

        Private _clueSets As ClueSetEnumeration = ClueSetEnumeration.Clues1
        <Browsable(True), PropertyValueDisplayedAs("Clues 1", "Clues 2", "Clues 3")> _
        Public Property ClueSets() As ClueSetEnumeration
            Get
                Return _clueSets
            End Get
            Set(ByVal value As ClueSetEnumeration)
                _clueSets = value
            End Set
        End Property

        ''' <summary>
        ''' With only one of HideAcross and HideDown set, the remaining list takes the full width;
        ''' with both set, AddToDisplayElement adds nothing at all.
        ''' </summary>
        Private _hideAcross As Boolean
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property HideAcross() As Boolean
            Get
                Return _hideAcross
            End Get
            Set(ByVal value As Boolean)
                _hideAcross = value
            End Set
        End Property

        Private _hideDown As Boolean
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property HideDown() As Boolean
            Get
                Return _hideDown
            End Get
            Set(ByVal value As Boolean)
                _hideDown = value
            End Set
        End Property

        Private _editMyFont As String = String.Empty
        Public Property EditMyFont() As String
            Get
                Return _editMyFont
            End Get
            Set(ByVal value As String)
                _editMyFont = value
            End Set
        End Property

        Private _myFont As Font
        <Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                If _myFont IsNot Nothing Then
                    _editMyFont = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _myFont.Name, _myFont.Size, _myFont.Style)
                Else
                    _editMyFont = String.Empty
                End If
            End Set
        End Property

        Private _myColor As Color = Color.Black
        <Browsable(True), Editor(GetType(EditorColor), GetType(UITypeEditor)), ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property

        ''' <summary>
        ''' Added only to the top of the first printed line, so the gap appears once between the
        ''' content above and the lists.
        ''' </summary>
        Private _topSpacing As Integer = 15
        ''' <summary>
        ''' Space between the grid and the clue lists, in 100ths of an inch.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property TopSpacing() As Integer
            Get
                Return _topSpacing
            End Get
            Set(ByVal value As Integer)
                _topSpacing = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the heading texts, font and color; Clone gives each copy its own instance so
        ''' heading edits on one copy do not reach the other.
        ''' </summary>
        Private _headings As New CrosswordCluesHeadings
        <Browsable(False)> _
        Public Property Headings() As CrosswordCluesHeadings
            Get
                Return _headings
            End Get
            Set(ByVal value As CrosswordCluesHeadings)
                _headings = value
            End Set
        End Property

        ''' <summary>
        ''' Hold only numbered clues, filled by Create through CopyClues; both start empty, so a
        ''' layout before Create prints just the headings.
        ''' </summary>
        Private m_acrossItems As New List(Of CrosswordCluesItem)
        Private m_downItems As New List(Of CrosswordCluesItem)

#End Region

        Public Sub New()
            ' The clue font is a clone of the application default, so later changes to this
            ' element's font object do not touch the shared default.
            MyFont = CType(FormWorkspace.AppSettings.DefaultCluesFont.Clone, Font)
            MyColor = FormWorkspace.AppSettings.DefaultCluesColor
            Dim headingFont As Font = FormWorkspace.AppSettings.DefaultCluesFont
            ' Or keeps any italic or underline of the default style and adds bold; the heading
            ' color is copied from the clue color only here, not kept in step later.
            Headings.MyFont = New Font(headingFont.Name, headingFont.Size, headingFont.Style Or FontStyle.Bold)
            Headings.MyColor = MyColor
        End Sub

#Region " Clues "

        ''' <summary>
        ''' Takes the two clue lists. An item without a clue number is a heading line; the lists
        ''' print the current heading texts instead.
        ''' </summary>
        Public Sub Create(ByVal acrossItems As TCollection(Of CrosswordCluesItem), ByVal downItems As TCollection(Of CrosswordCluesItem))
            ' Replaces both lists; the stored items are clones filtered by CopyClues, not the
            ' caller's collections, so later changes to those collections do not reach the stored
            ' lists.
            m_acrossItems = CopyClues(acrossItems)
            m_downItems = CopyClues(downItems)
        End Sub

        Private Shared Function CopyClues(ByVal source As TCollection(Of CrosswordCluesItem)) As List(Of CrosswordCluesItem)
            Dim clues As New List(Of CrosswordCluesItem)
            If source IsNot Nothing Then
                For Each item As CrosswordCluesItem In source
                    ' Skips Nothing entries and items whose ClueNumber is Nothing or empty (the
                    ' heading lines of the source); a Nothing source yields an empty list rather
                    ' than an exception.
                    If item IsNot Nothing AndAlso item.ClueNumber IsNot Nothing AndAlso item.ClueNumber <> String.Empty Then
                        clues.Add(DirectCast(item.Clone, CrosswordCluesItem))
                    End If
                Next
            End If
            Return clues
        End Function

        ''' <summary>
        ''' Makes sure the lists have fonts to print with after options were read.
        ''' </summary>
        Public Sub RefreshFormat()
            ' Order matters: MyFont is filled first so the next line can fall back to a clone of
            ' it; that fallback heading font is not bold, unlike the one from the constructor.
            If MyFont Is Nothing Then MyFont = CType(FormWorkspace.AppSettings.DefaultCluesFont.Clone, Font)
            If Headings.MyFont Is Nothing Then Headings.MyFont = CType(MyFont.Clone, Font)
        End Sub

#End Region

#Region " Layout "

        ''' <summary>
        ''' Lays the visible lists out below the element's current content: a heading, then each
        ''' clue with its number in front and its text wrapped under itself. Each printed line is
        ''' one display stack, so a page may break between lines.
        ''' </summary>
        Public Sub AddToDisplayElement(ByVal displayElement As DisplayElement)
            If displayElement Is Nothing Then Throw New ArgumentNullException("displayElement")
            ' Runs before any measuring because BuildLines reads MyFont and Headings.MyFont and
            ' would fail on a missing font.
            RefreshFormat()

            Dim lists As New List(Of List(Of Item))
            Dim left As Integer = displayElement.Padding.Left + displayElement.Border.LineWidth
            ' Usable width between padding and border; e.g. width 700, padding 10 and 10, border 2
            ' gives left 12 and width 700 - 12 - 10 - 6 = 672.
            Dim width As Integer = displayElement.Width - left - displayElement.Padding.Right - displayElement.Border.LineWidth * 3
            Dim columnCount As Integer = If(HideAcross, 0, 1) + If(HideDown, 0, 1)
            ' Both lists hidden: the element's height and stacks stay unchanged.
            If columnCount = 0 Then Return
            ' Integer division; with width 672 and two columns each gets (672 - 20) \ 2 = 326, and
            ' the second column starts at 12 + 326 + 20 = 358.
            Dim columnWidth As Integer = (width - ColumnGap * (columnCount - 1)) \ columnCount

            Dim columnLeft As Integer = left
            If Not HideAcross Then
                lists.Add(BuildLines(Headings.Across, m_acrossItems, columnLeft, columnWidth, displayElement))
                columnLeft += columnWidth + ColumnGap
            End If
            If Not HideDown Then
                lists.Add(BuildLines(Headings.Down, m_downItems, columnLeft, columnWidth, displayElement))
            End If

            ' Number of stacks is the longer list's line count; where the shorter list has run
            ' out, its column is simply empty in the remaining stacks.
            Dim lineCount As Integer
            For Each lines As List(Of Item) In lists
                lineCount = Math.Max(lineCount, lines.Count)
            Next

            For lineIndex As Integer = 0 To lineCount - 1
                ' Each stack spans the full width and carries the line with the same index from
                ' every visible list, so Across and Down lines sit side by side and a page can
                ' break between stacks.
                Dim stack As New DisplayStack(width, left)
                Dim lineHeight As Integer
                ' Only the first stack carries TopSpacing, so the gap is paid once.
                Dim top As Integer = If(lineIndex = 0, TopSpacing, 0)
                For Each lines As List(Of Item) In lists
                    If lineIndex < lines.Count Then
                        Dim line As Item = lines(lineIndex)
                        ' Tops are relative to the stack; for a ClueLine this also moves its
                        ' number and text parts.
                        line.SetLocationTop(top)
                        stack.MyItems.Add(line)
                        lineHeight = Math.Max(lineHeight, line.Height)
                    End If
                Next
                stack.Height = top + lineHeight
                ' Growing the element's height per stack keeps whatever is laid out after the
                ' element below the clue lists.
                displayElement.Height += stack.Height
                displayElement.DisplayStacks.Add(stack)
            Next
        End Sub

        ''' <summary>
        ''' The printed lines of one list: the heading, then the number and text lines of each
        ''' clue, placed in the column from columnLeft.
        ''' </summary>
        Private Function BuildLines(ByVal heading As String, ByVal clues As List(Of CrosswordCluesItem), ByVal columnLeft As Integer, ByVal columnWidth As Integer, ByVal displayElement As DisplayElement) As List(Of Item)
            Dim lines As New List(Of Item)
            ' Headings and clue lines are measured with their own fonts, so a larger heading font
            ' gives a taller heading line.
            Dim headingHeight As Integer = FontUtilities.GetFontHeight(Headings.MyFont)
            Dim lineHeight As Integer = FontUtilities.GetFontHeight(MyFont)

            If heading.Trim <> String.Empty Then
                ' The heading spans the whole column, left-aligned, with its own font clone so
                ' items do not share the font object.
                Dim headingLine As New TextLineItem(heading, CType(Headings.MyFont.Clone, Font), Headings.MyColor, columnWidth, AlignmentEnumeration.Left)
                headingLine.Height = headingHeight
                PlaceLine(headingLine, columnLeft, columnWidth, displayElement)
                lines.Add(headingLine)
            End If

            ' The numbers take the width of the widest one, so the clue texts line up.
            Dim numberWidth As Integer
            For Each clue As CrosswordCluesItem In clues
                ' Measures the printed form with its dot, e.g. with clues 9 and 12 the width is
                ' that of "12."; "9." is right-aligned in it so the dots line up.
                numberWidth = Math.Max(numberWidth, Utilities.GetStringWidth(clue.ClueNumber & ".", MyFont))
            Next
            ' Text column starts after the widest number and the gap, e.g. columnLeft 12 and
            ' numberWidth 25 give textLeft 12 + 25 + 6 = 43.
            Dim textLeft As Integer = columnLeft + numberWidth + NumberGap
            ' At least 10 units remain for the text even when the numbers fill the column.
            Dim textWidth As Integer = Math.Max(10, columnWidth - numberWidth - NumberGap)

            For Each clue As CrosswordCluesItem In clues
                Dim clueText As String = If(clue.Clue, String.Empty)
                Dim textLines As ArrayList = Utilities.GetTextLines(clueText, textWidth, MyFont)
                ' When wrapping returns nothing, the whole clue becomes one line so each clue
                ' still prints its number.
                If textLines Is Nothing OrElse textLines.Count = 0 Then
                    textLines = New ArrayList
                    textLines.Add(clueText)
                End If
                For i As Integer = 0 To textLines.Count - 1
                    Dim line As New ClueLine
                    ' Only the first wrapped line gets a number; continuation lines leave Number
                    ' as Nothing, which every ClueLine member checks for.
                    If i = 0 Then
                        ' The number box is numberWidth wide at the column's left edge,
                        ' right-aligned.
                        line.Number = New TextLineItem(clue.ClueNumber & ".", CType(MyFont.Clone, Font), MyColor, numberWidth, AlignmentEnumeration.Right)
                        line.Number.Height = lineHeight
                        PlaceLine(line.Number, columnLeft, numberWidth, displayElement)
                    End If
                    line.Text = New TextLineItem(CStr(textLines(i)), CType(MyFont.Clone, Font), MyColor, textWidth, AlignmentEnumeration.Left)
                    line.Text.Height = lineHeight
                    PlaceLine(line.Text, textLeft, textWidth, displayElement)
                    line.ElementIndex = displayElement.DataElementIndex
                    line.SectionIndex = displayElement.DataSectionIndex
                    ' ClueLine.SetLocationLeft only stores the column's left; its parts were
                    ' already placed by PlaceLine.
                    line.SetLocationLeft(columnLeft, columnWidth)
                    line.Height = lineHeight
                    line.Width = columnWidth
                    lines.Add(line)
                Next
            Next
            Return lines
        End Function

        ''' <summary>
        ''' Stamps the element and section indexes and the horizontal position on a printed part.
        ''' </summary>
        Private Shared Sub PlaceLine(ByVal line As Item, ByVal left As Integer, ByVal width As Integer, ByVal displayElement As DisplayElement)
            line.ElementIndex = displayElement.DataElementIndex
            line.SectionIndex = displayElement.DataSectionIndex
            line.SetLocationLeft(left, width)
        End Sub

        ''' <summary>
        ''' One printed line of a clue: the number (first line only) and a line of the clue text.
        ''' </summary>
        Private Class ClueLine
            Inherits Item

            ''' <summary>
            ''' Number is Nothing on continuation lines; Text is set on every line BuildLines makes.
            ''' </summary>
            Public Number As TextLineItem
            Public Text As TextLineItem

            Public Sub New()
                ItemType = ItemTypeEnumeration.TextLine
            End Sub

            ''' <summary>
            ''' columnWidth is ignored; positioning the parts is left to PlaceLine.
            ''' </summary>
            Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
                Me.Left = left
            End Sub

            ''' <summary>
            ''' Passes the same top to both parts so number and text print on one row.
            ''' </summary>
            Public Overrides Sub SetLocationTop(ByVal top As Integer)
                Me.Top = top
                If Number IsNot Nothing Then Number.SetLocationTop(top)
                Text.SetLocationTop(top)
            End Sub

            ''' <summary>
            ''' Moving the line moves its parts by the same amount so they stay together.
            ''' </summary>
            Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
                Me.Left += leftAdjustment
                If Number IsNot Nothing Then Number.AdjustLocationLeft(leftAdjustment)
                Text.AdjustLocationLeft(leftAdjustment)
            End Sub

            Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
                Me.Top += topAdjustment
                If Number IsNot Nothing Then Number.AdjustLocationTop(topAdjustment)
                Text.AdjustLocationTop(topAdjustment)
            End Sub

            Public Overrides Function Edit() As Boolean
                ' A double click on a clue line changes nothing here.
                Return False
            End Function

            Public Overrides Function Clone() As Object
                ' After the shallow copy the parts are cloned too, so moving the copy does not
                ' move the original's number or text.
                Dim copy As ClueLine = DirectCast(MemberwiseClone(), ClueLine)
                If Number IsNot Nothing Then copy.Number = DirectCast(Number.Clone, TextLineItem)
                copy.Text = DirectCast(Text.Clone, TextLineItem)
                Return copy
            End Function

            Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                                      ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
                ' ClueLine draws nothing of its own; only its parts are drawn, with the same
                ' offsets and zoom.
                If Number IsNot Nothing Then Number.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Text.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            End Sub
        End Class

#End Region

#Region " Property Grid "

        ''' <summary>
        ''' Rows are bound by property name strings ("ClueSets", "HideAcross" ...), so renaming a
        ''' property here breaks its row without a compile error.
        ''' </summary>
        Friend Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim category As PropertyEnumerator = propGrid.AppendRootCategory(1, "Clues")
            category.Property.Tag = PropertyTagEnumeration.Category
            Dim propEnum As PropertyEnumerator

            propEnum = propGrid.AppendProperty(category, 3, "Clue Set", Me, "ClueSets", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New PropertyRadioButtonLook
            ' Row height equals the number of displayed values (three from
            ' PropertyValueDisplayedAs) so all radio buttons show.
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
            ' Only the clue set row is tagged ActivityGenerate; all other rows in this grid are
            ' tagged DocumentRefresh.
            propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Specify which clues of the word list are used."

            propEnum = propGrid.AppendProperty(category, 2, "Hide Across Clues", Me, "HideAcross", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine whether the Across clues are hidden."

            propEnum = propGrid.AppendProperty(category, 2, "Hide Down Clues", Me, "HideDown", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine whether the Down clues are hidden."

            ' The row edits the EditMyFont text; the distinct button IDs here and for the heading
            ' font tell the two edit buttons apart.
            propEnum = propGrid.AppendProperty(category, PropertyIdEnumeration.ButtonEditCluesFont, "Font", Me, "EditMyFont", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The font used to display the clues. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            propEnum = propGrid.AppendProperty(category, 1, "Color", Me, "MyColor", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The color used to display the clues. Press the ellipsis button to display the color selection dialog."

            propEnum = propGrid.AppendProperty(category, 5, "Top Spacing", Me, "TopSpacing", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Set the space above the clues in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."

            Dim headingsCategory As PropertyEnumerator = propGrid.AppendSubCategory(category, 1, "Headings")

            ' Heading rows are bound to the Headings instance present now; after Headings is
            ' replaced the grid has to be filled again to edit the new one.
            propEnum = propGrid.AppendProperty(headingsCategory, 1, "Across", Headings, "Across", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The heading of the Across clues."

            propEnum = propGrid.AppendProperty(headingsCategory, 1, "Down", Headings, "Down", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The heading of the Down clues."

            propEnum = propGrid.AppendProperty(headingsCategory, PropertyIdEnumeration.ButtonEditFont2, "Font", Headings, "EditMyFont", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The font used to display the headings. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            propEnum = propGrid.AppendProperty(headingsCategory, 1, "Color", Headings, "MyColor", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The color used to display the headings. Press the ellipsis button to display the color selection dialog."
        End Sub

#End Region

#Region " XML "

        ''' <summary>
        ''' Writes the settings and headings (the clues themselves are saved by the crossword).
        ''' </summary>
        Public Function WriteOptionsXml(ByVal writer As XmlTextWriter) As XmlTextWriter
            ' A Nothing writer is passed back without writing anything.
            If writer Is Nothing Then Return writer
            ' Element name and namespace must match what ReadOptionsXml selects.
            writer.WriteStartElement("CrosswordCluesBank", "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "CrosswordCluesBankProperties")
            writer = XmlUtilities.WriteProperties(writer, Headings, "CrosswordCluesHeadings")
            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Reads what WriteOptionsXml wrote from the first CrosswordCluesBank node below the
        ''' iterator's current node.
        ''' </summary>
        Public Sub ReadOptionsXml(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Return
            ' With matchSelf True the current node itself counts when it is the CrosswordCluesBank
            ' node.
            Dim bankNode As XPathNodeIterator = myIterator.Current.SelectDescendants("CrosswordCluesBank", "http://www.zallalor.com", True)
            ' No such node leaves all current settings unchanged.
            If Not bankNode.MoveNext() Then Return
            ' Each read gets its own clone of the iterator positioned on the bank node, so the
            ' first read cannot move the start point of the second.
            XmlUtilities.ReadProperties(bankNode.Clone, Me, "CrosswordCluesBankProperties")
            XmlUtilities.ReadProperties(bankNode.Clone, Headings, "CrosswordCluesHeadings")
        End Sub

#End Region

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim copy As CrosswordCluesBank = DirectCast(MemberwiseClone(), CrosswordCluesBank)
            ' Headings is cloned, so the copy's headings are separate; MyFont is still the same
            ' Font object in both copies.
            copy._headings = DirectCast(Headings.Clone, CrosswordCluesHeadings)
            ' New lists, so adding or removing clues on one copy leaves the other alone; the clue
            ' items themselves are shared.
            copy.m_acrossItems = New List(Of CrosswordCluesItem)(m_acrossItems)
            copy.m_downItems = New List(Of CrosswordCluesItem)(m_downItems)
            Return copy
        End Function

    End Class
End Namespace
