Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Properties.Editors

Namespace Miscellaneous

    ''' <summary>
    ''' The numbered answer lines under the Boggle board, one per word the board holds, laid out in
    ''' rows of Columns entries. The words themselves print only on the answer key. The settings are
    ''' saved as one group named "BoggleWordBank"; the words are found again from the board.
    ''' </summary>
    Public Class BoggleWordBank
        Implements ICloneable

        ''' <summary>Gap between two columns of entries.</summary>
        Private Const ColumnGap As Integer = 16

        Private m_items As New List(Of BoggleWordBankItem)

        ' The answer line format last handed to RefreshFormat, used again for new items.
        Private m_keyColor As Color = Color.Red
        Private m_lineColor As Color = Color.Black
        Private m_lineWidth As Integer = 1
        Private m_lineVisible As Boolean = True
        Private m_dashStyle As DashStyle = DashStyle.Solid

        Public Sub New()
            MyFont = CType(FormWorkspace.AppSettings.DefaultWordBanksFont.Clone, Font)
        End Sub

#Region " Properties "

        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property Visible() As Boolean = True

        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 6)> _
        Public Property Columns() As Integer = 3

        ''' <summary>
        ''' Text form of MyFont for the grid's Font row; the MyFont setter keeps it in step.
        ''' </summary>
        Public Property EditMyFont() As String = String.Empty

        Private _myFont As Font
        <Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                If _myFont IsNot Nothing Then
                    EditMyFont = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _myFont.Name, _myFont.Size, _myFont.Style)
                Else
                    EditMyFont = String.Empty
                End If
            End Set
        End Property

        <Browsable(True), Editor(GetType(EditorColor), GetType(UITypeEditor)), ForceEditor()> _
        Public Property MyColor() As Color = Color.Black

        ''' <summary>
        ''' Space between two rows of entries, in 100ths of an inch.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property VerticalSpacing() As Integer = 10

        ''' <summary>
        ''' Space between the board and the first row of entries, in 100ths of an inch.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property PaddingTop() As Integer = 20

        Public ReadOnly Property Count() As Integer
            Get
                Return m_items.Count
            End Get
        End Property

#End Region

#Region " Property Grid "

        ''' <summary>
        ''' Adds a "Word Bank" group under the activity's category. The Font row's id (11) brings
        ''' the click back to the activity as ButtonEditAnswerBankFont.
        ''' </summary>
        Friend Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim subEnum As PropertyEnumerator = propGrid.AppendSubCategory(categoryEnum, 1, "Word Bank")
            Dim prop As PropertyEnumerator

            prop = propGrid.AppendProperty(subEnum, 2, "Show Word Bank", Me, "Visible", "")
            prop.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            prop.Property.Value.Look = New PropertyCheckboxLook
            prop.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Set whether the numbered answer lines are shown below the board."

            prop = propGrid.AppendProperty(subEnum, 4, "Columns", Me, "Columns", "")
            prop.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            prop.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Set the number of columns of answer lines. Valid range: 1 to 6."

            prop = propGrid.AppendProperty(subEnum, Enumerations.PropertyIdEnumeration.ButtonEditAnswerBankFont, "Font", Me, "EditMyFont", "")
            prop.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            prop.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "The font used to display the word bank. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            prop = propGrid.AppendProperty(subEnum, 1, "Color", Me, "MyColor", "")
            prop.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "The color used to display the numbers. Press the ellipsis button to display the color selection dialog."

            prop = propGrid.AppendProperty(subEnum, 5, "Vertical Spacing", Me, "VerticalSpacing", "")
            prop.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            prop.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Set the spacing between the rows of answer lines in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."

            prop = propGrid.AppendProperty(subEnum, 5, "Top Padding", Me, "PaddingTop", "")
            prop.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            prop.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Set the space between the board and the word bank in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."
        End Sub

#End Region

#Region " Items "

        ''' <summary>
        ''' One numbered entry per word, in the order given.
        ''' </summary>
        Public Sub Create(ByVal words As ArrayList)
            m_items.Clear()
            If words IsNot Nothing Then
                For i As Integer = 0 To words.Count - 1
                    m_items.Add(New BoggleWordBankItem(CStr(words(i)), i + 1))
                Next
            End If
            RefreshFormat(m_keyColor, m_lineColor, m_lineWidth, m_lineVisible, m_dashStyle)
        End Sub

        ''' <summary>
        ''' Formats every entry with the bank's font and colour, the key colour and the answer line
        ''' settings. The numbers share one width, that of the widest.
        ''' </summary>
        Public Sub RefreshFormat(ByVal keyColor As Color, ByVal lineColor As Color, ByVal lineWidth As Integer, ByVal lineVisible As Boolean, ByVal dashStyle As DashStyle)
            m_keyColor = keyColor
            m_lineColor = lineColor
            m_lineWidth = lineWidth
            m_lineVisible = lineVisible
            m_dashStyle = dashStyle
            If MyFont Is Nothing Then Return

            Dim maxNumberWidth As Integer
            For Each item As BoggleWordBankItem In m_items
                maxNumberWidth = Math.Max(maxNumberWidth, Utilities.GetStringWidth(item.ItemNumber & ".  ", MyFont))
            Next
            For Each item As BoggleWordBankItem In m_items
                item.RefreshFormat(MyFont, MyColor, keyColor, maxNumberWidth, lineColor, lineWidth, lineVisible, dashStyle)
            Next
        End Sub

        Public Sub ApplyKeyColorChange(ByVal keyColor As Color)
            m_keyColor = keyColor
            For Each item As BoggleWordBankItem In m_items
                item.ApplyKeyColorChange(keyColor)
            Next
        End Sub

#End Region

#Region " Layout "

        ''' <summary>
        ''' Adds the entries below the element's content, one display stack per row, and adds their
        ''' height to the element. A hidden or empty bank adds nothing.
        ''' </summary>
        Public Sub AddToDisplayElement(ByVal element As DisplayElement)
            If element Is Nothing Then Throw New ArgumentNullException("element")
            If Not Visible OrElse m_items.Count = 0 OrElse MyFont Is Nothing Then Return

            ' The font or colour may have changed since the entries were formatted.
            RefreshFormat(m_keyColor, m_lineColor, m_lineWidth, m_lineVisible, m_dashStyle)

            Dim lineWidth As Integer = element.Border.LineWidth
            Dim left As Integer = element.Padding.Left + lineWidth
            Dim width As Integer = element.Width - (element.Padding.Left + lineWidth) - (element.Padding.Right + lineWidth) - lineWidth * 2
            Dim columnCount As Integer = Math.Max(1, Math.Min(6, Columns))
            Dim columnWidth As Integer = Math.Max(10, (width - ColumnGap * (columnCount - 1)) \ columnCount)

            Dim stack As DisplayStack = Nothing
            For i As Integer = 0 To m_items.Count - 1
                Dim column As Integer = i Mod columnCount
                If column = 0 Then
                    stack = New DisplayStack(width, left)
                    ' The first row carries the space between the board and the bank.
                    If i = 0 Then
                        stack.CurrentTop = PaddingTop
                        stack.Height = PaddingTop
                    End If
                End If

                Dim item As BoggleWordBankItem = m_items(i)
                item.ElementIndex = element.DataElementIndex
                item.SectionIndex = element.DataSectionIndex
                item.Width = columnWidth
                item.Height = item.CalculateHeight
                item.SetLocationLeft(left + column * (columnWidth + ColumnGap), columnWidth)
                item.SetLocationTop(stack.CurrentTop)
                stack.MyItems.Add(CType(item.Clone, Items.Item))

                ' A row closes when it is full or the entries run out.
                If column = columnCount - 1 OrElse i = m_items.Count - 1 Then
                    Dim rowHeight As Integer = 0
                    For Each rowItem As Items.Item In stack.MyItems
                        rowHeight = Math.Max(rowHeight, rowItem.Height)
                    Next
                    stack.Height += rowHeight + VerticalSpacing
                    element.Height += stack.Height
                    element.DisplayStacks.Add(stack)
                End If
            Next
        End Sub

#End Region

#Region " XML "

        Public Function WriteXml(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer IsNot Nothing Then writer = XmlUtilities.WriteProperties(writer, Me, "BoggleWordBank")
            Return writer
        End Function

        Public Function WriteOptionsXml(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer IsNot Nothing Then writer = XmlUtilities.WriteProperties(writer, Me, "BoggleWordBank")
            Return writer
        End Function

        Public Sub ReadXml(ByVal myIterator As XPathNodeIterator)
            If myIterator IsNot Nothing Then XmlUtilities.ReadProperties(myIterator, Me, "BoggleWordBank")
        End Sub

        Public Sub ReadOptionsXml(ByVal myIterator As XPathNodeIterator)
            If myIterator IsNot Nothing Then XmlUtilities.ReadProperties(myIterator, Me, "BoggleWordBank")
        End Sub

#End Region

        ''' <summary>
        ''' The copy gets its own entries, so laying one out does not move the other's.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim bank As BoggleWordBank = DirectCast(Me.MemberwiseClone(), BoggleWordBank)
            bank.m_items = New List(Of BoggleWordBankItem)
            For Each item As BoggleWordBankItem In m_items
                bank.m_items.Add(DirectCast(item.Clone(), BoggleWordBankItem))
            Next
            Return bank
        End Function

    End Class

End Namespace
