' Holds the appearance settings of an activity and of its coordinate labels, shows them in a
' SmartPropertyGrid, copies them and saves them to XML. AppearanceProperties owns a
' PaddingProperties and a BorderProperties object and passes the same grid, writer or iterator on
' to each after handling its own fields. Each class keeps a Font and a matching text form,
' EditMyFont, and each setter updates the other. The answer-line style is also kept in two
' matching forms. GetProperties reads the Has* flags, so the owner must set them before building
' the grid.
Imports VisualHint
Imports VisualHint.SmartPropertyGrid

Namespace Properties.Common

    ''' <summary>
    ''' Each property is bound to the grid by its name string in GetProperties, so renaming a
    ''' property also means changing the string passed to AppendProperty.
    ''' </summary>
    Public Class AppearanceProperties
        Implements ICloneable

#Region " ICloneable "
        ''' <summary>
        ''' MemberwiseClone copies references, so the clone gets its own Padding and Border and
        ''' shares only the Font with the original. Colors, numbers and strings are values and are
        ''' copied.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' Shallow copy of this object.
            Dim NewAppearanceProperties As AppearanceProperties = CType(Me.MemberwiseClone, AppearanceProperties)
            ' Border and Padding are cloned here because the clone would otherwise point at the
            ' same objects as the original, and editing one copy's padding would change the
            ' other's.
            NewAppearanceProperties.Padding = CType(Me.Padding.Clone, PaddingProperties)
            NewAppearanceProperties.Border = CType(Me.Border.Clone, BorderProperties)

            ' Return the new object.
            Return NewAppearanceProperties
        End Function
#End Region

#Region " Current Properties "
        ' Columns
        Private _columns As String = "1"

        ''' <summary>
        ''' The type converter supplies the choices for this string, and GetProperties sizes the
        ''' radio-button row from the number of displayed values.
        ''' </summary>
        <System.ComponentModel.TypeConverter(GetType(ZallaLor.VocabularyWF5.Properties.TypeConverters.ConverterColumns)), _
        System.ComponentModel.Browsable(True)> _
        Public Overridable Property Columns() As String
            Get
                Return _columns
            End Get
            Set(ByVal value As String)
                _columns = value
            End Set
        End Property

        ' ThreeColumns
        Private _threeColumns As String = "1"

        ''' <summary>
        ''' Same pattern as Columns, but with its own converter. GetProperties shows this row only
        ''' when HasThreeColumns is set.
        ''' </summary>
        <System.ComponentModel.TypeConverter(GetType(ZallaLor.VocabularyWF5.Properties.TypeConverters.ConverterThreeColumns)), _
        System.ComponentModel.Browsable(True)> _
        Public Overridable Property ThreeColumns() As String
            Get
                Return _threeColumns
            End Get
            Set(ByVal value As String)
                _threeColumns = value
            End Set
        End Property


        ' VerticalSpacing
        Private _verticalSpacing As Integer = 10

        ''' <summary>
        ''' The min-max validator limits values typed into the grid to 0 through 300 hundredths of
        ''' an inch, so 300 is three inches. The setter does no range check of its own, so values
        ''' assigned in code are stored as given.
        ''' </summary>
        <PropertyValidator(GetType(SmartPropertyGrid.PropertyValidatorMinMax), _
        0, 300), _
        System.ComponentModel.Browsable(True)> _
        Public Property VerticalSpacing() As Integer
            Get
                Return _verticalSpacing
            End Get
            Set(ByVal value As Integer)
                _verticalSpacing = value
            End Set
        End Property

        ' EditMyFont
        Private _editMyFont As String = String.Empty
        ''' <summary>
        ''' The text form of MyFont as shown in the grid's edit-button row. After a set it always
        ''' holds the text rebuilt from the current font, not the raw text that was typed.
        ''' </summary>
        Public Property EditMyFont() As String
            Get
                Return _editMyFont
            End Get
            Set(ByVal value As String)
                _editMyFont = value

                ' Update MyFont
                Dim tempFont As Font = FontUtilities.GetFontFromString(_editMyFont.ToString)
                ' When the text does not parse, the font is left as it was, and the reformat below
                ' then puts the old font's text back, so invalid input reverts. For example,
                ' typing "Arial, 12, Bold" stores a copy of that font and the field becomes
                ' "Arial, 12, Bold". The reformat reads _myFont, so this setter expects a font to
                ' be set already, as the constructor does.
                If tempFont IsNot Nothing Then
                    ' A copy is stored so that the object returned by the parser is not shared
                    ' with this instance.
                    _myFont = CType(tempFont.Clone, Font)
                End If

                ' Update property grid
                _editMyFont = String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _myFont.Name, _myFont.Size, _myFont.Style)
            End Set
        End Property


        ' MyFont
        Private _myFont As Font
        ''' <summary>
        ''' Setting the font also rebuilds EditMyFont with the invariant culture, so the decimal
        ''' point does not depend on the user's locale. A 10.5-point regular Arial gives "Arial,
        ''' 10.5, Regular". For combined styles the style part has its own commas, as in "Arial, 12,
        ''' Bold, Italic".
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                If _myFont IsNot Nothing Then
                    _editMyFont = String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _myFont.Name, _myFont.Size, _myFont.Style)
                Else
                    ' Clearing the font also clears the text, so the two never describe different
                    ' fonts.
                    _editMyFont = String.Empty
                End If
            End Set
        End Property

        ' AllowFontOverride
        Private _allowFontOverride As Boolean = True

        <PropertyValueDisplayedAs(New String() {"", ""}), _
        System.ComponentModel.Browsable(True)> _
        Public Property AllowFontOverride() As Boolean
            Get
                Return _allowFontOverride
            End Get
            Set(ByVal value As Boolean)
                _allowFontOverride = value
            End Set
        End Property


        ' AllowFontSizeOverride
        Private _allowFontSizeOverride As Boolean = True

        <PropertyValueDisplayedAs(New String() {"", ""}), _
        System.ComponentModel.Browsable(True)> _
        Public Property AllowFontSizeOverride() As Boolean
            Get
                Return _allowFontSizeOverride
            End Get
            Set(ByVal value As Boolean)
                _allowFontSizeOverride = value
            End Set
        End Property


        ' AllowFontStyleOverride
        Private _allowFontStyleOverride As Boolean = False

        <PropertyValueDisplayedAs(New String() {"", ""}), _
        System.ComponentModel.Browsable(True)> _
        Public Property AllowFontStyleOverride() As Boolean
            Get
                Return _allowFontStyleOverride
            End Get
            Set(ByVal value As Boolean)
                _allowFontStyleOverride = value
            End Set
        End Property

        ' Kerning
        Private _kerning As Integer

        ''' <summary>
        ''' Kerning defaults to 0. The grid validator accepts only 0 to 15, but the setter itself
        ''' stores any value.
        ''' </summary>
        <PropertyValidator(GetType(SmartPropertyGrid.PropertyValidatorMinMax), _
        0, 15), _
        System.ComponentModel.Browsable(True)> _
        Public Property Kerning() As Integer
            Get
                Return _kerning
            End Get
            Set(ByVal value As Integer)
                _kerning = value
            End Set
        End Property

        ' My Color
        Private _myColor As Color = Color.Black

        ''' <summary>
        ''' Colors are edited through the custom color editor. ForceEditor makes the grid open that
        ''' editor for this row.
        ''' </summary>
        <System.ComponentModel.Editor(gettype(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), gettype(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Browsable(True), _
        ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property

        ' My BackgroundColor
        Private _myBackgroundColor As Color = Color.White

        <System.ComponentModel.Editor(GetType(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Browsable(True), _
        ForceEditor()> _
        Public Property MyBackgroundColor() As Color
            Get
                Return _myBackgroundColor
            End Get
            Set(ByVal value As Color)
                _myBackgroundColor = value
            End Set
        End Property

        ' MyKeyColor
        Private _myKeyColor As Color

        ''' <summary>
        ''' This field has no initializer and starts as Color.Empty. The constructor replaces it
        ''' with the application's default key color.
        ''' </summary>
        <System.ComponentModel.Editor(GetType(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Browsable(True), _
        ForceEditor()> _
        Public Property MyKeyColor() As Color
            Get
                Return _myKeyColor
            End Get
            Set(ByVal value As Color)
                _myKeyColor = value
            End Set
        End Property

        ' MyAnswerLineColor
        Private _myAnswerLineColor As Color

        <System.ComponentModel.Editor(GetType(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Browsable(True), _
        ForceEditor()> _
        Public Property MyAnswerLineColor() As Color
            Get
                Return _myAnswerLineColor
            End Get
            Set(ByVal value As Color)
                _myAnswerLineColor = value
            End Set
        End Property

        ' MyAnswerLineWidth
        Private _myAnswerLineWidth As Integer = 1

        ''' <summary>
        ''' Width defaults to 1, and values edited in the grid are limited to 1 through 10.
        ''' </summary>
        <PropertyValidator(GetType(SmartPropertyGrid.PropertyValidatorMinMax), _
        1, 10), _
        System.ComponentModel.Browsable(True)> _
        Public Property MyAnswerLineWidth() As Integer
            Get
                Return _myAnswerLineWidth
            End Get
            Set(ByVal value As Integer)
                _myAnswerLineWidth = value
            End Set
        End Property

        ' MyAnswerLineVisibility
        Private _myAnswerLineVisibility As Boolean = True

        <PropertyValueDisplayedAs(New String() {"", ""}), _
        System.ComponentModel.Browsable(True)> _
        Public Property MyAnswerLineVisibility() As Boolean
            Get
                Return _myAnswerLineVisibility
            End Get
            Set(ByVal value As Boolean)
                _myAnswerLineVisibility = value
            End Set
        End Property

        ' MyAnswerLineDashStyle
        Private _myAnswerLineDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid

        ''' <summary>
        ''' This is the drawing form of the answer-line style. It has no Browsable attribute and is
        ''' not added in GetProperties. It is kept in step with MyAnswerLineStyle, so either one can
        ''' be set.
        ''' </summary>
        <PropertyValueDisplayedAs(New String() {"Solid", "Dash", "Dot"})> _
        Public Property MyAnswerLineDashStyle() As Drawing2D.DashStyle
            Get
                Return _myAnswerLineDashStyle
            End Get
            Set(ByVal value As Drawing2D.DashStyle)
                _myAnswerLineDashStyle = value

                ' Only Solid, Dot and Dash are mapped. Other DashStyle values, such as DashDot or
                ' Custom, are stored here but leave MyAnswerLineStyle at its previous value, so
                ' the two forms can then differ.
                Select Case _myAnswerLineDashStyle
                    Case Drawing2D.DashStyle.Solid
                        _myAnswerLineStyle = AppearanceAnswerLinesEnumeration.Solid
                    Case Drawing2D.DashStyle.Dot
                        _myAnswerLineStyle = AppearanceAnswerLinesEnumeration.Dot
                    Case Drawing2D.DashStyle.Dash
                        _myAnswerLineStyle = AppearanceAnswerLinesEnumeration.Dash
                End Select
            End Set
        End Property

        ' MyAnswerLineStyle
        Private _myAnswerLineStyle As AppearanceAnswerLinesEnumeration = AppearanceAnswerLinesEnumeration.Solid

        ''' <summary>
        ''' This is the form shown as radio buttons in the Answer Lines subcategory. Setting it
        ''' rewrites the DashStyle field directly, without calling that property's setter, so the
        ''' two setters never call each other.
        ''' </summary>
        <PropertyValueDisplayedAs(New String() {"Solid", "Dot", "Dash"}), _
        System.ComponentModel.Browsable(True)> _
        Public Property MyAnswerLineStyle() As AppearanceAnswerLinesEnumeration
            Get
                Return _myAnswerLineStyle
            End Get
            Set(ByVal value As AppearanceAnswerLinesEnumeration)
                _myAnswerLineStyle = value

                ' An enumeration value outside these three cases leaves the DashStyle field
                ' unchanged.
                Select Case _myAnswerLineStyle
                    Case AppearanceAnswerLinesEnumeration.Solid
                        _myAnswerLineDashStyle = Drawing2D.DashStyle.Solid
                    Case AppearanceAnswerLinesEnumeration.Dot
                        _myAnswerLineDashStyle = Drawing2D.DashStyle.Dot
                    Case AppearanceAnswerLinesEnumeration.Dash
                        _myAnswerLineDashStyle = Drawing2D.DashStyle.Dash
                End Select
            End Set
        End Property


        ' Padding
        Private _padding As PaddingProperties = New PaddingProperties

        ''' <summary>
        ''' The setter stores the given object itself, so the caller and this instance then share it
        ''' until Clone makes a separate copy.
        ''' </summary>
        Public Property Padding() As PaddingProperties
            Get
                Return _padding
            End Get
            Set(ByVal Value As PaddingProperties)
                _padding = Value
            End Set
        End Property

        ' Border
        Private _border As BorderProperties = New BorderProperties

        ''' <summary>
        ''' Like Padding, this stores the reference it is given. GetProperties, WriteProperties and
        ''' ReadProperties each call into this object, so it must not be set to Nothing.
        ''' </summary>
        Public Property Border() As BorderProperties
            Get
                Return _border
            End Get
            Set(ByVal Value As BorderProperties)
                _border = Value
            End Set
        End Property

#End Region

#Region " Tag Properties "
        ''' <summary>
        ''' These auto-properties default to False and only control which rows GetProperties adds.
        ''' HasNoTextColor and HasNoAnswerKeyColor matter only when HasRichText is False, because
        ''' the rich-text branch always adds both color rows.
        ''' </summary>
        Public Property HasVerticalSpacing() As Boolean
        Public Property HasRichText() As Boolean
        Public Property HasColumns() As Boolean
        Public Property HasThreeColumns() As Boolean
        Public Property HasNoAnswerKeyColor() As Boolean
        Public Property HasNoTextColor() As Boolean
        Public Property HasAnswerLines() As Boolean
#End Region

#Region " Get Properties "
        ''' <summary>
        ''' Appends a root "Appearance" category to the grid. It then adds one of two row sets,
        ''' depending on HasRichText, and after that the optional Answer Lines subcategory. Border
        ''' and Padding sections are always added last. Rows are bound to this instance by property
        ''' name, so edits in the grid write straight into these properties.
        ''' </summary>
        Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then
                Throw New ArgumentNullException("propGrid")
            End If

            Dim categoryEnum As PropertyEnumerator
            Dim propEnum As PropertyEnumerator
            Dim subEnum As PropertyEnumerator

            ' The category row is tagged Category. Each data row below gets a
            ' PropertyTagEnumeration tag, and code that reads the tags can tell rows apart by
            ' them.
            categoryEnum = propGrid.AppendRootCategory(1, "Appearance")
            categoryEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Category

            subEnum = Nothing
            propEnum = Nothing
            ' The rich-text set labels VerticalSpacing as line spacing and adds the three override
            ' check boxes and Kerning. Its Font row is tagged ActivityGenerate rather than
            ' DocumentRefresh, so the same Font row carries a different tag in each branch.
            If HasRichText Then

                ' Line spacing
                propEnum = propGrid.AppendProperty(categoryEnum, 4, "Line Spacing", Me, "VerticalSpacing", "")
                ' The up-down feel steps the integer value, while the validator on VerticalSpacing
                ' limits what is accepted.
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "Set the spacing between lines in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 300."

                ' Font
                propEnum = propGrid.AppendProperty(categoryEnum, Enumerations.PropertyIdEnumeration.ButtonEditAppearanceFont, "Font", Me, "EditMyFont", "")
                ' The edit-button feel edits the EditMyFont text. The registered property id lets
                ' other code find this row and its button.
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
                propEnum.Property.Comment = "The font used to display the activity text. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

                ' Allow font override
                propEnum = propGrid.AppendProperty(categoryEnum, 2, "Allow Font Override", Me, "AllowFontOverride", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
                ' Each check-box row needs both the checkbox feel, for editing, and the checkbox
                ' look, for display.
                propEnum.Property.Value.Look = New PropertyCheckboxLook
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
                propEnum.Property.Comment = "Determine whether the font as set in the options above will override the font in the original rich text as set in the text editor."

                ' Allow font size override
                propEnum = propGrid.AppendProperty(categoryEnum, 2, "Allow Font Size Override", Me, "AllowFontSizeOverride", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
                propEnum.Property.Value.Look = New PropertyCheckboxLook
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
                propEnum.Property.Comment = "Determine whether the font size set at the document level will override the font size in the original text as set in the text editor."

                ' Allow font style override
                propEnum = propGrid.AppendProperty(categoryEnum, 2, "Allow Font Style Override", Me, "AllowFontStyleOverride", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
                propEnum.Property.Value.Look = New PropertyCheckboxLook
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
                propEnum.Property.Comment = "Determine whether the font style set at the document level will override the font style in the original text as set in the text editor."

                ' Kerning
                propEnum = propGrid.AppendProperty(categoryEnum, 4, "Kerning", Me, "Kerning", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "Set additional spacing between the characters. Valid values: 0 to 15"

                ' Color
                propEnum = propGrid.AppendProperty(categoryEnum, 1, "Color", Me, "MyColor", "")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "The color used to display the activity text. Press the ellipsis button to display the color selection dialog."

                ' Key Color
                propEnum = propGrid.AppendProperty(categoryEnum, 1, "Answer Key Color", Me, "MyKeyColor", "")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "The color used to display the answers. Press the ellipsis button to display the color selection dialog."

                ' Background Color
                propEnum = propGrid.AppendProperty(categoryEnum, 1, "Background Color", Me, "MyBackgroundColor", "")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "The color used to display the background of the activity. Press the ellipsis button to display the color selection dialog."

            Else
                ' In the plain-text set, each of spacing, columns and the text and key colors is
                ' added only when its flag allows it. Font and background color are always added.
                If HasVerticalSpacing Then
                    ' Spacing
                    propEnum = propGrid.AppendProperty(categoryEnum, 5, "Vertical Spacing", Me, "VerticalSpacing", "")
                    propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
                    propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                    propEnum.Property.Comment = "Set the spacing between questions in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 300."
                End If
                If HasColumns Then
                    ' Columns
                    propEnum = propGrid.AppendProperty(categoryEnum, 3, "Columns", Me, "Columns", "")
                    propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
                    propEnum.Property.Value.Look = New PropertyRadioButtonLook
                    ' The row is made as tall as the number of choices, so every radio button is
                    ' visible. With three displayed values the row is three lines high.
                    propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
                    propEnum.Property.Comment = "Specify the number of columns."
                    propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                End If
                If HasThreeColumns Then
                    ' ThreeColumns
                    propEnum = propGrid.AppendProperty(categoryEnum, 3, "Columns", Me, "ThreeColumns", "")
                    propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
                    propEnum.Property.Value.Look = New PropertyRadioButtonLook
                    propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
                    propEnum.Property.Comment = "Specify the number of columns."
                    propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                End If

                ' Font
                propEnum = propGrid.AppendProperty(categoryEnum, Enumerations.PropertyIdEnumeration.ButtonEditAppearanceFont, "Font", Me, "EditMyFont", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "The font used to display the activity text. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

                ' Color
                If Not HasNoTextColor Then
                    ' This row is skipped when HasNoTextColor is True. The key color row below
                    ' likewise depends on HasNoAnswerKeyColor.
                    propEnum = propGrid.AppendProperty(categoryEnum, 1, "Color", Me, "MyColor", "")
                    propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                    propEnum.Property.Comment = "The color used to display the activity text. Press the ellipsis button to display the color selection dialog."
                End If

                ' Key Color
                If Not HasNoAnswerKeyColor Then
                    propEnum = propGrid.AppendProperty(categoryEnum, 1, "Answer Key Color", Me, "MyKeyColor", "")
                    propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                    propEnum.Property.Comment = "The color used to display the answers. Press the ellipsis button to display the color selection dialog."
                End If

                ' Background Color
                propEnum = propGrid.AppendProperty(categoryEnum, 1, "Background Color", Me, "MyBackgroundColor", "")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "The color used to display the background of the activity. Press the ellipsis button to display the color selection dialog."
            End If


            ' Has answer lines
            If HasAnswerLines Then
                ' Added under the Appearance category whichever text branch ran, so rich and plain
                ' activities can both show answer-line settings.
                subEnum = propGrid.AppendSubCategory(categoryEnum, 1, "Answer Lines")

                ' Visible 
                propEnum = propGrid.AppendProperty(subEnum, 2, "Visible", Me, "MyAnswerLineVisibility", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
                propEnum.Property.Value.Look = New PropertyCheckboxLook
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "Determine whether answer lines are shown or hidden."

                ' Color
                propEnum = propGrid.AppendProperty(subEnum, 1, "Color", Me, "MyAnswerLineColor", "")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "The color used to display the answer lines. Press the ellipsis button to display the color selection dialog."

                ' Width
                propEnum = propGrid.AppendProperty(subEnum, 4, "Width", Me, "MyAnswerLineWidth", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "Set the width of the answer lines."

                ' Style
                propEnum = propGrid.AppendProperty(subEnum, 3, "Style", Me, "MyAnswerLineStyle", "")
                ' The style row is bound to MyAnswerLineStyle, so a choice made here also updates
                ' MyAnswerLineDashStyle.
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
                propEnum.Property.Value.Look = New PropertyRadioButtonLook
                propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
                propEnum.Property.Comment = "Specify the style of the answer lines."
                propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh

            End If

            ' border
            Border.GetProperties(propGrid, categoryEnum, "Border")
            ' padding
            Padding.GetProperties(propGrid, categoryEnum, "Padding")

        End Sub

#End Region


        ''' <summary>
        ''' The field initializers run first, creating Padding and Border and the color defaults.
        ''' Assigning through the properties here, not the fields, fills EditMyFont from the default
        ''' font as well.
        ''' </summary>
        Public Sub New()
            ' Use the application defaults.
            Me.MyFont = CType(FormWorkspace.AppSettings.DefaultActivitiesFont.Clone, Font)
            Me.MyColor = FormWorkspace.AppSettings.DefaultActivitiesColor

            Me.MyKeyColor = FormWorkspace.AppSettings.DefaultKeyColor
            Me.MyAnswerLineColor = FormWorkspace.AppSettings.DefaultAnswerLineColor
        End Sub


#Region " XML IO "
        ''' <summary>
        ''' Writes this object's fields under "Appearance", then lets Border and Padding write with
        ''' the same writer, in that order. ReadProperties reads in the same order.
        ''' </summary>
        Public Function WriteProperties(ByVal writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If writer IsNot Nothing Then
                XmlUtilities.WriteProperties(writer, Me, "Appearance")

                ' Border
                writer = Me.Border.WriteProperties(writer)

                ' Padding
                writer = Me.Padding.WriteProperties(writer)
            End If
            ' The writer is returned so that calls can be chained. A Nothing writer is returned as
            ' Nothing and nothing is written.
            Return writer
        End Function

        ''' <summary>
        ''' Reads the "Appearance" values and then the Border and Padding values from the same
        ''' iterator, mirroring the write order. Nothing is read when the iterator is Nothing.
        ''' </summary>
        Public Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "Appearance")

                ' Border
                Me.Border.ReadProperties(myIterator)

                ' Padding
                Me.Padding.ReadProperties(myIterator)
            End If
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Holds the visibility, font and color of the coordinate labels. The owner adds it to a grid
    ''' through the Friend GetProperties and saves it under its own "Coordinates" XML name.
    ''' </summary>
    Public Class CoordinatesProperties
        Implements ICloneable

#Region " ICloneable "
        ''' <summary>
        ''' The copy shares the Font object with the original. Visible and the color are values and
        ''' are copied.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' Shallow copy of this object.
            Dim NewCoordinatesProperties As CoordinatesProperties = CType(Me.MemberwiseClone, CoordinatesProperties)

            ' Return the new object.
            Return NewCoordinatesProperties
        End Function
#End Region


#Region " Current Properties "

        ' Visible 
        Private _visible As Boolean

        ''' <summary>
        ''' Visible has no initializer and starts False, so coordinates are hidden until they are
        ''' turned on.
        ''' </summary>
        <PropertyValueDisplayedAs(New String() {"", ""}), _
        System.ComponentModel.Browsable(True)> _
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
            End Set
        End Property

        ' EditMyFont
        Private _editMyFont As String = String.Empty
        ''' <summary>
        ''' Setting this text also updates MyFont when the text parses as a font.
        ''' </summary>
        Public Property EditMyFont() As String
            Get
                Return _editMyFont
            End Get
            Set(ByVal value As String)
                _editMyFont = value
                ' Unlike the appearance version, this setter keeps the text as entered and does
                ' not rebuild it from the font. When the text does not parse, MyFont stays
                ' unchanged and the two can describe different fonts until MyFont is set again.
                Dim tempFont As Font = FontUtilities.GetFontFromString(_editMyFont)
                If tempFont IsNot Nothing Then
                    _myFont = CType(tempFont.Clone, Font)
                End If
            End Set
        End Property


        ' Font
        Private _myFont As Font
        <System.ComponentModel.Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                ' Setting the font rebuilds the text in the same invariant "name, size, style"
                ' form that AppearanceProperties uses.
                If _myFont IsNot Nothing Then
                    _editMyFont = String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _myFont.Name, _myFont.Size, _myFont.Style)
                Else
                    _editMyFont = String.Empty
                End If
            End Set
        End Property

        ' Color
        Private _myColor As Color = Color.Black
        <System.ComponentModel.Editor(gettype(ZallaLor.VocabularyWF5.Properties.Editors.EditorColor), gettype(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Browsable(True), _
        ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property

#End Region


#Region " Get Properties "
        ''' <summary>
        ''' Adds a "Coordinates" subcategory under the category supplied by the caller, then
        ''' Visible, Font and Color rows bound to this instance by property name.
        ''' </summary>
        Friend Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator)
            ' Declare local variables
            Dim subEnum As SmartPropertyGrid.PropertyEnumerator
            Dim propEnum As SmartPropertyGrid.PropertyEnumerator

            ' Sub Category Coordinates
            subEnum = propGrid.AppendSubCategory(categoryEnum, 1, "Coordinates")

            ' Visible
            propEnum = propGrid.AppendProperty(subEnum, 2, "Visible", Me, "Visible", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            ' Visibility is tagged ActivityGenerate, while the font and color rows below are
            ' tagged DocumentRefresh.
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Determine whether the coordinates are visible."

            ' Font
            propEnum = propGrid.AppendProperty(subEnum, Enumerations.PropertyIdEnumeration.ButtonEditTableNumberingFont, "Font", Me, "EditMyFont", "")
            ' The Font row is registered under the ButtonEditTableNumberingFont id and edits the
            ' EditMyFont text through the edit-button feel.
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The font used to display the coordinates. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."


            ' Color
            propEnum = propGrid.AppendProperty(subEnum, 1, "Color", Me, "MyColor", "")
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The color used to display the coordinates. Press the ellipsis button to display the color selection dialog."
        End Sub

#End Region

        ''' <summary>
        ''' Setting the font through the property also fills EditMyFont with the text of the 9-point
        ''' font returned by the helper.
        ''' </summary>
        Public Sub New()
            Me.MyFont = FontUtilities.GetFullStyleSansSerifFont(9)
        End Sub

#Region " XML IO "
        ''' <summary>
        ''' Writes the fields under the "Coordinates" name and returns the writer for chaining. A
        ''' Nothing writer is returned unchanged.
        ''' </summary>
        Public Function WriteProperties(ByVal writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If writer IsNot Nothing Then
                XmlUtilities.WriteProperties(writer, Me, "Coordinates")
            End If
            Return writer
        End Function

        ''' <summary>
        ''' Reads the values stored under "Coordinates" back into this instance, and does nothing
        ''' when the iterator is Nothing.
        ''' </summary>
        Public Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "Coordinates")
            End If
        End Sub
#End Region


    End Class

End Namespace
