' Defines a plain-text title element: one string of up to 1000 characters, drawn in a single font,
' color and alignment on a background color, with border and padding. The property grid edits the
' text in place, and the font through an edit-button row that EditItem routes to the font dialog.
' Layout wraps the text to the column's inner width using a temporary copy of the font and stacks
' one DisplayStack per line, each exactly one font height tall. The XML write and read methods
' handle general, border and padding properties in matching order.
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Drawing.Imaging
Imports ZallaLor.VocabularyWF5.TextActivities
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections
Imports VisualHint.SmartPropertyGrid
Imports Keyoti.RapidSpell
Imports ZallaLor.VocabularyWF5.Print
Imports System.ComponentModel

Namespace DesignElements
    Public Class TitleElement
        Inherits DesignElement

#Region "Variables"
        ''' <summary>
        ''' Default title text. The setter keeps it non-null and no longer than 1000 characters.
        ''' </summary>
        Private _myText As String = "MY TITLE"
        Private _editMyFont As String = String.Empty
        Private _myFont As Font
        Private _myColor As Color = Color.Black
        Private _myBackgroundColor As Color = Color.White
        Private _textAlignment As AlignmentEnumeration = AlignmentEnumeration.Left
#End Region

#Region "Properties"
        <Browsable(True)>
        Public Property MyText() As String
            Get
                Return _myText
            End Get
            Set(ByVal value As String)
                ' Null is ignored and the previous text is kept. Longer input is cut to its first
                ' 1000 characters, so a 1200-character paste keeps characters 0 through 999.
                If value IsNot Nothing Then
                    If value.Length > 1000 Then
                        _myText = value.Substring(0, 1000)
                    Else
                        _myText = value
                    End If
                End If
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
        <Browsable(True)>
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                If _myFont IsNot Nothing Then
                    ' Keeps the grid's font row in step with the font. The size is formatted with
                    ' the current culture, so 10.5 points reads "10,5" where the comma is the
                    ' decimal separator.
                    EditMyFont = _myFont.Name & ", " & _myFont.Size & ", " & _myFont.Style.ToString
                Else
                    EditMyFont = String.Empty
                End If
            End Set
        End Property

        <Browsable(True)>
        <Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor()>
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property

        <Browsable(True)>
        <Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor()>
        Public Property MyBackgroundColor() As Color
            Get
                Return _myBackgroundColor
            End Get
            Set(ByVal value As Color)
                _myBackgroundColor = value
            End Set
        End Property

        <Browsable(True)>
        Public Property TextAlignment() As AlignmentEnumeration
            Get
                Return _textAlignment
            End Get
            Set(ByVal value As AlignmentEnumeration)
                _textAlignment = value
            End Set
        End Property
#End Region

#Region "GetProperties Method"
        ''' <summary>
        ''' Builds the Title Options category with rows for title text, font button, text color,
        ''' background color and alignment, followed by the shared border and padding rows. Every
        ''' row is tagged DocumentRefresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            ' --- Into root category
            Dim rootEnumerator As PropertyEnumerator = propGrid.AppendRootCategory(1, "Title Options")
            rootEnumerator.Property.Tag = PropertyTagEnumeration.Category
            Dim myEnumerator As PropertyEnumerator = Nothing
            '--- Into Category
            myEnumerator = propGrid.AppendProperty(rootEnumerator, 1, "Title", Me, "MyText", String.Empty)
            ' The title row is a multiline editor four rows tall, so longer titles can be edited
            ' in place.
            myEnumerator.Property.Feel = propGrid.GetRegisteredFeel("multilineedit")
            myEnumerator.Property.HeightMultiplier = 4
            myEnumerator.Property.Look = New PropertyMultilineEditLook
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "Set the text for the title. Maximum length is 1000 characters."
            ' This is the ID EditItem matches to open the font dialog. The grid shows EditMyFont,
            ' while MyFont changes only through that dialog.
            myEnumerator = propGrid.AppendProperty(rootEnumerator, PropertyIdEnumeration.ButtonEditFont1, "Font", Me, "EditMyFont", String.Empty)
            myEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "The font used to display the card items. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."
            myEnumerator = propGrid.AppendProperty(rootEnumerator, 1, "Color", Me, "MyColor", String.Empty)
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "The color used to display the title text. Press the ellipsis button to display the color selection dialog."
            myEnumerator = propGrid.AppendProperty(rootEnumerator, 1, "Background Color", Me, "MyBackgroundColor", String.Empty)
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "The color used to display the background. Press the ellipsis button to display the color selection dialog."
            myEnumerator = propGrid.AppendProperty(rootEnumerator, 1, "Text Alignment", Me, "TextAlignment", String.Empty)
            myEnumerator.Property.Value.ForeColor = Color.MidnightBlue
            myEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            myEnumerator.Property.Comment = "Determine the alignment for the text."
            Border.GetProperties(propGrid, rootEnumerator, "Border")
            Padding.GetProperties(propGrid, rootEnumerator, "Padding")
        End Sub
#End Region

#Region "New Method"
        ''' <summary>
        ''' Uses the default title group font's name and style at a fixed 24 points and the default
        ''' title color. It sets padding of 10 on every side and a border of 1.
        ''' </summary>
        Public Sub New()
            MyFont = New Font(FormWorkspace.AppSettings.DefaultTitleGroupFont.Name, 24, FormWorkspace.AppSettings.DefaultTitleGroupFont.Style)
            MyColor = FormWorkspace.AppSettings.DefaultTitlesColor
            ElementName = "TitleElement"
            Name = "Title"
            Padding.Left = 10
            Padding.Right = 10
            Padding.Top = 10
            Padding.Bottom = 10
            Border.LineWidth = 1
        End Sub
#End Region

#Region "AddToDisplayColumn Method"
        ''' <summary>
        ''' Wraps MyText into lines and appends one display element to the column, growing the
        ''' column height by that element's height.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            Dim textLines As ArrayList
            Dim fontHeight As Integer
            Dim myItem As TextLineItem
            ' A blank or whitespace-only title is replaced by a single space in the stored text
            ' itself before wrapping, so the change remains after layout.
            If MyText.Trim = String.Empty Then
                MyText = " "
            End If
            Dim totalLeftBorder As Integer = Padding.Left + Border.LineWidth
            Dim totalRightBorder As Integer = Padding.Right + Border.LineWidth
            ' Inner width is computed as in the text element. With the default padding of 10 and
            ' border of 1 in a column 300 wide: 300 - 11 - 11 - 2 = 276.
            Dim totalTextArea As Integer = column.Width - totalLeftBorder - totalRightBorder - (Border.LineWidth * 2)
            Dim displayElement As DisplayElement = Nothing
            Dim displayStack As DisplayStack = Nothing
            Dim myFontForCalcs As Font = Nothing
            Try
                ' A separate font copy is used for measuring and is disposed in Finally, so MyFont
                ' itself is never disposed here.
                myFontForCalcs = New Font(MyFont.Name, MyFont.Size, MyFont.Style)
                displayElement = New DisplayElement
                displayElement.DataElementIndex = Index
                displayElement.DataSectionIndex = column.SectionIndex
                displayElement.Width = column.Width
                displayElement.BackgroundColor = MyBackgroundColor
                displayElement.Padding = Padding
                displayElement.Border = Border
                textLines = Utilities.GetTextLines(MyText, totalTextArea, myFontForCalcs)
                fontHeight = FontUtilities.GetFontHeight(myFontForCalcs)
                For y As Integer = 0 To textLines.Count - 1
                    displayStack = New DisplayStack(totalTextArea, totalLeftBorder)
                    ' Each item gets its own clone of the measuring font, so disposing
                    ' myFontForCalcs afterwards leaves the items' fonts usable.
                    myItem = New TextLineItem(CStr(textLines(y)), CType(myFontForCalcs.Clone, Font), MyColor, totalTextArea, TextAlignment)
                    myItem.ElementIndex = Index
                    myItem.SectionIndex = column.SectionIndex
                    myItem.SetLocationLeft(displayStack.CurrentLeft, totalTextArea)
                    myItem.SetLocationTop(displayStack.CurrentTop)
                    ' Every line is exactly one font height tall, with no extra line spacing.
                    myItem.Height = fontHeight
                    displayStack.Height = fontHeight
                    displayStack.MyItems.Add(myItem)
                    displayElement.Height += displayStack.Height
                    displayElement.DisplayStacks.Add(displayStack)
                Next
                ' Adds top and bottom padding and both border lines. Three lines at a font height
                ' of 37 with the default padding and border give 111 + 10 + 10 + 2 = 133.
                displayElement.Height += Padding.Top + Padding.Bottom + (Border.LineWidth * 2)
                column.Height += displayElement.Height
                column.Elements.Add(displayElement)
            Finally
                If myFontForCalcs IsNot Nothing Then
                    myFontForCalcs.Dispose()
                End If
            End Try
        End Sub
#End Region

#Region "ApplyGlobalFontChange Method"
        ''' <summary>
        ''' Acts only when the change targets titles and a font is supplied. The font is assigned
        ''' directly without cloning, so this element then refers to the caller's Font object.
        ''' </summary>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
            If applyChangeTo.Titles Then
                If newFont IsNot Nothing Then
                    MyFont = newFont
                End If
            End If
        End Sub
#End Region

#Region "ApplyGlobalFontColorChange Method"
        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
            If applyChangeTo.Titles Then
                ' A default Color value counts as no color and leaves MyColor unchanged.
                If newColor <> Nothing Then
                    MyColor = newColor
                End If
            End If
        End Sub
#End Region

#Region "WriteElement, WriteOptions Methods"
        ''' <summary>
        ''' Writes a complete XML element named by ElementName: General properties, then border,
        ''' then padding, which is the order ReadElement expects.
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
        ''' Writes the properties without an enclosing element, then appends the base class's
        ''' options.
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
        ''' A null iterator is ignored. Properties are read in the same order that WriteElement
        ''' writes them.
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
            '-- Read any other properties
            Border.ReadProperties(myIterator)
            Padding.ReadProperties(myIterator)
            MyBase.ReadOptions(myIterator)
        End Sub
#End Region

#Region "EditItem Methods"
        ''' <summary>
        ''' Only the font button is handled; any other ID returns False.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            Select Case propertyId
                Case PropertyIdEnumeration.ButtonEditFont1
                    Return EditFont()
            End Select
            Return False
        End Function

        ''' <summary>
        ''' On OK, the chosen font is cloned before assignment, so this element does not keep the
        ''' dialog's Font object. Assigning through MyFont also updates EditMyFont.
        ''' </summary>
        Private Function EditFont() As Boolean
            Using frm As New FormFontDialog
                frm.HideColorOption = True
                frm.MyFont = MyFont
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    MyFont = CType(frm.MyFont.Clone, System.Drawing.Font)
                    Return True
                Else
                    Return False
                End If
            End Using
        End Function
#End Region

#Region "Clone Method"
        ''' <summary>
        ''' MemberwiseClone makes a shallow copy, and Border and Padding are replaced with fresh
        ''' clones so they can change independently. The font and other reference fields remain
        ''' shared with the original.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim myClone As TitleElement = CType(Me.MemberwiseClone, TitleElement)
            myClone.Border = CType(Me.Border.Clone, Properties.Common.BorderProperties)
            myClone.Padding = CType(Me.Padding.Clone, Properties.Common.PaddingProperties)
            Return myClone
        End Function
#End Region

    End Class


End Namespace
