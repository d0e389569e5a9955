Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Properties.Common
Imports ZallaLor.VocabularyWF5.Properties.Editors

Namespace DocData
    ''' <summary>
    ''' A framed list of entries printed below an activity (word bank, clues bank, answer bank).
    ''' The entries are laid out in columns inside the frame; the page draws the frame around the
    ''' items of type AnswerBank, using the border and padding handed to the display element.
    ''' </summary>
    Public MustInherit Class BankBase
        Implements ICloneable

        ''' <summary>Gap between two columns of entries.</summary>
        Protected Const ColumnGap As Integer = 16

#Region " Properties "

        Private _visible As Boolean
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
            End Set
        End Property

        Private _columns As AnswerBankColumnsEnumeration = AnswerBankColumnsEnumeration.Auto
        ''' <summary>
        ''' Number of columns; Auto fits as many as the widest entry allows (at most six).
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("Auto", "1", "2", "3", "4", "5", "6")> _
        Public Property Columns() As AnswerBankColumnsEnumeration
            Get
                Return _columns
            End Get
            Set(ByVal value As AnswerBankColumnsEnumeration)
                _columns = value
            End Set
        End Property

        Private _numbering As AnswerBankNumberingEnumeration = AnswerBankNumberingEnumeration.None
        ''' <summary>
        ''' Label put before each entry: none, "A.", "a." or "1.".
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("None", "A, B, C", "a, b, c", "1, 2, 3")> _
        Public Property Numbering() As AnswerBankNumberingEnumeration
            Get
                Return _numbering
            End Get
            Set(ByVal value As AnswerBankNumberingEnumeration)
                _numbering = value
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

        Private _myBackgroundColor As Color = Color.White
        <Browsable(True), Editor(GetType(EditorColor), GetType(UITypeEditor)), ForceEditor()> _
        Public Property MyBackgroundColor() As Color
            Get
                Return _myBackgroundColor
            End Get
            Set(ByVal value As Color)
                _myBackgroundColor = value
            End Set
        End Property

        Private _topSpacing As Integer = 15
        ''' <summary>
        ''' Space between the activity and the top of the bank, in 100ths of an inch.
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

        Private _verticalSpacing As Integer = 4
        ''' <summary>
        ''' Space between two rows of entries, in 100ths of an inch.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 50)> _
        Public Property VerticalSpacing() As Integer
            Get
                Return _verticalSpacing
            End Get
            Set(ByVal value As Integer)
                _verticalSpacing = value
            End Set
        End Property

        Private _border As New BorderProperties
        <Browsable(False)> _
        Public Property Border() As BorderProperties
            Get
                Return _border
            End Get
            Set(ByVal value As BorderProperties)
                _border = value
            End Set
        End Property

        Private _padding As New PaddingProperties
        <Browsable(False)> _
        Public Property Padding() As PaddingProperties
            Get
                Return _padding
            End Get
            Set(ByVal value As PaddingProperties)
                _padding = value
            End Set
        End Property

        Private _numberingDirection As NumberingDirectionEnumeration = NumberingDirectionEnumeration.ByRow
        ''' <summary>
        ''' Order of the entries in the grid: along the rows or down the columns. The activity
        ''' sets it from its numbering before each layout.
        ''' </summary>
        <Browsable(False)> _
        Public Property NumberingDirection() As NumberingDirectionEnumeration
            Get
                Return _numberingDirection
            End Get
            Set(ByVal value As NumberingDirectionEnumeration)
                _numberingDirection = value
            End Set
        End Property

#End Region

#Region " Constructors "

        Protected Sub New()
            Border.All = True
            Border.LineWidth = 1
            Border.MyColor = Color.Gray
            Padding.AllPadding = 8
        End Sub

#End Region

#Region " Members for the subclasses "

        ''' <summary>Title of the grid category and name of the XML node.</summary>
        Protected MustOverride ReadOnly Property BankName() As String

        ''' <summary>The entries to print, in print order.</summary>
        Protected MustOverride Function AcquireEntries() As List(Of String)

        ''' <summary>Grid id of the bank's Font row.</summary>
        Protected Overridable ReadOnly Property FontPropertyId() As Integer
            Get
                Return PropertyIdEnumeration.ButtonEditAnswerBankFont
            End Get
        End Property

        ''' <summary>Whether the grid offers the Numbering row.</summary>
        Protected Overridable ReadOnly Property ShowsNumbering() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Grid rows of the subclass, added after the Visible row.
        ''' </summary>
        Protected Overridable Sub AppendOwnProperties(ByVal propGrid As PropertyGrid, ByVal category As PropertyEnumerator)
        End Sub

        ''' <summary>XML of the subclass's own data, written inside the bank's node.</summary>
        Protected Overridable Function WriteData(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return writer
        End Function

        ''' <summary>Reads what WriteData wrote; the iterator's current node is the bank's node.</summary>
        Protected Overridable Sub ReadData(ByVal myIterator As XPathNodeIterator)
        End Sub

#End Region

#Region " Property Grid "

        ''' <summary>
        ''' Adds the bank as a root category of the grid.
        ''' </summary>
        Friend Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim category As PropertyEnumerator = propGrid.AppendRootCategory(1, BankName)
            category.Property.Tag = PropertyTagEnumeration.Category
            AppendRows(propGrid, category)
        End Sub

        ''' <summary>
        ''' Adds the bank as a subcategory of the given category.
        ''' </summary>
        Friend Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal parentEnum As PropertyEnumerator)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim category As PropertyEnumerator = propGrid.AppendSubCategory(parentEnum, 1, BankName)
            AppendRows(propGrid, category)
        End Sub

        Private Sub AppendRows(ByVal propGrid As PropertyGrid, ByVal category As PropertyEnumerator)
            Dim propEnum As PropertyEnumerator

            propEnum = propGrid.AppendProperty(category, 2, "Show " & BankName, Me, "Visible", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine whether the " & BankName.ToLower(Globalization.CultureInfo.CurrentCulture) & " is displayed below the activity."

            AppendOwnProperties(propGrid, category)

            propEnum = propGrid.AppendProperty(category, 3, "Columns", Me, "Columns", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New PropertyRadioButtonLook
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Specify the number of columns. Auto fits as many columns as the longest entry allows."

            If ShowsNumbering Then
                propEnum = propGrid.AppendProperty(category, 3, "Numbering", Me, "Numbering", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
                propEnum.Property.Value.Look = New PropertyRadioButtonLook
                propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
                propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "Specify the label in front of each entry."
            End If

            propEnum = propGrid.AppendProperty(category, FontPropertyId, "Font", Me, "EditMyFont", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The font used to display the " & BankName.ToLower(Globalization.CultureInfo.CurrentCulture) & ". Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            propEnum = propGrid.AppendProperty(category, 1, "Color", Me, "MyColor", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The color used to display the entries. Press the ellipsis button to display the color selection dialog."

            propEnum = propGrid.AppendProperty(category, 1, "Background Color", Me, "MyBackgroundColor", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The color used to display the background. Press the ellipsis button to display the color selection dialog."

            propEnum = propGrid.AppendProperty(category, 5, "Top Spacing", Me, "TopSpacing", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Set the space above the " & BankName.ToLower(Globalization.CultureInfo.CurrentCulture) & " in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."

            propEnum = propGrid.AppendProperty(category, 4, "Vertical Spacing", Me, "VerticalSpacing", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Set the spacing between the rows in 100ths of an inch. Valid range: 0 to 50."

            Border.GetProperties(propGrid, category, "Border")
            Padding.GetProperties(propGrid, category, "Padding")
        End Sub

#End Region

#Region " Layout "

        ''' <summary>
        ''' Label before the entry at the given position, e.g. "C. " for the third entry with
        ''' uppercase numbering.
        ''' </summary>
        Protected Function AcquireNumberingLabel(ByVal position As Integer) As String
            Select Case Numbering
                Case AnswerBankNumberingEnumeration.Uppercase
                    Return Utilities.GetLetterForNumber(position + 1) & ". "
                Case AnswerBankNumberingEnumeration.Lowercase
                    Return Utilities.GetLetterForNumber(position + 1).ToLower(Globalization.CultureInfo.CurrentCulture) & ". "
                Case AnswerBankNumberingEnumeration.Numeric
                    Return CStr(position + 1) & ". "
            End Select
            Return String.Empty
        End Function

        ''' <summary>
        ''' Lays the entries out below the element's current content, one display stack per row of
        ''' entries, and adds their height to the element. Nothing is added when the bank is hidden
        ''' or empty.
        ''' </summary>
        Public Overridable Sub AddToDisplayElement(ByVal displayElement As DisplayElement)
            If displayElement Is Nothing Then Throw New ArgumentNullException("displayElement")
            If Not Visible OrElse MyFont Is Nothing Then Return

            Dim entries As List(Of String) = AcquireEntries()
            If entries Is Nothing OrElse entries.Count = 0 Then Return

            Dim labels As New List(Of String)
            For i As Integer = 0 To entries.Count - 1
                labels.Add(AcquireNumberingLabel(i) & entries(i))
            Next

            LayoutRows(displayElement, labels, Nothing)
        End Sub

        ''' <summary>
        ''' Places the texts in a grid inside the bank frame. A heading, when given, takes a full
        ''' row above the entries.
        ''' </summary>
        Protected Sub LayoutRows(ByVal displayElement As DisplayElement, ByVal texts As List(Of String), ByVal headings As List(Of TextLineItem))
            Dim elementLineWidth As Integer = displayElement.Border.LineWidth
            Dim bankLineWidth As Integer = If(Border.Left OrElse Border.Right OrElse Border.Top OrElse Border.Bottom, Border.LineWidth, 0)
            ' The page draws the frame from the element's left padding across the padded width.
            Dim frameLeft As Integer = displayElement.Padding.Left
            Dim frameWidth As Integer = displayElement.Width - displayElement.Padding.Left - displayElement.Padding.Right - elementLineWidth * 2
            Dim innerLeft As Integer = frameLeft + bankLineWidth + Padding.Left
            Dim innerWidth As Integer = frameWidth - bankLineWidth * 2 - Padding.Left - Padding.Right
            If innerWidth < 20 Then innerWidth = 20

            displayElement.AnswerBankBorder = Border
            displayElement.AnswerBankPadding = Padding
            displayElement.AnswerBankBackgroundColor = MyBackgroundColor

            Dim lineHeight As Integer = FontUtilities.GetFontHeight(MyFont)

            ' Column count: as chosen, or as many as the widest text allows.
            Dim columnCount As Integer = CInt(Columns)
            If Columns = AnswerBankColumnsEnumeration.Auto Then
                Dim widest As Integer = 1
                For Each text As String In texts
                    widest = Math.Max(widest, Utilities.GetStringWidth(text, MyFont))
                Next
                columnCount = Math.Max(1, Math.Min(6, (innerWidth + ColumnGap) \ (widest + ColumnGap)))
            End If
            If columnCount > texts.Count Then columnCount = Math.Max(1, texts.Count)
            Dim columnWidth As Integer = (innerWidth - ColumnGap * (columnCount - 1)) \ columnCount
            If columnWidth < 10 Then columnWidth = 10

            Dim rowCount As Integer = (texts.Count + columnCount - 1) \ columnCount

            ' The first stack carries the space above the frame, the frame line and the top
            ' padding; the last one the bottom padding and frame line.
            Dim leadingSpace As Integer = TopSpacing + bankLineWidth + Padding.Top
            Dim stack As New DisplayStack(innerWidth, innerLeft)
            stack.CurrentTop = leadingSpace
            stack.Height = leadingSpace

            If headings IsNot Nothing Then
                For Each heading As TextLineItem In headings
                    heading.ItemType = ItemTypeEnumeration.AnswerBank
                    heading.ElementIndex = displayElement.DataElementIndex
                    heading.SectionIndex = displayElement.DataSectionIndex
                    heading.SetLocationTop(stack.CurrentTop)
                    stack.MyItems.Add(heading)
                Next
                Dim headingHeight As Integer
                For Each heading As TextLineItem In headings
                    headingHeight = Math.Max(headingHeight, heading.Height)
                Next
                stack.CurrentTop += headingHeight + VerticalSpacing
                stack.Height += headingHeight + VerticalSpacing
            End If

            For row As Integer = 0 To rowCount - 1
                Dim rowLines As Integer = 1
                Dim rowItems As New List(Of TextLineItem)

                For column As Integer = 0 To columnCount - 1
                    Dim position As Integer
                    If NumberingDirection = NumberingDirectionEnumeration.ByColumn Then
                        position = column * rowCount + row
                    Else
                        position = row * columnCount + column
                    End If
                    If position >= texts.Count Then Continue For

                    Dim lines As ArrayList = Utilities.GetTextLines(texts(position), columnWidth, MyFont)
                    If lines Is Nothing OrElse lines.Count = 0 Then
                        lines = New ArrayList
                        lines.Add(texts(position))
                    End If
                    rowLines = Math.Max(rowLines, lines.Count)

                    Dim left As Integer = innerLeft + column * (columnWidth + ColumnGap)
                    For lineIndex As Integer = 0 To lines.Count - 1
                        Dim lineItem As New TextLineItem(CStr(lines(lineIndex)), CType(MyFont.Clone, Font), MyColor, columnWidth, AlignmentEnumeration.Left)
                        lineItem.ItemType = ItemTypeEnumeration.AnswerBank
                        lineItem.Height = lineHeight
                        lineItem.ElementIndex = displayElement.DataElementIndex
                        lineItem.SectionIndex = displayElement.DataSectionIndex
                        lineItem.SetLocationLeft(left, columnWidth)
                        lineItem.SetLocationTop(stack.CurrentTop + lineIndex * lineHeight)
                        rowItems.Add(lineItem)
                    Next
                Next

                ' Top to bottom, so the page finds the frame's bottom at the last bank item.
                rowItems.Sort(Function(a As TextLineItem, b As TextLineItem) a.Top.CompareTo(b.Top))
                For Each lineItem As TextLineItem In rowItems
                    stack.MyItems.Add(lineItem)
                Next

                Dim rowHeight As Integer = rowLines * lineHeight
                If row < rowCount - 1 Then
                    rowHeight += VerticalSpacing
                Else
                    rowHeight += Padding.Bottom + bankLineWidth
                End If
                stack.Height += rowHeight

                displayElement.Height += stack.Height
                displayElement.DisplayStacks.Add(stack)

                stack = New DisplayStack(innerWidth, innerLeft)
            Next
        End Sub

#End Region

#Region " Global Changes "

        Public Sub ApplyFontChange(ByVal newFont As Font)
            If newFont IsNot Nothing Then MyFont = CType(newFont.Clone, Font)
        End Sub

        Public Sub ApplyColorChange(ByVal newColor As Color)
            If newColor <> Color.Empty Then MyColor = newColor
        End Sub

#End Region

#Region " XML "

        ''' <summary>
        ''' Writes the bank's settings, frame and own data inside one node named after the bank.
        ''' </summary>
        Public Function WriteXml(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return WriteNode(writer, True)
        End Function

        ''' <summary>
        ''' Writes the bank's settings and frame only, for the saved options of an activity.
        ''' </summary>
        Public Function WriteOptionsXml(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return WriteNode(writer, False)
        End Function

        Private Function WriteNode(ByVal writer As XmlTextWriter, ByVal withData As Boolean) As XmlTextWriter
            If writer Is Nothing Then Return writer
            writer.WriteStartElement(XmlName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, XmlName & "Properties")
            writer = Border.WriteProperties(writer)
            writer = Padding.WriteProperties(writer)
            If withData Then writer = WriteData(writer)
            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Reads what WriteXml wrote from the first node named after the bank below the
        ''' iterator's current node. Without such a node the bank keeps its settings.
        ''' </summary>
        Public Sub ReadXml(ByVal myIterator As XPathNodeIterator)
            ReadNode(myIterator, True)
        End Sub

        ''' <summary>
        ''' Reads the settings and frame written by WriteOptionsXml.
        ''' </summary>
        Public Sub ReadOptionsXml(ByVal myIterator As XPathNodeIterator)
            ReadNode(myIterator, False)
        End Sub

        Private Sub ReadNode(ByVal myIterator As XPathNodeIterator, ByVal withData As Boolean)
            If myIterator Is Nothing Then Return
            Dim bankNode As XPathNodeIterator = myIterator.Current.SelectDescendants(XmlName, "http://www.zallalor.com", True)
            If Not bankNode.MoveNext() Then Return
            XmlUtilities.ReadProperties(bankNode.Clone, Me, XmlName & "Properties")
            Border.ReadProperties(bankNode.Clone)
            Padding.ReadProperties(bankNode.Clone)
            If withData Then ReadData(bankNode.Clone)
        End Sub

        ''' <summary>Node name of the bank in XML, e.g. "WordBank".</summary>
        Protected ReadOnly Property XmlName() As String
            Get
                Return BankName.Replace(" ", String.Empty)
            End Get
        End Property

        ''' <summary>
        ''' Writes a list of strings as a node with one Item child per string.
        ''' </summary>
        Friend Shared Function WriteStringList(ByVal writer As XmlTextWriter, ByVal name As String, ByVal list As IEnumerable(Of String)) As XmlTextWriter
            writer.WriteStartElement(name, "http://www.zallalor.com")
            For Each text As String In list
                writer.WriteElementString("Item", "http://www.zallalor.com", text)
            Next
            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Reads a list written by WriteStringList from the first node of that name below the
        ''' iterator's current node. The list is replaced only when the node exists.
        ''' </summary>
        Friend Shared Sub ReadStringList(ByVal myIterator As XPathNodeIterator, ByVal name As String, ByVal list As ICollection(Of String))
            If myIterator Is Nothing Then Return
            Dim listNode As XPathNodeIterator = myIterator.Current.SelectDescendants(name, "http://www.zallalor.com", True)
            If Not listNode.MoveNext() Then Return
            list.Clear()
            Dim children As XPathNodeIterator = listNode.Current.SelectChildren(XPathNodeType.Element)
            While children.MoveNext()
                list.Add(children.Current.Value)
            End While
        End Sub

#End Region

#Region " Cloning "

        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Dim copy As BankBase = DirectCast(MemberwiseClone(), BankBase)
            copy._border = DirectCast(Border.Clone, BorderProperties)
            copy._padding = DirectCast(Padding.Clone, PaddingProperties)
            Return copy
        End Function

#End Region

    End Class
End Namespace
