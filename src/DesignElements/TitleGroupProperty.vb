' Holds the layout settings for a title group and exposes them to a SmartPropertyGrid, to XML and
' to copying. TitleGroupProperties owns one instance of each part class (fields, title, lines,
' picture, epigraph, instructions), created by field initializers, and every operation fans out
' from it. GetProperties adds a root category and then asks each part to append its own
' subcategory under it. WriteProperties and ReadProperties pass each part to XmlUtilities under a
' dotted section name, and Clone copies each part. Grid rows bind to properties by name strings,
' so renaming a property means renaming those strings too.
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace DesignElements

#Region "Title Groups"

    ''' <summary>
    ''' Root of the settings tree for one title group. Its only value of its own is BottomPadding;
    ''' everything else lives in the six part objects it owns, and each public method walks those
    ''' parts in a fixed order.
    ''' </summary>
    Public Class TitleGroupProperties
        Implements ICloneable

        ''' <summary>
        ''' Nothing to do here: every field, including each part object, is set by its initializer
        ''' before this body runs.
        ''' </summary>
        Sub New()

        End Sub
        ''' <summary>
        ''' The default of 5 means 5/100 inch, in the unit the grid comment gives for padding. The
        ''' setter does no range check itself; the validator attribute accepts 0 to 400.
        ''' </summary>
        Private _bottomPadding As Integer = 5
        <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 400)> _
        <System.ComponentModel.Browsable(True)> _
        Public Property BottomPadding() As Integer
            Get
                Return _bottomPadding
            End Get
            Set(ByVal value As Integer)
                _bottomPadding = value
            End Set
        End Property

        ''' <summary>
        ''' Each part object is created here and replaced only through its setter, which Clone uses
        ''' to attach fresh copies.
        ''' </summary>
        Private _fields As New TitleGroupFields
        Public Property Fields() As TitleGroupFields
            Get
                Return _fields
            End Get
            Set(ByVal value As TitleGroupFields)
                _fields = value
            End Set
        End Property

        Private _title As New TitleGroupTitle
        Public Property Title() As TitleGroupTitle
            Get
                Return _title
            End Get
            Set(ByVal value As TitleGroupTitle)
                _title = value
            End Set
        End Property

        Private _lines As New TitleGroupLines
        Public Property Lines() As TitleGroupLines
            Get
                Return _lines
            End Get
            Set(ByVal value As TitleGroupLines)
                _lines = value
            End Set
        End Property

        Private _picture As New TitleGroupPicture
        Public Property Picture() As TitleGroupPicture
            Get
                Return _picture
            End Get
            Set(ByVal value As TitleGroupPicture)
                _picture = value
            End Set
        End Property

        Private _epigraph As New TitleGroupEpigraph
        Public Property Epigraph() As TitleGroupEpigraph
            Get
                Return _epigraph
            End Get
            Set(ByVal value As TitleGroupEpigraph)
                _epigraph = value
            End Set
        End Property

        Private _instructions As New TitleGroupInstructions
        Public Property Instructions() As TitleGroupInstructions
            Get
                Return _instructions
            End Get
            Set(ByVal value As TitleGroupInstructions)
                _instructions = value
            End Set
        End Property

        ''' <summary>
        ''' Fills the grid with this group's rows: one root category, the group's own Bottom Padding
        ''' row, then each part's subcategory under that same root. Parts are appended in the order
        ''' Picture, Title, Fields, Lines, Epigraph, Instructions, which differs from the XML order.
        ''' </summary>
        Public Sub GetProperties(ByVal propGrid As PropertyGrid)

            ' Raises an exception on a missing grid, unlike WriteProperties, which returns
            ' quietly. The parts repeat this check, but none of them checks the category it is
            ' given.
            If propGrid Is Nothing Then
                Throw New System.ArgumentNullException("propGrid")
            End If

            Dim propEnum As PropertyEnumerator = Nothing
            Dim nextProp As PropertyEnumerator = Nothing

            ' nextProp stays pointed at the root category for the rest of the method, and every
            ' part receives it as the parent for its subcategory.
            nextProp = propGrid.AppendRootCategory(1, "Title Group Options")
            ' The root row is tagged Category while the editable rows are tagged DocumentRefresh,
            ' so code reading the tag can tell a heading from a document setting.
            nextProp.Property.Tag = PropertyTagEnumeration.Category

            ' The property name string must match BottomPadding exactly for the grid to bind the
            ' row to Me.
            propEnum = propGrid.AppendProperty(nextProp, 5, "Bottom Padding", Me, "BottomPadding", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Set the padding below the title group in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."

            'Picture
            Picture.GetProperties(propGrid, nextProp)

            'Title
            Title.GetProperties(propGrid, nextProp)

            'Fields
            Fields.GetProperties(propGrid, nextProp)

            'Lines
            Lines.GetProperties(propGrid, nextProp)

            'Epigraph
            Epigraph.GetProperties(propGrid, nextProp)

            'Instructions
            Instructions.GetProperties(propGrid, nextProp)

        End Sub

        ''' <summary>
        ''' Writes the group and each part as separate sections named TitleGroup and
        ''' TitleGroup.&lt;Part&gt;, in the order group, Fields, Title, Picture, Lines, Epigraph,
        ''' Instructions. It returns the same writer so calls can be chained. ReadProperties uses
        ''' the same section names, so a name changed here must change there too.
        ''' </summary>
        Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter


            ' With no writer, Exit Function leaves the default return value, so the caller gets
            ' Nothing rather than an exception.
            If writer Is Nothing Then Exit Function

            XmlUtilities.WriteProperties(writer, Me, "TitleGroup")

            XmlUtilities.WriteProperties(writer, Fields, "TitleGroup.Fields")

            XmlUtilities.WriteProperties(writer, Title, "TitleGroup.Title")

            XmlUtilities.WriteProperties(writer, Picture, "TitleGroup.Picture")

            XmlUtilities.WriteProperties(writer, Lines, "TitleGroup.Lines")

            XmlUtilities.WriteProperties(writer, Epigraph, "TitleGroup.Epigraph")

            XmlUtilities.WriteProperties(writer, Instructions, "TitleGroup.Instructions")

            Return writer

        End Function

        ''' <summary>
        ''' Loads values into the part instances this object already owns, not new ones, in the same
        ''' order and under the same section names WriteProperties uses. The result is True on every
        ''' path through this method.
        ''' </summary>
        Public Function ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) As Boolean


            XmlUtilities.ReadProperties(myIterator, Me, "TitleGroup")

            XmlUtilities.ReadProperties(myIterator, Fields, "TitleGroup.Fields")

            XmlUtilities.ReadProperties(myIterator, Title, "TitleGroup.Title")

            XmlUtilities.ReadProperties(myIterator, Picture, "TitleGroup.Picture")

            XmlUtilities.ReadProperties(myIterator, Lines, "TitleGroup.Lines")

            XmlUtilities.ReadProperties(myIterator, Epigraph, "TitleGroup.Epigraph")

            XmlUtilities.ReadProperties(myIterator, Instructions, "TitleGroup.Instructions")

            Return True

        End Function

        ''' <summary>
        ''' MemberwiseClone copies BottomPadding by value, and the part references it also copies
        ''' are swapped on the following lines for copies of their own.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim titleGroupProps As TitleGroupProperties = MemberwiseClone()
            ' follow writable properties that are objects so each title group has a unique instance of that object
            titleGroupProps.Fields = Fields.Clone()
            titleGroupProps.Title = Title.Clone()
            titleGroupProps.Lines = Lines.Clone()
            titleGroupProps.Picture = Picture.Clone()
            titleGroupProps.Epigraph = Epigraph.Clone()
            titleGroupProps.Instructions = Instructions.Clone()

            Return titleGroupProps

        End Function
    End Class

    ''' <summary>
    ''' Text, font, color and spacing for the four corner fields of the group; the four labels
    ''' default to Name:, Date:, Class: and Teacher:.
    ''' </summary>
    Public Class TitleGroupFields
        Implements ICloneable
        ''' <summary>
        ''' A shallow copy covers the strings, which are immutable, and FieldsColor, a structure
        ''' copied by value; MyFont still refers to the same Font object as the source.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone

            Dim fields As TitleGroupFields = MemberwiseClone()
            Return fields

        End Function

        'Top left, top right, bottom left, bottom right
        Private _field1 As String = "Name:"
        <System.ComponentModel.Browsable(True)> _
        Public Property Field1() As String
            Get
                Return _field1
            End Get
            Set(ByVal value As String)
                _field1 = value
            End Set
        End Property

        Private _field2 As String = "Date:"
        <System.ComponentModel.Browsable(True)> _
        Public Property Field2() As String
            Get
                Return _field2
            End Get
            Set(ByVal value As String)
                _field2 = value
            End Set
        End Property

        Private _field3 As String = "Class:"
        <System.ComponentModel.Browsable(True)> _
        Public Property Field3() As String
            Get
                Return _field3
            End Get
            Set(ByVal value As String)
                _field3 = value
            End Set
        End Property

        Private _field4 As String = "Teacher:"
        <System.ComponentModel.Browsable(True)> _
        Public Property Field4() As String
            Get
                Return _field4
            End Get
            Set(ByVal value As String)
                _field4 = value
            End Set
        End Property

        ''' <summary>
        ''' Text summary of MyFont that the grid's Font row is bound to. The MyFont setter rewrites
        ''' it, so assigning MyFont is what keeps the two in step.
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

        ''' <summary>
        ''' The actual font; the grid row shows EditMyFont, not this property.
        ''' </summary>
        Private _myFont As Font
        <System.ComponentModel.Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                ' Rebuilds the summary on every assignment. Example: Arial at 12 points, Bold and
                ' Italic gives "Arial, 12, Bold, Italic", since Style.ToString lists each flag.
                ' Assigning Nothing clears the summary to an empty string.
                If _myFont IsNot Nothing Then
                    EditMyFont = _myFont.Name & ", " & _myFont.Size & ", " & _myFont.Style.ToString
                Else
                    EditMyFont = String.Empty
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starts as black, but the constructor then overwrites it with the application's default
        ''' title group color.
        ''' </summary>
        Private _fieldsColor As Color = Color.Black
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
        VisualHint.SmartPropertyGrid.ForceEditor()> _
        Public Property FieldsColor() As Color
            Get
                Return _fieldsColor
            End Get
            Set(ByVal value As Color)
                _fieldsColor = value
            End Set
        End Property

        ''' <summary>
        ''' Space below the four fields, default 5 hundredths of an inch; the validator limits it to
        ''' 0 to 100.
        ''' </summary>
        Private _bottomPadding As Integer = 5

        <System.ComponentModel.Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property BottomPadding() As Integer
            Get
                Return _bottomPadding
            End Get
            Set(ByVal value As Integer)
                _bottomPadding = value
            End Set
        End Property

        ''' <summary>
        ''' Appends a Fields subcategory under the category it is given, with one row per setting.
        ''' Each row names a property of Me as a string, so the grid reads and writes these
        ''' properties directly.
        ''' </summary>
        Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator)

            If propGrid Is Nothing Then
                Throw New System.ArgumentNullException("propGrid")
            End If

            Dim subCategory As PropertyEnumerator = Nothing
            Dim mainEnum As PropertyEnumerator = Nothing

            subCategory = propGrid.AppendSubCategory(categoryEnum, 1, "Fields")

            mainEnum = propGrid.AppendProperty(subCategory, 1, "Top Left", Me, "Field1", "")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            ' The <d> and <D> tags are only described to the user here; nothing in this class
            ' expands them.
            mainEnum.Property.Comment = "Set the text for the top left field. Use the <d> tag or <D> tag to add an auto date. Example: <d> = 06/06/2013  <D> = June 6, 2013"

            mainEnum = propGrid.AppendProperty(subCategory, 1, "Top Right", Me, "Field2", "")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Set the text for the top left field. Use the <d> tag or <D> tag to add an auto date. Example: <d> = 06/06/2013  <D> = June 6, 2013"

            mainEnum = propGrid.AppendProperty(subCategory, 1, "Bottom Left", Me, "Field3", "")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Set the text for the top left field. Use the <d> tag or <D> tag to add an auto date. Example: <d> = 06/06/2013  <D> = June 6, 2013"

            mainEnum = propGrid.AppendProperty(subCategory, 1, "Bottom Right", Me, "Field4", "")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Set the text for the top left field. Use the <d> tag or <D> tag to add an auto date. Example: <d> = 06/06/2013  <D> = June 6, 2013"

            ' The font row is bound to the EditMyFont text with a button feel and a named id from
            ' PropertyIdEnumeration instead of a plain number. This lets the row be told apart
            ' from the title's font row, which uses ButtonEditTitleFont.
            mainEnum = propGrid.AppendProperty(subCategory, PropertyIdEnumeration.ButtonEditFieldsFont, "Font", Me, "EditMyFont", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "The font used to display the fields. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            ' No feel is set for this row; its editor comes from the attributes on FieldsColor.
            mainEnum = propGrid.AppendProperty(subCategory, 1, "Color", Me, "FieldsColor", "")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Specify the color used to display the fields. Press the ellipsis button to display the color selection dialog."

            mainEnum = propGrid.AppendProperty(subCategory, 5, "Bottom Padding", Me, "BottomPadding", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Set the padding below the fields in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."

        End Sub

        ''' <summary>
        ''' Defaults come from application settings, which must be available whenever a group is
        ''' created. The shared default font is cloned so this instance owns its own Font object.
        ''' MyFont is assigned through the property so that EditMyFont is filled in at once.
        ''' </summary>
        Sub New()
            MyFont = ZallaLor.VocabularyWF5.FormWorkspace.AppSettings.DefaultTitleGroupFont.Clone()
            FieldsColor = ZallaLor.VocabularyWF5.FormWorkspace.AppSettings.DefaultTitleGroupsColor
        End Sub
    End Class

    ''' <summary>
    ''' The heading text of the group, with its font, color, alignment and padding above and below;
    ''' the text defaults to Vocabulary Challenge.
    ''' </summary>
    Public Class TitleGroupTitle
        Implements ICloneable

        ''' <summary>
        ''' Shallow copy: MyText and EditMyFont are immutable strings and the color, paddings and
        ''' alignment are values, but MyFont remains shared with the source.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim title As TitleGroupTitle = MemberwiseClone()
            Return title
        End Function

        Private _myText As String = "Vocabulary Challenge"
        <System.ComponentModel.Browsable(True)> _
        Public Property MyText() As String
            Get
                Return _myText
            End Get
            Set(ByVal value As String)
                _myText = value
            End Set
        End Property

        ''' <summary>
        ''' Grid-facing summary of MyFont, kept current by the MyFont setter in the same format as
        ''' the fields' font summary.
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
        <System.ComponentModel.Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                ' Example: a 24 point regular font named Arial produces "Arial, 24, Regular";
                ' Nothing produces an empty string.
                If _myFont IsNot Nothing Then
                    EditMyFont = _myFont.Name & ", " & _myFont.Size & ", " & _myFont.Style.ToString
                Else
                    EditMyFont = String.Empty
                End If
            End Set
        End Property

        Private _titleColor As Color = Color.Black
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
        VisualHint.SmartPropertyGrid.ForceEditor()> _
        Public Property TitleColor() As Color
            Get
                Return _titleColor
            End Get
            Set(ByVal value As Color)
                _titleColor = value
            End Set
        End Property

        ''' <summary>
        ''' Space above the title, in the same hundredths-of-an-inch unit as the other paddings;
        ''' default 5, limited to 0 to 100 by the validator.
        ''' </summary>
        Private _topPadding As Integer = 5
        <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        <System.ComponentModel.Browsable(True)> _
        Public Property TopPadding() As Integer
            Get
                Return _topPadding
            End Get
            Set(ByVal value As Integer)
                _topPadding = value
            End Set
        End Property

        Private _bottomPadding As Integer = 5
        <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        <System.ComponentModel.Browsable(True)> _
        Public Property BottomPadding() As Integer
            Get
                Return _bottomPadding
            End Get
            Set(ByVal value As Integer)
                _bottomPadding = value
            End Set
        End Property

        Private _textAlignment As ZallaLor.VocabularyWF5.Enumerations.AlignmentEnumeration = AlignmentEnumeration.Left
        <System.ComponentModel.Browsable(True)> _
        Public Property TextAlignment() As ZallaLor.VocabularyWF5.Enumerations.AlignmentEnumeration
            Get
                Return _textAlignment
            End Get
            Set(ByVal value As ZallaLor.VocabularyWF5.Enumerations.AlignmentEnumeration)
                _textAlignment = value
            End Set
        End Property

        ''' <summary>
        ''' Appends the Title subcategory with rows for the text, font summary, color, alignment and
        ''' both paddings, each tagged DocumentRefresh.
        ''' </summary>
        Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator)

            If propGrid Is Nothing Then
                Throw New System.ArgumentNullException("propGrid")
            End If

            Dim subCategory As PropertyEnumerator = Nothing
            Dim mainEnum As PropertyEnumerator = Nothing
            subCategory = propGrid.AppendSubCategory(categoryEnum, 1, "Title")
            mainEnum = propGrid.AppendProperty(subCategory, 1, "Title Text", Me, "MyText", "")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Set the text for the title field."

            mainEnum = propGrid.AppendProperty(subCategory, PropertyIdEnumeration.ButtonEditTitleFont, "Font", Me, "EditMyFont", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "The font used to display the title. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            mainEnum = propGrid.AppendProperty(subCategory, 1, "Color", Me, "TitleColor", "")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Specify the color used to display the title. Press the ellipsis button to display the color selection dialog."

            mainEnum = propGrid.AppendProperty(subCategory, 1, "Text Alignment", Me, "TextAlignment", "")
            ' Only the displayed value text of the alignment row is drawn in midnight blue; no
            ' other row in this file changes its value color.
            mainEnum.Property.Value.ForeColor = Color.MidnightBlue
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Determine the alignment for the text."

            mainEnum = propGrid.AppendProperty(subCategory, 5, "Top Padding", Me, "TopPadding", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Set the padding above the title in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."

            mainEnum = propGrid.AppendProperty(subCategory, 5, "Bottom Padding", Me, "BottomPadding", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Set the padding below the title in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."


        End Sub

        ''' <summary>
        ''' Unlike the fields, the title builds a new Font instead of cloning the default, so only
        ''' the name and style come from settings. Example: a default of Arial 12 Bold becomes Arial
        ''' 24 Bold here.
        ''' </summary>
        Sub New()
            'setup default for title group font from settings and force size to 24 point
            MyFont = New Drawing.Font(ZallaLor.VocabularyWF5.FormWorkspace.AppSettings.DefaultTitleGroupFont.Name, 24, ZallaLor.VocabularyWF5.FormWorkspace.AppSettings.DefaultTitleGroupFont.Style)
            TitleColor = ZallaLor.VocabularyWF5.FormWorkspace.AppSettings.DefaultTitleGroupsColor
        End Sub
    End Class

    ''' <summary>
    ''' Settings for the lines shown under the fields and title: whether they show, their color and
    ''' their width.
    ''' </summary>
    Public Class TitleGroupLines
        Implements ICloneable
        Sub New()
        End Sub
        ''' <summary>
        ''' Every member is a value type, so a shallow copy fully separates the clone from the
        ''' source.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim lines As TitleGroupLines = MemberwiseClone()

            Return lines
        End Function
        Private _lineVisible As Boolean = True
        <System.ComponentModel.Browsable(True), _
        PropertyValueDisplayedAs("", "")> _
        Public Property LineVisible() As Boolean
            Get
                Return _lineVisible
            End Get
            Set(ByVal value As Boolean)
                _lineVisible = value
            End Set
        End Property

        Private _lineColor As Color = Color.DimGray
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Editor(GetType(Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
        VisualHint.SmartPropertyGrid.ForceEditor()> _
        Public Property LineColor() As Color
            Get
                Return _lineColor
            End Get
            Set(ByVal value As Color)
                _lineColor = value
            End Set
        End Property

        ''' <summary>
        ''' Default width of 1; the validator allows 1 to 10, so zero is outside the accepted range.
        ''' </summary>
        Private _lineWidth As Integer = 1
        <System.ComponentModel.Browsable(True), _
        PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property LineWidth() As Integer
            Get
                Return _lineWidth
            End Get
            Set(ByVal value As Integer)
                _lineWidth = value
            End Set
        End Property

        ''' <summary>
        ''' Adds the Lines subcategory with a checkbox row for visibility, a color row and an
        ''' up-down row for the width.
        ''' </summary>
        Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator)

            If propGrid Is Nothing Then
                Throw New System.ArgumentNullException("propGrid")
            End If

            Dim subCategory As PropertyEnumerator = Nothing

            Dim mainEnum As PropertyEnumerator = Nothing

            subCategory = propGrid.AppendSubCategory(categoryEnum, 1, "Lines")

            mainEnum = propGrid.AppendProperty(subCategory, 2, "Visible", Me, "LineVisible", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            ' The checkbox feel sets how the row is edited and the checkbox look sets how its
            ' value is drawn, so both are assigned.
            mainEnum.Property.Value.Look = New PropertyCheckboxLook
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Determine whether lines are visible under the fields and title."

            mainEnum = propGrid.AppendProperty(subCategory, 1, "Color", Me, "LineColor", "")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Specify the color used to display the lines. Press the ellipsis button to display the color selection dialog."

            mainEnum = propGrid.AppendProperty(subCategory, 4, "Width", Me, "LineWidth", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Set the width of the lines."

        End Sub

    End Class

    ''' <summary>
    ''' The optional picture of the group: whether it shows, which side it sits on, the image
    ''' itself, a text value bound to the grid's Picture row, and a display height.
    ''' </summary>
    Public Class TitleGroupPicture
        Implements ICloneable

        ''' <summary>
        ''' MemberwiseClone leaves both objects sharing one Image, so the image is cloned when
        ''' present. If Image.Clone raises ArgumentException, the copy keeps the shared reference
        ''' from MemberwiseClone and cloning carries on.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim picture As TitleGroupPicture = MemberwiseClone()
            If CurrentImage IsNot Nothing Then
                Try
                    picture.CurrentImage = CurrentImage.Clone
                Catch ex As System.ArgumentException
                    'currentImage may not be set,  early in the creation process.
                    'Failure should not cause the application to abort.
                End Try
            End If
            Return picture
        End Function

        Private _pictureVisible As Boolean = True
        <System.ComponentModel.Browsable(True), _
        PropertyValueDisplayedAs("", "")> _
        Public Property PictureVisible() As Boolean
            Get
                Return _pictureVisible
            End Get
            Set(ByVal value As Boolean)
                _pictureVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Right by default; the attribute supplies the two labels, Left and Right, that the radio
        ''' buttons show.
        ''' </summary>
        Private _alignment As PictureAlignmentEnumeration = PictureAlignmentEnumeration.Right
        <System.ComponentModel.Browsable(True), _
        PropertyValueDisplayedAs("Left", "Right")> _
        Public Property PictureAlign() As PictureAlignmentEnumeration
            Get
                Return _alignment
            End Get
            Set(ByVal value As PictureAlignmentEnumeration)
                _alignment = value
            End Set
        End Property

        Private _currentImage As Image
        <System.ComponentModel.Browsable(True)> _
        Public Property CurrentImage() As Image
            Get
                Return _currentImage
            End Get
            Set(ByVal value As Image)
                _currentImage = value
            End Set
        End Property

        ''' <summary>
        ''' The text shown in the grid's Picture row; it starts empty, and this class never derives
        ''' it from CurrentImage.
        ''' </summary>
        Private _myPicture As String = String.Empty
        <System.ComponentModel.Browsable(True)> _
        Public Property MyPicture() As String
            Get
                Return _myPicture
            End Get
            Set(ByVal value As String)
                _myPicture = value
            End Set
        End Property

        ''' <summary>
        ''' Display height in hundredths of an inch, default 160, which is 1.6 inches. The validator
        ''' accepts 10 to 800, that is 0.1 to 8 inches.
        ''' </summary>
        Private _frameHeight As Integer = 160
        <System.ComponentModel.Browsable(True), _
         PropertyValidator(GetType(PropertyValidatorMinMax), 10, 800)> _
         Public Property FrameHeight() As Integer
            Get
                Return _frameHeight
            End Get
            Set(ByVal value As Integer)
                _frameHeight = value
            End Set
        End Property

        ''' <summary>
        ''' Appends the Picture subcategory with rows for visibility, the picture button, alignment
        ''' and frame height.
        ''' </summary>
        Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator)

            If propGrid Is Nothing Then
                Throw New System.ArgumentNullException("propGrid")
            End If

            Dim subCategory As PropertyEnumerator = Nothing

            Dim mainEnum As PropertyEnumerator = Nothing

            subCategory = propGrid.AppendSubCategory(categoryEnum, 1, "Picture")

            mainEnum = propGrid.AppendProperty(subCategory, 2, "Visible", Me, "PictureVisible", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            mainEnum.Property.Value.Look = New PropertyCheckboxLook
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Determine whether the picture is displayed in the title groupo."

            ' The picture row uses the named id ButtonEditElement1 and a button feel, so handlers
            ' can single out this row by that id.
            mainEnum = propGrid.AppendProperty(subCategory, PropertyIdEnumeration.ButtonEditElement1, "Picture", Me, "MyPicture", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "To select or modify a picture, click the ellipsis button to display the Picture Editor."

            mainEnum = propGrid.AppendProperty(subCategory, 3, "Alignment", Me, "PictureAlign", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            mainEnum.Property.Value.Look = New PropertyRadioButtonLook
            ' Sizes the radio row to the number of displayed choices so each option gets its own
            ' line. With the Left and Right labels, that gives a row two lines tall.
            mainEnum.Property.HeightMultiplier = mainEnum.Property.Value.GetDisplayedValues.Length
            mainEnum.Property.Comment = "Specify the alignment of the picture in the title group."
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            'Frame height property
            mainEnum = propGrid.AppendProperty(subCategory, 5, "Size Adjustment", Me, "FrameHeight", "")
            mainEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            mainEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            mainEnum.Property.Comment = "Adjusts the height of the picture in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). The picture width is automatically adjusted to maintain the image's aspect ratio. This setting is only an adjustment and does not change the actual size of the image. Valid range is 10 to 800."

        End Sub

        ''' <summary>
        ''' Every new picture starts with the built-in resource image, so CurrentImage holds an
        ''' image from construction onward unless it is later set to Nothing.
        ''' </summary>
        Sub New()
            CurrentImage = My.Resources.DefaultHeaderImage
        End Sub
    End Class

#End Region

End Namespace
