Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Properties.Editors

Namespace DocData
    ''' <summary>
    ''' The instructions at the top of an activity, led by the activity's number or letter when the
    ''' document numbering gives it one.
    ''' </summary>
    Public Class Instructions
        Implements ICloneable

#Region " Properties "

        Private _myText As String = String.Empty
        ''' <summary>
        ''' The instructions text; at most 1000 characters are kept.
        ''' </summary>
        <Browsable(True)> _
        Public Property MyText() As String
            Get
                Return _myText
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                If value.Length > 1000 Then value = value.Substring(0, 1000)
                _myText = value
            End Set
        End Property

        Private _visible As Boolean = True
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
            End Set
        End Property

        Private _editMyFont As String = String.Empty
        ''' <summary>
        ''' Text of MyFont shown on the grid's Font row; kept in step by the MyFont setter.
        ''' </summary>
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

        Private _spacing As Integer = 10
        ''' <summary>
        ''' Space between the instructions and the activity below them, in 100ths of an inch.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property Spacing() As Integer
            Get
                Return _spacing
            End Get
            Set(ByVal value As Integer)
                _spacing = value
            End Set
        End Property

        Private _numberingLetter As String = String.Empty
        ''' <summary>
        ''' The activity's number or letter with its decoration ("3.", "B)"), set by the document
        ''' numbering before each layout; empty when the activity has none.
        ''' </summary>
        <Browsable(False)> _
        Public Property NumberingLetter() As String
            Get
                Return _numberingLetter
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                _numberingLetter = value
            End Set
        End Property

        Private _drawInCircle As Boolean
        ''' <summary>
        ''' Draws the activity number in a circle (circle numbering style).
        ''' </summary>
        <Browsable(False)> _
        Public Property DrawInCircle() As Boolean
            Get
                Return _drawInCircle
            End Get
            Set(ByVal value As Boolean)
                _drawInCircle = value
            End Set
        End Property

#End Region

#Region " Constructors "

        Public Sub New()
            MyFont = CType(FormWorkspace.AppSettings.DefaultInstructionsFont.Clone, Font)
            MyColor = FormWorkspace.AppSettings.DefaultInstructionsColor
        End Sub

#End Region

#Region " Property Grid "

        ''' <summary>
        ''' Adds an "Instructions" category with the visibility, font, color and spacing rows. The
        ''' text row itself sits in the activity's own category.
        ''' </summary>
        Friend Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim category As PropertyEnumerator = propGrid.AppendRootCategory(1, "Instructions")
            category.Property.Tag = PropertyTagEnumeration.Category
            AppendRows(propGrid, category)
        End Sub

        ''' <summary>
        ''' Adds the instructions rows as a subcategory of the given category.
        ''' </summary>
        Friend Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal parentEnum As PropertyEnumerator)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim category As PropertyEnumerator = propGrid.AppendSubCategory(parentEnum, 1, "Instructions")
            AppendRows(propGrid, category)
        End Sub

        Private Sub AppendRows(ByVal propGrid As PropertyGrid, ByVal category As PropertyEnumerator)
            Dim propEnum As PropertyEnumerator

            propEnum = propGrid.AppendProperty(category, 2, "Visible", Me, "Visible", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine whether the instructions are shown."

            propEnum = propGrid.AppendProperty(category, PropertyIdEnumeration.ButtonEditInstructionsFont, "Font", Me, "EditMyFont", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The font used to display the instructions. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            propEnum = propGrid.AppendProperty(category, 1, "Color", Me, "MyColor", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The color used to display the instructions. Press the ellipsis button to display the color selection dialog."

            propEnum = propGrid.AppendProperty(category, 5, "Spacing", Me, "Spacing", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Set the space between the instructions and the activity in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."
        End Sub

#End Region

#Region " Layout "

        ''' <summary>
        ''' Adds the activity number and the wrapped instructions text at the stack's current
        ''' position and moves the stack's CurrentTop and Height below them, spacing included. The
        ''' text starts right of the number. Nothing is added when there is neither a number nor
        ''' visible text.
        ''' </summary>
        Public Sub AddToDisplayRow(ByVal stack As DisplayStack, ByVal elementIndex As Integer, ByVal numberingFont As Font, ByVal numberingColor As Color)
            If stack Is Nothing Then Throw New ArgumentNullException("stack")

            Dim showText As Boolean = Visible AndAlso MyText.Trim <> String.Empty AndAlso MyFont IsNot Nothing
            Dim showNumber As Boolean = NumberingLetter.Trim <> String.Empty AndAlso numberingFont IsNot Nothing
            If Not showText AndAlso Not showNumber Then Return

            Dim top As Integer = stack.CurrentTop
            Dim textLeft As Integer = stack.CurrentLeft
            Dim height As Integer

            If showNumber Then
                Dim numberItem As New TextItem(NumberingLetter.Trim, numberingFont, numberingColor, DrawInCircle, StringAlignment.Near)
                numberItem.ElementIndex = elementIndex
                numberItem.SectionIndex = stack.SectionIndex
                numberItem.SetLocationLeft(stack.CurrentLeft, numberItem.Width)
                numberItem.SetLocationTop(top)
                stack.MyItems.Add(numberItem)
                ' The text keeps a gap of half the number's height after the number.
                textLeft = stack.CurrentLeft + numberItem.Width + Math.Max(4, numberItem.Height \ 2)
                height = numberItem.Height
            End If

            If showText Then
                Dim textWidth As Integer = stack.Width - (textLeft - stack.CurrentLeft)
                If textWidth < 20 Then textWidth = 20
                Dim lines As ArrayList = Utilities.GetTextLines(MyText, textWidth, MyFont)
                Dim lineHeight As Integer = FontUtilities.GetFontHeight(MyFont)
                Dim lineTop As Integer = top
                For Each line As Object In lines
                    Dim lineItem As New TextLineItem(CStr(line), CType(MyFont.Clone, Font), MyColor, textWidth, AlignmentEnumeration.Left)
                    lineItem.Height = lineHeight
                    lineItem.ElementIndex = elementIndex
                    lineItem.SectionIndex = stack.SectionIndex
                    lineItem.SetLocationLeft(textLeft, textWidth)
                    lineItem.SetLocationTop(lineTop)
                    stack.MyItems.Add(lineItem)
                    lineTop += lineHeight
                Next
                height = Math.Max(height, lineTop - top)
            End If

            height += Spacing
            stack.CurrentTop += height
            stack.Height += height
        End Sub

#End Region

#Region " XML "

        Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer IsNot Nothing Then
                writer = XmlUtilities.WriteProperties(writer, Me, "Instructions")
            End If
            Return writer
        End Function

        Public Sub ReadProperties(ByVal myIterator As XPathNodeIterator)
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "Instructions")
            End If
        End Sub

#End Region

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

    End Class
End Namespace
