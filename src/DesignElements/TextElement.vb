' Defines a rich-text block element. It stores its text as RTF together with a font, text and
' background colors, line spacing and kerning, and exposes these settings in a SmartPropertyGrid.
' Layout re-parses the stored RTF on each call, applies the element-level font and color
' overrides, wraps the result to the column's inner width, and stacks one DisplayStack per line.
' Edit-button rows in the grid carry property IDs that EditItem dispatches to the RTF editor or
' the font dialog. The XML write and read methods handle general, border and padding properties in
' the same order.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Drawing.Imaging
Imports ZallaLor.VocabularyWF5.TextActivities
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections
Imports VisualHint.SmartPropertyGrid
Imports Keyoti.RapidSpell

Namespace DesignElements

    Public Class TextElement
        Inherits DesignElement

#Region "Variables"
        ''' <summary>
        ''' RTF source of the text. It is the only text state that AddToDisplayColumn reads, and it
        ''' is the value the rich text editor loads and replaces.
        ''' </summary>
        Private _myRtfText As String = String.Empty
        Private _myText As String = String.Empty
        ''' <summary>
        ''' Parsed form of _myRtfText, rebuilt from scratch on every AddToDisplayColumn call, so
        ''' changes made to this object directly are overwritten at the next layout.
        ''' </summary>
        Private _myRichText As New RichText
        Private _textEditor As String = String.Empty
        ''' <summary>
        ''' Display string for the grid's font row. The MyFont setter keeps it in step.
        ''' </summary>
        Private _editMyFont As String = String.Empty
        Private _myFont As Font
        ''' <summary>
        ''' These three flags are passed unchanged to RichText.ApplyFontChange during layout and
        ''' decide which parts of MyFont replace the formatting inside the RTF. By default font name
        ''' and size override, but style does not.
        ''' </summary>
        Private _allowFontOverride As Boolean = True
        Private _allowFontSizeOverride As Boolean = True
        Private _allowFontStyleOverride As Boolean = False
        Private _myColor As Color = Color.Black
        Private _myBackgroundColor As Color = Color.White
        Private _textAlignment As AlignmentEnumeration = AlignmentEnumeration.Left
        ''' <summary>
        ''' Extra height added below every laid-out line. The grid describes it in hundredths of an
        ''' inch, and its validator limits it to 0 through 300.
        ''' </summary>
        Private _verticalSpacing As Integer = 10
        ''' <summary>
        ''' Extra spacing between characters, handed to GetRichTextLines when wrapping. The grid
        ''' validator limits it to 0 through 15.
        ''' </summary>
        Private _kerning As Integer
#End Region

#Region "Properties"
        <Browsable(True)> _
        Public Property MyRtfText() As String
            Get
                Return _myRtfText
            End Get
            Set(ByVal value As String)
                _myRtfText = value
            End Set
        End Property
        Public Property MyText() As String
            Get
                Return _myText
            End Get
            Set(ByVal value As String)
                _myText = value
            End Set
        End Property
        Public Property MyRichText() As RichText
            Get
                Return _myRichText
            End Get
            Set(ByVal value As RichText)
                _myRichText = value
            End Set
        End Property
        <TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric))> _
        Public Property TextEditor() As String
            Get
                Return _textEditor
            End Get
            Set(ByVal value As String)
                _textEditor = value
            End Set
        End Property
        Public Property EditMyFont() As String
            Get
                Return _editMyFont
            End Get
            Set(ByVal value As String)
                _editMyFont = value
            End Set
        End Property
        <Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                ' Keeps EditMyFont in step so the grid's font row shows the current font. The
                ' invariant culture formats the size the same way in every locale; for example,
                ' Arial at 12 points bold gives "Arial, 12, Bold".
                If _myFont IsNot Nothing Then
                    EditMyFont = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _myFont.Name, _myFont.Size, _myFont.Style)
                Else
                    ' A null font clears the display string instead of leaving the previous font's
                    ' text in the grid.
                    EditMyFont = String.Empty
                End If
            End Set
        End Property
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property AllowFontOverride() As Boolean
            Get
                Return _allowFontOverride
            End Get
            Set(ByVal value As Boolean)
                _allowFontOverride = value
            End Set
        End Property
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property AllowFontSizeOverride() As Boolean
            Get
                Return _allowFontSizeOverride
            End Get
            Set(ByVal value As Boolean)
                _allowFontSizeOverride = value
            End Set
        End Property
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property AllowFontStyleOverride() As Boolean
            Get
                Return _allowFontStyleOverride
            End Get
            Set(ByVal value As Boolean)
                _allowFontStyleOverride = value
            End Set
        End Property
        <Browsable(True)> _
        <Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property
        <Browsable(True)> _
        <Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor()> _
        Public Property MyBackgroundColor() As Color
            Get
                Return _myBackgroundColor
            End Get
            Set(ByVal value As Color)
                _myBackgroundColor = value
            End Set
        End Property
        <Browsable(True)> _
        Public Property TextAlignment() As AlignmentEnumeration
            Get
                Return _textAlignment
            End Get
            Set(ByVal value As AlignmentEnumeration)
                _textAlignment = value
            End Set
        End Property
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 300)> _
        Public Property VerticalSpacing() As Integer
            Get
                Return _verticalSpacing
            End Get
            Set(ByVal value As Integer)
                _verticalSpacing = value
            End Set
        End Property
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 15)> _
        Public Property Kerning() As Integer
            Get
                Return _kerning
            End Get
            Set(ByVal value As Integer)
                _kerning = value
            End Set
        End Property
#End Region

#Region "GetProperties Method"
        ''' <summary>
        ''' Builds the Element Options category. At the top level it adds the Text edit-button row,
        ''' line spacing and background color. A Font subcategory follows with the font button, the
        ''' three override checkboxes, kerning and text color, then the shared border and padding
        ''' rows. Each row is bound by property name to this instance and tagged DocumentRefresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            ' --- Into root category
            Dim rootEnumerator As PropertyEnumerator = propGrid.AppendRootCategory(1, "Element Options")
            rootEnumerator.Property.Tag = PropertyTagEnumeration.Category
            Dim mySubEnumerator As PropertyEnumerator = Nothing
            Dim myEnumerator As PropertyEnumerator = Nothing
            '--- Into Category
            mySubEnumerator = propGrid.AppendProperty(rootEnumerator, PropertyIdEnumeration.ButtonEditElement1, "Text", Me, "TextEditor", String.Empty)
            mySubEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            mySubEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mySubEnumerator.Property.ImageIndex = 1
            mySubEnumerator.Property.Comment = "Opens the text editor to select and edit text."
            mySubEnumerator = propGrid.AppendProperty(rootEnumerator, 4, "Line Spacing", Me, "VerticalSpacing", String.Empty)
            mySubEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            mySubEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mySubEnumerator.Property.Comment = "Set the spacing between lines in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 300."
            mySubEnumerator = propGrid.AppendProperty(rootEnumerator, 1, "Background Color", Me, "MyBackgroundColor", String.Empty)
            mySubEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mySubEnumerator.Property.Comment = "The color used to display the background. Press the ellipsis button to display the color selection dialog."
            mySubEnumerator = propGrid.AppendSubCategory(rootEnumerator, 1, "Font")
            ' EditMyFont, not MyFont, is bound here. The grid shows the formatted string, while
            ' the Font object itself changes only through EditFont.
            myEnumerator = propGrid.AppendProperty(mySubEnumerator, PropertyIdEnumeration.ButtonEditFont1, "Font", Me, "EditMyFont", String.Empty)
            myEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "The font used to display the title. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."
            '--- Into Subcategory
            myEnumerator = propGrid.AppendProperty(mySubEnumerator, 2, "Allow Font Override", Me, "AllowFontOverride", String.Empty)
            myEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myEnumerator.Property.Value.Look = New PropertyCheckboxLook
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "Determine whether the font as set in the options above will override the font in the original rich text as set in the text editor."
            myEnumerator = propGrid.AppendProperty(mySubEnumerator, 2, "Allow Font Size Override", Me, "AllowFontSizeOverride", String.Empty)
            myEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myEnumerator.Property.Value.Look = New PropertyCheckboxLook
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "Determine whether the font size set at the document level will override the font size in the original text as set in the text editor."
            myEnumerator = propGrid.AppendProperty(mySubEnumerator, 2, "Allow Font Style Override", Me, "AllowFontStyleOverride", String.Empty)
            myEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            myEnumerator.Property.Value.Look = New PropertyCheckboxLook
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "Determine whether the font style set at the document level will override the font style in the original text as set in the text editor."
            myEnumerator = propGrid.AppendProperty(mySubEnumerator, 4, "Kerning", Me, "Kerning", String.Empty)
            myEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "Set additional spacing between the characters. Valid values: 0 to 15"
            myEnumerator = propGrid.AppendProperty(mySubEnumerator, 1, "Color", Me, "MyColor", String.Empty)
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "The color used to display the text. Press the ellipsis button to display the color selection dialog."
            '--- End Font Subcategory Group
            Border.GetProperties(propGrid, rootEnumerator, "Border")
            Padding.GetProperties(propGrid, rootEnumerator, "Padding")
        End Sub
#End Region

#Region "New Method"
        ''' <summary>
        ''' Starts from the application's default text-block font and color and a short sample RTF
        ''' document. The default font is cloned so this element does not hold the settings' Font
        ''' object. Assigning through MyFont also fills EditMyFont.
        ''' </summary>
        Public Sub New()
            MyFont = CType(FormWorkspace.AppSettings.DefaultTextBlocksFont.Clone, Font)
            MyColor = FormWorkspace.AppSettings.DefaultTextBlocksColor
            ElementName = "TextBlockElement"
            Name = "Text Block"
            MyRtfText = "{\rtf1\ansi\ansicpg1252\deff0\deflang4105{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil\fcharset0 Segoe UI;}}\viewkind4\uc1\pard\fs24 This is my text block.\f1\fs18\par}"
        End Sub
#End Region

#Region "AddToDisplayColumn Method"
        ''' <summary>
        ''' Lays the text out into one display element, appends it to the column, and grows the
        ''' column height by that element's height. The rich text is rebuilt from MyRtfText on every
        ''' call; MyFont is applied according to the three override flags and MyColor is applied,
        ''' all before wrapping.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            MyRichText = RichTextUtilities.ProcessText(MyRtfText)
            MyRichText.ApplyFontChange(MyFont, AllowFontOverride, AllowFontSizeOverride, AllowFontStyleOverride)
            MyRichText.ApplyColorChange(MyColor)
            Dim totalLeftBorder As Integer = Padding.Left + Border.LineWidth
            Dim totalRightBorder As Integer = Padding.Right + Border.LineWidth
            ' Inner text width is the column width less left padding and border, less right
            ' padding and border, and less twice the border again. With width 300, padding 10 on
            ' each side and a border of 1: 300 - 11 - 11 - 2 = 276.
            Dim totalTextArea As Integer = column.Width - totalLeftBorder - totalRightBorder - (Border.LineWidth * 2)
            Dim displayElement As DisplayElement = Nothing
            Dim displayStack As DisplayStack = Nothing
            Try
                displayElement = New DisplayElement
                displayElement.DataElementIndex = Index
                displayElement.DataSectionIndex = column.SectionIndex
                displayElement.Width = column.Width
                displayElement.BackgroundColor = MyBackgroundColor
                displayElement.Padding = Padding
                displayElement.Border = Border
                ' Wraps the processed rich text into lines no wider than the inner width, taking
                ' kerning into account.
                Dim lines As TCollection(Of RichTextLine) = RichTextUtilities.GetRichTextLines(MyRichText, totalTextArea, Kerning)
                ' An empty stack is added ahead of the line stacks. Its height is not added to the
                ' element height in this method.
                displayStack = New DisplayStack(totalTextArea, totalLeftBorder)
                displayElement.DisplayStacks.Add(displayStack)
                Dim myItem As RichTextLineItem
                ' Each wrapped line gets its own stack, positioned at the left border offset and
                ' holding one line item.
                For y As Integer = 0 To lines.Count - 1
                    displayStack = New DisplayStack(totalTextArea, totalLeftBorder)
                    myItem = New RichTextLineItem
                    Try
                        myItem.AddCharactersKeyCollection(lines(y).Characters)
                        myItem.Height = lines(y).Height
                    Catch ex As ArgumentOutOfRangeException
                    End Try
                    Try
                        myItem.AddCharactersCollection(lines(y).Characters)
                        myItem.Height = lines(y).Height
                    Catch ex As ArgumentOutOfRangeException
                    End Try
                    myItem.ElementIndex = Index
                    myItem.SectionIndex = column.SectionIndex
                    myItem.SetLocationLeft(displayStack.CurrentLeft, totalTextArea)
                    myItem.SetLocationTop(displayStack.CurrentTop)
                    ' Each stack's height is the line height plus VerticalSpacing. For example,
                    ' two lines of height 20 with spacing 10 give 60 before padding and border are
                    ' added.
                    displayStack.Height = myItem.Height + VerticalSpacing
                    displayStack.MyItems.Add(myItem)
                    displayElement.Height += displayStack.Height
                    displayElement.DisplayStacks.Add(displayStack)
                Next
                ' Top and bottom padding plus both border lines complete the element height. With
                ' the 60 above, padding 10 and a border of 1, the element is 60 + 10 + 10 + 2 = 82
                ' high, and the column grows by the same amount.
                displayElement.Height += Padding.Top + Padding.Bottom + (Border.LineWidth * 2)
                column.Height += displayElement.Height
                column.Elements.Add(displayElement)
            Finally

            End Try
        End Sub
#End Region

#Region "ApplyGlobalFontChange Method"
        ''' <summary>
        ''' Replaces the font only when the change targets text blocks and a font is supplied. The
        ''' font is cloned so this element keeps its own copy.
        ''' </summary>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
            If applyChangeTo.TextBlocks Then
                If newFont IsNot Nothing Then
                    MyFont = CType(newFont.Clone, System.Drawing.Font)
                End If
            End If
        End Sub
#End Region

#Region "ApplyGlobalFontColorChange Method"
        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
            If applyChangeTo.TextBlocks Then
                ' A default Color value counts as no color and leaves MyColor unchanged.
                If newColor <> Nothing Then
                    MyColor = newColor
                End If
            End If
        End Sub
#End Region

#Region "WriteElement, WriteOptions Methods"
        ''' <summary>
        ''' Writes a complete XML element named by ElementName in the namespace. It contains the
        ''' General properties, then border, then padding, and ReadElement reads them back in that
        ''' same order.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            '--- Add the header information
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            '--- Add any other properties
            writer = Border.WriteProperties(writer)
            writer = Padding.WriteProperties(writer)
            '--- Clean up
            writer.WriteEndElement()
            Return writer
        End Function

        ''' <summary>
        ''' Writes the same properties as WriteElement but does not open or close an element, then
        ''' appends the base class's options. The caller supplies the enclosing element.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            '--- Add any other properties
            writer = Border.WriteProperties(writer)
            writer = Padding.WriteProperties(writer)
            writer = MyBase.WriteOptions(writer)
            Return writer
        End Function
#End Region

#Region "ReadElement, ReadOptions Methods"
        ''' <summary>
        ''' A null iterator is ignored, whereas the write methods throw on a null writer.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Exit Sub
            '--- Read the generic property values
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            '--- Read any other properties
            Border.ReadProperties(myIterator)
            Padding.ReadProperties(myIterator)
        End Sub

        ''' <summary>
        ''' Mirrors WriteOptions: general properties, border, padding, then the base class's
        ''' options.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Exit Sub
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            '--- Read any other properties
            Border.ReadProperties(myIterator)
            Padding.ReadProperties(myIterator)
            MyBase.ReadOptions(myIterator)
        End Sub
#End Region

#Region "EditItem Methods"
        ''' <summary>
        ''' Dispatches on the row IDs assigned in GetProperties. It returns True only when a dialog
        ''' was confirmed, and False for any other ID.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            Select Case propertyId
                Case PropertyIdEnumeration.ButtonEditFont1
                    Return EditFont()
                Case PropertyIdEnumeration.ButtonEditElement1
                    Return EditElement1()
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Opens the rich text editor on the current RTF. On OK, the editor's RTF replaces
        ''' MyRtfText; MyRichText is refreshed only at the next layout.
        ''' </summary>
        Public Overrides Function EditElement1() As Boolean
            Using frm As New TextActivities.FormRichTextEditor(MyRtfText)
                Dim d As DialogResult = frm.ShowDialog()
                If d = Windows.Forms.DialogResult.OK Then
                    MyRtfText = frm.RichTextBox1.Rtf
                    Return True
                Else
                    Return False
                End If
            End Using
        End Function

        ''' <summary>
        ''' Opens the font dialog on the current font with its color option hidden, since text color
        ''' is a separate property. On OK, the dialog's font is assigned through MyFont, which also
        ''' updates EditMyFont.
        ''' </summary>
        Private Function EditFont() As Boolean
            Using frm As New FormFontDialog
                frm.HideColorOption = True
                frm.MyFont = MyFont
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    MyFont = frm.MyFont
                    Return True
                Else
                    Return False
                End If
            End Using
        End Function

#End Region

#Region "Clone Method"
        ''' <summary>
        ''' MemberwiseClone copies fields shallowly, so reference members such as the font and the
        ''' parsed rich text are shared with the original. Border and Padding are cloned explicitly
        ''' so the copy's border and padding can change without affecting this element.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim myClone As TextElement = CType(Me.MemberwiseClone, TextElement)
            myClone.Border = CType(Me.Border.Clone, Properties.Common.BorderProperties)
            myClone.Padding = CType(Me.Padding.Clone, Properties.Common.PaddingProperties)
            Return myClone
        End Function

#End Region

    End Class
End Namespace
