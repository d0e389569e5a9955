' Holds the display settings for a word bank and exposes them both to a property grid and to XML:
' visibility, font, colors, column count, text case, spacing, padding, headings and a border.
' GetWordBankProperties binds grid rows to these properties by name, so edits in the grid pass
' through the getters and setters below. The grid shows the font through EditMyFont, a text form
' that the MyFont setter rebuilds each time the font changes. WriteProperties and ReadProperties
' pass the whole object to XmlUtilities under the same section name, so saved settings return to
' the same properties.
Imports System.Drawing
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Xml

Imports ZallaLor.VocabularyWF5.Properties
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Properties.Common
Imports VisualHint.SmartPropertyGrid

Namespace Wordlists
    ''' <summary>
    ''' Field initializers run before the constructor, so some defaults below are overridden there:
    ''' PaddingTop ends at 20 rather than 10, and MyFont and EditMyFont are filled in only by New.
    ''' </summary>
    Public Class FrameworkWordBankProperties
        Private _visible As Boolean = True
        ''' <summary>
        ''' Text copy of the font for the grid; it stays empty until a font is set and goes back to
        ''' empty when MyFont is set to Nothing.
        ''' </summary>
        Private _editMyFont As String = String.Empty
        ''' <summary>
        ''' Nothing until the constructor assigns a font through the MyFont property.
        ''' </summary>
        Private _myFont As Font
        Private _myColor As System.Drawing.Color = Color.Black
        Private _myBackgroundColor As System.Drawing.Color = Color.White
        Private _columns As Integer = 4
        Private _textCase As Enumerations.TextCaseExtendedEnumeration = Enumerations.TextCaseExtendedEnumeration.OriginalCase
        Private _padding As PaddingProperties = New PaddingProperties()
        ''' <summary>
        ''' Overwritten with 20 by the constructor.
        ''' </summary>
        Private _paddingTop As Integer = 10
        ''' <summary>
        ''' No initializer, so vertical spacing starts at 0, the bottom of its 0 to 25 range.
        ''' </summary>
        Private _verticalSpacing As Integer
        Private _headings As String = "Letters"
        Private _borderColor As System.Drawing.Color = Color.Gray
        Private _borderWidth As Integer = 1
        Private _borderVisible As Boolean = True

        ''' <summary>
        ''' Both display strings are empty, so no true or false text is given for the checkbox row
        ''' built in GetWordBankProperties.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("", "")> Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                _visible = Value
            End Set
        End Property
        ''' <summary>
        ''' The grid's Font row is bound to this text, not to MyFont; setting it directly changes
        ''' only the text and leaves MyFont as it was.
        ''' </summary>
        Public Property EditMyFont() As String
            Get
                Return _editMyFont
            End Get
            Set(ByVal Value As String)
                _editMyFont = Value
            End Set
        End Property
        <Browsable(True)> Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal Value As Font)
                _myFont = Value

                ' Keeps EditMyFont in step with the font, as name, size and style joined by ", ":
                ' a 10-point regular font ends in ", 10, Regular". Because FontStyle is a flags
                ' enumeration, a bold italic font ends in "Bold, Italic", which adds one more
                ' comma to the text.
                If Not _myFont Is Nothing Then
                    EditMyFont = _myFont.Name & ", " & _myFont.Size & ", " & _myFont.Style.ToString()
                Else
                    EditMyFont = String.Empty
                End If
            End Set
        End Property
        <Browsable(True), Editor(GetType(EditorColor), GetType(UITypeEditor)), ForceEditor()> Public Property MyColor() As System.Drawing.Color
            Get
                Return _myColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                _myColor = Value
            End Set
        End Property
        <Browsable(True), Editor(GetType(EditorColor), GetType(UITypeEditor)), ForceEditor()> Public Property MyBackgroundColor() As System.Drawing.Color
            Get
                Return _myBackgroundColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                _myBackgroundColor = Value
            End Set
        End Property
        ''' <summary>
        ''' The range 1 to 5 is declared for the grid; the setter stores any integer, so values
        ''' assigned from code are not range-checked. The same holds for PaddingTop, VerticalSpacing
        ''' and BorderWidth.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 5)> Public Property Columns() As Integer
            Get
                Return _columns
            End Get
            Set(ByVal Value As Integer)
                _columns = Value

            End Set
        End Property
        ''' <summary>
        ''' Three labels for the text case radio buttons; GetWordBankProperties sizes that row by
        ''' how many there are.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("Lowercase", "Uppercase", "Original Case")> Public Property TextCase() As Enumerations.TextCaseExtendedEnumeration
            Get
                Return _textCase
            End Get
            Set(ByVal Value As Enumerations.TextCaseExtendedEnumeration)
                _textCase = Value
            End Set
        End Property
        ''' <summary>
        ''' Not added to the grid by GetWordBankProperties; the constructor sets its four sides on
        ''' the object created by the field initializer.
        ''' </summary>
        Public Property Padding() As PaddingProperties
            Get
                Return _padding
            End Get
            Set(ByVal Value As PaddingProperties)
                _padding = Value
            End Set
        End Property
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> Public Property PaddingTop() As Integer
            Get
                Return _paddingTop
            End Get
            Set(ByVal Value As Integer)
                _paddingTop = Value
            End Set
        End Property
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 25)> Public Property VerticalSpacing() As Integer
            Get
                Return _verticalSpacing
            End Get
            Set(ByVal Value As Integer)
                _verticalSpacing = Value
            End Set
        End Property
        ''' <summary>
        ''' Tagged ActivityGenerate in the grid, unlike the display settings here, which are tagged
        ''' DocumentRefresh.
        ''' </summary>
        <Browsable(True)> Public Property Headings() As String
            Get
                Return _headings
            End Get
            Set(ByVal Value As String)
                _headings = Value
            End Set
        End Property
        <Browsable(True), Editor(GetType(EditorColor), GetType(UITypeEditor)), ForceEditor()> Public Property BorderColor() As System.Drawing.Color
            Get
                Return _borderColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                _borderColor = Value
            End Set
        End Property
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> Public Property BorderWidth() As Integer
            Get
                Return _borderWidth
            End Get
            Set(ByVal Value As Integer)
                _borderWidth = Value
            End Set
        End Property
        <Browsable(True), PropertyValueDisplayedAs("", "")> Public Property BorderVisible() As Boolean
            Get
                Return _borderVisible
            End Get
            Set(ByVal Value As Boolean)
                _borderVisible = Value

            End Set
        End Property

        ''' <summary>
        ''' Builds a Word Bank category at the grid root with a Border subcategory inside it. Each
        ''' row is bound to this object by a property name string, which has to match a property
        ''' above exactly. The Tag on each row records what kind of change an edit causes.
        ''' </summary>
        Friend Sub GetWordBankProperties(ByVal propGrid As PropertyGrid)
            Dim catParent As PropertyEnumerator
            Dim property1 As PropertyEnumerator
            Dim property2 As PropertyEnumerator

            catParent = propGrid.AppendRootCategory(1, "Word Bank")


            ' The category row carries the Category tag, which sets it apart from the setting rows
            ' with their refresh or generate tags.
            catParent.Property.Tag = Enumerations.PropertyTagEnumeration.Category

            ' A checkbox feel plus a checkbox look makes the Boolean a tick box; the border
            ' Visible row below is built the same way.
            property1 = propGrid.AppendProperty(catParent, 2, "Show Word Bank", Me, "Visible")
            property1.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            property1.Property.Value.Look = New PropertyCheckboxLook()
            property1.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property1.Property.Comment = "Set whether an answer bank is displayed below the exercises."

            property1 = propGrid.AppendProperty(catParent, 4, "Columns", Me, "Columns")
            property1.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            property1.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property1.Property.Comment = "Set the number of columns in the word bank."

            ' Bound to the text EditMyFont rather than to MyFont and given an edit button feel;
            ' its id is a named member of the property id enumeration, not a plain number.
            property1 = propGrid.AppendProperty(catParent, Enumerations.PropertyIdEnumeration.ButtonEditAnswerBankFont, "Font", Me, "EditMyFont")
            property1.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            property1.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property1.Property.Comment = "The font used to display the answer bank. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            ' No feel is set on the color rows; they rely on the EditorColor editor forced by the
            ' attributes on the color properties.
            property1 = propGrid.AppendProperty(catParent, 1, "Color", Me, "MyColor")
            property1.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property1.Property.Comment = "The color used to display the answer bank text. Press the ellipsis button to display the color selection dialog."

            property1 = propGrid.AppendProperty(catParent, 3, "Text Case", Me, "TextCase")
            property1.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            property1.Property.Value.Look = New PropertyRadioButtonLook()
            ' The row is made as tall as the number of radio choices, so the three labels on
            ' TextCase give a row three lines high.
            property1.Property.HeightMultiplier = property1.Property.Value.GetDisplayedValues().Length
            property1.Property.Comment = "Specify the case the activity text is displayed in."
            property1.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh

            property1 = propGrid.AppendProperty(catParent, 4, "Vertical Spacing", Me, "VerticalSpacing")
            property1.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            property1.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property1.Property.Comment = "Set the spacing between the rows of answers in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range is 0 to 25."

            property1 = propGrid.AppendProperty(catParent, 5, "Top Padding", Me, "PaddingTop")
            property1.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            property1.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property1.Property.Comment = "Set the padding between the top edge of the answer bank and the exercises above it in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range is 0 to 100."

            property1 = propGrid.AppendProperty(catParent, 1, "Headings", Me, "Headings")
            property1.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            property1.Property.Comment = "Determine the text for the number of letters headings."

            Dim catParent1 As PropertyEnumerator
            ' Border settings sit in a subcategory nested under Word Bank and are added through
            ' property2.
            catParent1 = propGrid.AppendSubCategory(catParent, 1, "Border")
            property2 = propGrid.AppendProperty(catParent1, 2, "Visible", Me, "BorderVisible")
            property2.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            property2.Property.Value.Look = New PropertyCheckboxLook()
            property2.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property2.Property.Comment = "Set whether a border is drawn around the word bank."

            property2 = propGrid.AppendProperty(catParent1, 1, "Color", Me, "BorderColor")
            property2.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property2.Property.Comment = "Specify the color used to display the border. Press the ellipsis button to display the color selection dialog."

            property2 = propGrid.AppendProperty(catParent1, 4, "Line Width", Me, "BorderWidth")
            property2.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            property2.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            property2.Property.Comment = "Set the width of the border lines."
        End Sub

        Public Sub New()
            ' Assigned through the property rather than the field, so the setter also fills
            ' EditMyFont.
            MyFont = FontUtilities.GetFullStyleSansSerifFont(10)
            ' Replaces the field default of 10.
            PaddingTop = 20
            ' Padding already holds the object from its field initializer, so these lines change
            ' its sides in place.
            Padding.Left = 5
            Padding.Right = 5
            Padding.Top = 5
            Padding.Bottom = 5
        End Sub

        ''' <summary>
        ''' Returns the same writer so calls can be chained; a null writer is returned without
        ''' anything being written.
        ''' </summary>
        Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
            If Not writer Is Nothing Then
                ' This section name must match the one ReadProperties passes, or saved values
                ' won't be found on reading.
                XmlUtilities.WriteProperties(writer, Me, "FrameworkWordBankProperties")
            End If

            Return writer
        End Function
        ''' <summary>
        ''' With a null iterator every property keeps its current value.
        ''' </summary>
        Public Sub ReadProperties(ByVal myIterator As Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "FrameworkWordBankProperties")
            End If
        End Sub
    End Class
End Namespace
