Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Drawing.Design
Imports System.Globalization
Imports VisualHint.SmartPropertyGrid
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Properties
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Properties.TypeConverters

Namespace DesignElements
    ''' <summary>
    ''' The epigraph part of a title group: visibility, text, font, colour and bottom padding, shown
    ''' as an "Epigraph" sub-category in the property grid.
    ''' </summary>
    Public Class TitleGroupEpigraph
        Implements ICloneable

#Region " Properties "

        ''' <summary>
        ''' The epigraph part starts visible; the instructions part below starts hidden.
        ''' </summary>
        Private _visible As Boolean = True
#End Region

#Region " Standard Clone Method "

        ''' <summary>
        ''' The Clone method is a standard implementation of ICloneable.
        ''' It does a memberwise copy of the existing property information.
        ''' It is designed to clone all properties, including any reference
        ''' types, except Items. Copy any Items that are present after
        ''' staging the cloned object.
        ''' </summary>
        Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
            ' MemberwiseClone copies the Font reference, so the copy and the original share one
            ' Font object, and disposing it through one affects the other. Strings and Color
            ' values need no separate copy.
            Dim tgp As TitleGroupEpigraph = DirectCast(MemberwiseClone(), TitleGroupEpigraph)

            Return tgp
        End Function

#End Region

        ''' <summary>
        ''' Determine whether the epigraph is visible.
        ''' </summary>
        <Browsable(True), _
        PropertyValueDisplayedAs(New String() {"", ""})> _
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
            End Set
        End Property

        ''' <summary>
        ''' The epigraph text.
        ''' </summary>
        ''' <value>A string value.</value>
        ''' <returns>A string value.</returns>
        ''' <remarks>Use this to capture the text for the epigraph.</remarks>
        <Browsable(True)> _
        Public Property MyText() As String
            Get
                Return _myText
            End Get
            Set(ByVal value As String)
                ' Nothing is ignored and the previous text is kept. Text over 1000 characters is
                ' cut to its first 1000; a 1200-character quotation keeps characters 0 to 999,
                ' matching the limit the grid comment states.
                If value IsNot Nothing Then
                    If value.Length > 1000 Then
                        _myText = value.Substring(0, 1000)
                    Else
                        _myText = value
                    End If
                End If
            End Set
        End Property
        Private _myText As String = "You have brains in your head. You have feet in your shoes. You can steer yourself any direction you choose. - Dr. Seuss, ""Oh, the Places You'll Go!"""

        ''' <summary>
        ''' The font information, in string form.
        ''' </summary>
        ''' <value>A string with the font information.</value>
        ''' <returns>A string.</returns>
        ''' <remarks>Use this to set the initial value for the font.</remarks>
        Public Property EditMyFont() As String = String.Empty

        ''' <summary>
        ''' Use this as the font. Set this to any valid font.
        ''' </summary>
        ''' <value>Any valid <see cref="System.Drawing.Font">font</see> value.</value>
        ''' <returns>Any valid <see cref="System.Drawing.Font">font</see> value.</returns>
        ''' <remarks>
        ''' </remarks>
        <Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                ' The grid edits EditMyFont, not MyFont, so this setter keeps the displayed text
                ' in step with the font. Assign through MyFont, not the field, or the text form
                ' goes stale.
                _myFont = value
                If _myFont IsNot Nothing Then
                    ' The size is turned into text with the current culture; Arial 12 bold gives
                    ' "Arial, 12, Bold".
                    EditMyFont = _myFont.Name & ", " & _myFont.Size & ", " & _myFont.Style.ToString
                Else
                    ' A Nothing font clears the text form instead of throwing.
                    EditMyFont = String.Empty
                End If
            End Set
        End Property
        Private _myFont As Font

        <Browsable(True), _
        Editor(GetType(EditorColor), GetType(UITypeEditor)), _
        ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property
        Private _myColor As Color = Color.Black

        ''' <summary>
        ''' The 0 to 100 validator acts on grid edits; the setter stores any value given from code.
        ''' </summary>
        <Browsable(True), _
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
        ''' Units are hundredths of an inch, so the default 15 leaves 0.15 inch below the epigraph.
        ''' </summary>
        Private _bottomPadding As Integer = 15

#Region " Smart Property Grid Code "

        ''' <summary>
        ''' This method defines the properties and associates them with the current
        ''' property grid. Note that this property grid will not be updated if the
        ''' focused design element changes. 
        ''' </summary>
        ''' <param name="propGrid">the property grid to be updated</param>
        ''' <param name="categoryEnum">the category enumeration for the item
        ''' used to define the properties. It is assumed that the field is selected
        ''' in the underlying component library and that the properties belong
        ''' into the resulting category.</param>
        ''' <remarks>This method should handle title group specific items as well
        ''' as shared items, at least for the reference properties. For example
        ''' the instructions need to have its own font information, but will also
        ''' share the left/right/top margins with the title. The shared values
        ''' will be duplicated here as appropriate.</remarks>
        Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator)
            ' Only the grid is checked; categoryEnum is passed straight to AppendSubCategory.
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim topLevelCat As PropertyEnumerator = Nothing
            Dim prop As PropertyEnumerator = Nothing

            ' All rows below hang under this sub-category, not directly under categoryEnum.
            topLevelCat = propGrid.AppendSubCategory(categoryEnum, 1, "Epigraph")

            'visible
            prop = propGrid.AppendProperty(topLevelCat, 2, "Visible", Me, "Visible", String.Empty)
            ' Each row binds by property name as a string, so renaming Visible, MyText,
            ' EditMyFont, MyColor or BottomPadding breaks the binding without a compile error.
            prop.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            prop.Property.Value.Look = New PropertyCheckboxLook()
            ' Every row in this group carries the DocumentRefresh tag.
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Determine whether the epigraph is displayed in the title group."

            'Epigraph
            prop = propGrid.AppendProperty(topLevelCat, PropertyIdEnumeration.ButtonEditElement2, "Epigraph", Me, "MyText", String.Empty)
            prop.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.ImageIndex = 0
            prop.Property.Comment = "Set the epigraph text. Maximum length is 1000 characters. Press the ellipsis button to display the epigraph selector."
            'font
            prop = propGrid.AppendProperty(topLevelCat, PropertyIdEnumeration.ButtonEditEpigraphFont, "Font", Me, "EditMyFont", String.Empty)
            ' This row is bound to the string EditMyFont, so the grid shows text such as "Arial,
            ' 12, Bold" rather than a Font value.
            prop.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "The font used to display the epigraph. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."
            'color
            prop = propGrid.AppendProperty(topLevelCat, 1, "Color", Me, "MyColor", String.Empty)
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Specify the color used to display the epigraph. Press the ellipsis button to display the color selection dialog."
            'bottom padding
            prop = propGrid.AppendProperty(topLevelCat, 5, "Bottom Padding", Me, "BottomPadding", String.Empty)
            ' Up/down editing keeps this an integer; the range comes from the validator on
            ' BottomPadding.
            prop.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Set the padding below the epigraph in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."

        End Sub

#End Region

        Public Sub New()
            ' Font.Clone gives this part its own Font, so disposing it later leaves the
            ' application default intact. Setting through MyFont also fills EditMyFont.
            MyFont = CType(FormWorkspace.AppSettings.DefaultTitleGroupFont.Clone, Font)
            ' Replaces the Black field default with the application setting.
            MyColor = FormWorkspace.AppSettings.DefaultTitleGroupsColor
        End Sub

    End Class

    ''' <summary>
    ''' The instructions part of a title group: visibility, text, font and colour, without the
    ''' bottom padding the epigraph part has.
    ''' </summary>
    Public Class TitleGroupInstructions
        Implements ICloneable

#Region " Properties "

        ''' <summary>
        ''' Left at the Boolean default, so instructions start hidden until Visible is set.
        ''' </summary>
        Private _visible As Boolean
#End Region

#Region " Standard Clone Method "

        ''' <summary>
        ''' The Clone method is a standard implementation of ICloneable.
        ''' It does a memberwise copy of the existing property information.
        ''' It is designed to clone all properties, including any reference
        ''' types, except Items. Copy any Items that are present after
        ''' staging the cloned object.
        ''' </summary>
        Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
            ' As with the epigraph part, the clone shares the original's Font object.
            Dim tgi As TitleGroupInstructions = DirectCast(MemberwiseClone(), TitleGroupInstructions)

            Return tgi
        End Function

#End Region

        ''' <summary>
        ''' Determine whether the instructions are visible.
        ''' </summary>
        <Browsable(True), _
        PropertyValueDisplayedAs(New String() {"", ""})> _
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
            End Set
        End Property

        <Browsable(True), _
        TypeConverter(GetType(ConverterGeneric)), _
        Editor(GetType(EditorMultiLineText), GetType(UITypeEditor))> _
        Public Property MyText() As String
            Get
                Return _myText
            End Get
            Set(ByVal value As String)
                ' Same rule as the epigraph text: Nothing keeps the current text, and more than
                ' 1000 characters is cut to 1000.
                If value IsNot Nothing Then
                    If value.Length > 1000 Then
                        _myText = value.Substring(0, 1000)
                    Else
                        _myText = value
                    End If
                End If
            End Set
        End Property
        Private _myText As String = "Complete all the activities."

        ''' <summary>
        ''' The font information, in string form.
        ''' </summary>
        ''' <value>A string with the font information.</value>
        ''' <returns>A string.</returns>
        ''' <remarks>Use this to set the initial value for the font.</remarks>
        Public Property EditMyFont() As String = String.Empty

        ''' <summary>
        ''' Use this as the font. Set this to any valid font.
        ''' </summary>
        ''' <value>Any valid <see cref="System.Drawing.Font">font</see> value.</value>
        ''' <returns>Any valid <see cref="System.Drawing.Font">font</see> value.</returns>
        ''' <remarks>
        ''' </remarks>
        <Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                If _myFont IsNot Nothing Then
                    ' The invariant culture fixes the decimal mark, so Arial 10.5 bold gives
                    ' "Arial, 10.5, Bold" on any locale.
                    EditMyFont = String.Format(CultureInfo.InvariantCulture, "{0}, {1}, {2}", _
                    _myFont.Name, _myFont.Size, _myFont.Style)
                Else
                    EditMyFont = String.Empty
                End If
            End Set
        End Property
        Private _myFont As Font

        <Browsable(True), _
        Editor(GetType(EditorColor), GetType(UITypeEditor)), _
        ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property
        Private _myColor As Color = Color.Black

#Region " Smart Property Grid Code "

        ''' <summary>
        ''' This method defines the properties and associates them with the current
        ''' property grid. Note that this property grid will not be updated if the
        ''' focused design element changes. 
        ''' </summary>
        ''' <param name="propGrid">the property grid to be updated</param>
        ''' <param name="categoryEnum">the category enumeration for the item
        ''' used to define the properties. It is assumed that the field is selected
        ''' in the underlying component library and that the properties belong
        ''' into the resulting category.</param>
        ''' <remarks>This method should handle title group specific items as well
        ''' as shared items, at least for the reference properties. For example
        ''' the instructions need to have its own font information, but will also
        ''' share the left/right/top margins with the title. The shared values
        ''' will be duplicated here as appropriate.</remarks>
        Public Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim topLevelCat As PropertyEnumerator = Nothing
            Dim prop As PropertyEnumerator = Nothing

            ' Rows bind by property name strings here as well, so renaming Visible, MyText,
            ' EditMyFont or MyColor breaks them silently.
            topLevelCat = propGrid.AppendSubCategory(categoryEnum, 1, "Instructions")

            'visible
            prop = propGrid.AppendProperty(topLevelCat, 2, "Visible", Me, "Visible", String.Empty)
            prop.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            prop.Property.Value.Look = New PropertyCheckboxLook()
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Determine whether the instructions are visible."

            'instructions text
            prop = propGrid.AppendProperty(topLevelCat, 1, "Instructions Text", Me, "MyText", String.Empty)
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Set the text for the instructions. Maximum length is 1000 characters."
            'font
            prop = propGrid.AppendProperty(topLevelCat, PropertyIdEnumeration.ButtonEditInstructionsFont, "Font", Me, "EditMyFont", String.Empty)
            prop.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "The font used to display the instructions. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            'color
            prop = propGrid.AppendProperty(topLevelCat, 1, "Color", Me, "MyColor", String.Empty)
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "The color used to display the instructions. Press the ellipsis button to display the color selection dialog."

        End Sub

#End Region

        Public Sub New()
            ' This part takes its own clone of the default font, as the epigraph part does;
            ' setting MyFont also fills EditMyFont.
            MyFont = CType(FormWorkspace.AppSettings.DefaultTitleGroupFont.Clone, Font)
            MyColor = FormWorkspace.AppSettings.DefaultTitleGroupsColor
        End Sub

    End Class
End Namespace
