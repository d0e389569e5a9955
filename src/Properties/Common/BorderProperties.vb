' Holds the border and padding settings of a document element, shows them as rows in a
' SmartPropertyGrid, and saves or loads them as XML. Each class keeps linked fields in step
' through its property setters: the border's All flag with its four side flags, and the padding's
' AllPadding value with its four side amounts. GetProperties binds each grid row to a property of
' the instance itself by name, so edits made in the grid go through the same setters.
' WriteProperties and ReadProperties hand the whole instance to XmlUtilities under a fixed element
' name, "Border" or "Padding", so both directions rely on the same name.
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.Utilities
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Enumerations
Imports VisualHint.SmartPropertyGrid
Imports System.Xml.XPath

Namespace Properties.Common

#Region "Border Properties Class"

    ''' <summary>
    ''' Border visibility per side plus color, line width and corner style. The All flag and the
    ''' side flags are coupled only through the setters below, not by any recalculation.
    ''' </summary>
    Public Class BorderProperties
        Implements ICloneable

#Region "Variables"

        ''' <summary>
        ''' True only after All was set to True and no side has since been set to False. It is not
        ''' turned back on when the four sides become True one at a time.
        ''' </summary>
        Private _all As Boolean
        Private _left As Boolean
        Private _right As Boolean
        Private _top As Boolean
        Private _bottom As Boolean
        Private _myColor As Color = Color.Black
        Private _lineWidth As Integer = 1
        Private _rounded As Boolean

#End Region

#Region "Clone"

        ''' <summary>
        ''' MemberwiseClone copies every field, and all of them are value types (Boolean, Color,
        ''' Integer), so the copy can be changed without affecting the original.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim b As BorderProperties = CType(Me.MemberwiseClone, BorderProperties)
            Return b
        End Function

#End Region

#Region "Properties"

        <System.ComponentModel.Browsable(True)> _
        <PropertyValueDisplayedAs("", "")> _
        Public Property All() As Boolean
            Get
                Return _all
            End Get
            Set(ByVal Value As Boolean)
                ' Writing All overwrites all four side flags, so All = True shows every side and
                ' All = False hides every side, whatever they were before.
                _all = Value
                _left = Value
                _right = Value
                _top = Value
                _bottom = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(True)> _
        <PropertyValueDisplayedAs("", "")> _
        Public Property Left() As Boolean
            Get
                Return _left
            End Get
            Set(ByVal Value As Boolean)
                _left = Value
                ' Only turning a side off touches _all. With All True, setting Left to False
                ' leaves Left off and All False, and setting Left back to True later does not
                ' restore All. Right, Top and Bottom follow the same rule.
                If Not Value Then
                    _all = False
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True)> _
        <PropertyValueDisplayedAs("", "")> _
        Public Property Right() As Boolean
            Get
                Return _right
            End Get
            Set(ByVal Value As Boolean)
                _right = Value
                If Not Value Then
                    _all = False
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True)> _
        <PropertyValueDisplayedAs("", "")> _
        Public Property Top() As Boolean
            Get
                Return _top
            End Get
            Set(ByVal Value As Boolean)
                _top = Value
                If Not Value Then
                    _all = False
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True)> _
        <PropertyValueDisplayedAs("", "")> _
        Public Property Bottom() As Boolean
            Get
                Return _bottom
            End Get
            Set(ByVal Value As Boolean)
                _bottom = Value
                If Not Value Then
                    _all = False
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Editor(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
        <ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal Value As Color)
                _myColor = Value
            End Set
        End Property
        ''' <summary>
        ''' The setter stores any Integer; the 0 to 10 range appears only in the validator
        ''' attribute, so values assigned directly in code are stored unchecked.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 10)> _
        Public Property LineWidth() As Integer
            Get
                Return _lineWidth
            End Get
            Set(ByVal Value As Integer)
                _lineWidth = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(True)> _
        <PropertyValueDisplayedAs("", "")> _
        Public Property Rounded() As Boolean
            Get
                Return _rounded
            End Get
            Set(ByVal Value As Boolean)
                _rounded = Value
            End Set
        End Property

#End Region

#Region "Create properties for SmartPropertyGrid"

        ''' <summary>
        ''' Adds a subcategory titled subcategoryName under categoryEnum, then one row per property.
        ''' Each AppendProperty call passes Me and a property name, so the row label (for example
        ''' "Color" or "Width") may differ from the bound name ("MyColor", "LineWidth"), but the
        ''' bound name must match a property of this class exactly.
        ''' </summary>
        Friend Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String)
            Dim lastSub As PropertyEnumerator = Nothing
            Dim currentProperty As PropertyEnumerator = Nothing
            'Border Properties...
            lastSub = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
            currentProperty = propGrid.AppendProperty(lastSub, 2, "All", Me, "All", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentProperty.Property.Value.Look = New PropertyCheckboxLook
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set border visibility for all sides of the element."
            currentProperty = propGrid.AppendProperty(lastSub, 2, "Left", Me, "Left", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentProperty.Property.Value.Look = New PropertyCheckboxLook
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set border visibility for the left side of the element."
            currentProperty = propGrid.AppendProperty(lastSub, 2, "Right", Me, "Right", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentProperty.Property.Value.Look = New PropertyCheckboxLook
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set border visibility for the right side of the element."
            currentProperty = propGrid.AppendProperty(lastSub, 2, "Top", Me, "Top", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentProperty.Property.Value.Look = New PropertyCheckboxLook
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set border visibility for the top side of the element."
            currentProperty = propGrid.AppendProperty(lastSub, 2, "Bottom", Me, "Bottom", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentProperty.Property.Value.Look = New PropertyCheckboxLook
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set border visibility for the bottom side of the element."
            ' Unlike the checkbox rows, this row sets no Feel or Look; MyColor instead carries the
            ' EditorColor editor and ForceEditor attributes.
            currentProperty = propGrid.AppendProperty(lastSub, 1, "Color", Me, "MyColor", "")
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "The color used to display the border. Press the ellipsis button to display the color selection dialog."
            currentProperty = propGrid.AppendProperty(lastSub, 4, "Width", Me, "LineWidth", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Determine the width of the border line. Valid values: 0 to 10."
            currentProperty = propGrid.AppendProperty(lastSub, 2, "Rounded", Me, "Rounded", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            currentProperty.Property.Value.Look = New PropertyCheckboxLook
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Determine whether the corners of the border are rounded."
        End Sub

#End Region

#Region "Serialize to XML"

        ''' <summary>
        ''' Returns the writer it was given, so calls can be chained; a Nothing writer is returned
        ''' as is and nothing is written.
        ''' </summary>
        Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If Not writer Is Nothing Then
                XmlUtilities.WriteProperties(writer, Me, "Border")
            End If
            Return writer
        End Function
        ''' <summary>
        ''' Uses the same "Border" name as WriteProperties; a Nothing iterator leaves every field at
        ''' its current value.
        ''' </summary>
        Public Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "Border")
            End If
        End Sub

#End Region

    End Class
#End Region

#Region "Padding Properties Class"
    ''' <summary>
    ''' Inner padding per side, with AllPadding acting as a summary: it holds the common value when
    ''' all four sides are equal and -1 when they differ. Setting AllPadding pushes its value to the
    ''' sides, and setting a side recomputes AllPadding.
    ''' </summary>
    Public Class PaddingProperties
        Implements ICloneable

        ''' <summary>
        ''' While True, the AllPadding setter stores only its own field and leaves the four sides
        ''' alone. GetProperties raises it just around appending the "All" row.
        ''' </summary>
        Private m_blockPropertyChange As Boolean

        'Variables
        Private _allPadding As Integer = -1
        ''' <summary>
        ''' The sides start at 5 while _allPadding starts at -1, so AllPadding reads -1 on a new
        ''' instance until a side or AllPadding is assigned.
        ''' </summary>
        Private _left As Integer = 5
        Private _right As Integer = 5
        Private _top As Integer = 5
        Private _bottom As Integer = 5

        ''' <summary>
        ''' Every field is an Integer or Boolean, including m_blockPropertyChange, so the copy is
        ''' fully independent and keeps the flag's current value.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim b As PaddingProperties = CType(Me.MemberwiseClone, PaddingProperties)
            Return b
        End Function

#Region "Properties"
        <System.ComponentModel.Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), -1, 100)> _
        Public Property AllPadding() As Integer
            Get
                Return _allPadding
            End Get
            Set(ByVal Value As Integer)
                _allPadding = Value
                ' -1 is the "sides differ" marker, so assigning -1 changes only the summary field
                ' and keeps the sides. Any other value, for example 20, writes 20 to all four
                ' sides; SetAllPadding is not called because the sides are already equal.
                If Not m_blockPropertyChange Then
                    If Value <> -1 Then
                        _left = Value
                        _right = Value
                        _top = Value
                        _bottom = Value
                    End If
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property Left() As Integer
            Get
                Return _left
            End Get
            Set(ByVal Value As Integer)
                _left = Value
                ' Each side setter recomputes the summary so that AllPadding never reports a
                ' common value the sides no longer share.
                SetAllPadding()
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property Right() As Integer
            Get
                Return _right
            End Get
            Set(ByVal Value As Integer)
                _right = Value
                SetAllPadding()
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property Top() As Integer
            Get
                Return _top
            End Get
            Set(ByVal Value As Integer)
                _top = Value
                SetAllPadding()
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        <PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property Bottom() As Integer
            Get
                Return _bottom
            End Get
            Set(ByVal Value As Integer)
                _bottom = Value
                SetAllPadding()
            End Set
        End Property

        ''' <summary>
        ''' Resets the summary to -1, then restores it only if all four sides match, comparing each
        ''' side through its getter. With all sides at 10 it yields 10; after Left is set to 12 it
        ''' yields -1, and after Left is set back to 10 it yields 10 again.
        ''' </summary>
        Private Sub SetAllPadding()
            _allPadding = -1
            If Right = Left Then
                If Right = Top Then
                    If Right = Bottom Then
                        _allPadding = Right
                    End If
                End If
            End If

        End Sub
#End Region

#Region "Create properties for SmartPropertyGrid"

        Friend Sub GetProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnum As PropertyEnumerator, ByVal subcategoryName As String)
            Dim lastSub As PropertyEnumerator = Nothing
            Dim currentProperty As PropertyEnumerator = Nothing
            'Padding Properties...
            lastSub = propGrid.AppendSubCategory(categoryEnum, 1, subcategoryName)
            ' Keeps the sides unchanged if the "All" row is assigned while it is being appended;
            ' the flag is cleared before the side rows are added.
            m_blockPropertyChange = True
            currentProperty = propGrid.AppendProperty(lastSub, 5, "All", Me, "AllPadding", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set the amount of padding inside all the borders in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range is 0 to 100."
            ' Cleared here so that later edits to the "All" row in the grid once again copy the
            ' value to the four sides.
            m_blockPropertyChange = False
            currentProperty = propGrid.AppendProperty(lastSub, 5, "Left", Me, "Left", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set the amount of padding inside the left border in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range is 0 to 100."
            currentProperty = propGrid.AppendProperty(lastSub, 5, "Right", Me, "Right", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set the amount of padding inside the right border in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range is 0 to 100."
            currentProperty = propGrid.AppendProperty(lastSub, 5, "Top", Me, "Top", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set the amount of padding inside the top border in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range is 0 to 100."
            currentProperty = propGrid.AppendProperty(lastSub, 5, "Bottom", Me, "Bottom", "")
            currentProperty.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            currentProperty.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            currentProperty.Property.Comment = "Set the amount of padding inside the bottom border in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range is 0 to 100."
        End Sub

#End Region

#Region "Serialize to XML"
        ''' <summary>
        ''' Same pattern as the border writer, using the element name "Padding"; the writer is
        ''' returned even when it is Nothing.
        ''' </summary>
        Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If Not writer Is Nothing Then
                XmlUtilities.WriteProperties(writer, Me, "Padding")
            End If
            Return writer
        End Function
        ''' <summary>
        ''' Reading goes through the same setters, so the order in which XmlUtilities assigns
        ''' AllPadding and the sides decides the final side values: a non -1 AllPadding assigned
        ''' last overwrites all four sides.
        ''' </summary>
        Public Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "Padding")
            End If
        End Sub
#End Region

    End Class
#End Region

End Namespace
