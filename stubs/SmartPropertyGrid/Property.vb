' Stand-in for VisualHint SmartPropertyGrid, written for this program: the rows of the grid
' (Property), the value a row binds by reflection to a property of a target object
' (PropertyValue), the cursor over sibling rows (PropertyEnumerator), feels and looks.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Globalization
Imports System.Reflection

Namespace VisualHint.SmartPropertyGrid

    ''' <summary>
    ''' Points at one row of a list of siblings. MoveNext walks the siblings; past the last one it
    ''' stands on RightBound, where Property is Nothing.
    ''' </summary>
    Public Class PropertyEnumerator
        Private ReadOnly m_list As List(Of [Property])
        Private m_index As Integer

        Friend Sub New(list As List(Of [Property]), index As Integer)
            m_list = list
            m_index = index
        End Sub

        Public ReadOnly Property [Property] As [Property]
            Get
                If m_index >= 0 AndAlso m_index < m_list.Count Then Return m_list(m_index)
                Return Nothing
            End Get
        End Property

        ''' <summary>The first child of this row (equal to its RightBound when there is none).</summary>
        Public ReadOnly Property Children As PropertyEnumerator
            Get
                Dim p As [Property] = Me.Property
                If p Is Nothing Then Return New PropertyEnumerator(New List(Of [Property]), 0)
                Return New PropertyEnumerator(p.ChildList, 0)
            End Get
        End Property

        Public ReadOnly Property RightBound As PropertyEnumerator
            Get
                Return New PropertyEnumerator(m_list, m_list.Count)
            End Get
        End Property

        Public Function MoveNext() As Boolean
            If m_index < m_list.Count Then m_index += 1
            Return m_index < m_list.Count
        End Function

        Public Function GetSiblingEnumerator() As PropertyEnumerator
            Return New PropertyEnumerator(m_list, m_index)
        End Function

        Public Shared Operator =(a As PropertyEnumerator, b As PropertyEnumerator) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.m_list Is b.m_list AndAlso a.m_index = b.m_index
        End Operator

        Public Shared Operator <>(a As PropertyEnumerator, b As PropertyEnumerator) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return Me = TryCast(obj, PropertyEnumerator)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return m_list.GetHashCode() Xor m_index
        End Function
    End Class

    ''' <summary>A row: a category or a property bound to a target object.</summary>
    Public Class [Property]
        Friend ReadOnly Grid As PropertyGrid
        Friend ReadOnly ParentProperty As [Property]
        Friend ReadOnly ChildList As New List(Of [Property])
        Friend ReadOnly IsCategory As Boolean
        Friend Row As PropertyRow

        Private ReadOnly m_id As Integer
        Private ReadOnly m_value As PropertyValue
        Private m_displayName As String
        Private m_comment As String = String.Empty
        Private m_feel As PropertyFeel
        Private m_look As PropertyLook
        Private m_heightMultiplier As Integer = 1
        Private m_imageIndex As Integer = -1
        Friend m_expanded As Boolean

        Friend Sub New(grid As PropertyGrid, parent As [Property], id As Integer, displayName As String, target As Object, propertyName As String)
            Me.Grid = grid
            ParentProperty = parent
            m_id = id
            m_displayName = displayName
            IsCategory = propertyName Is Nothing
            m_expanded = IsCategory
            If Not IsCategory Then m_value = New PropertyValue(Me, target, propertyName)
        End Sub

        Public ReadOnly Property Id As Integer
            Get
                Return m_id
            End Get
        End Property

        Public Property DisplayName As String
            Get
                Return m_displayName
            End Get
            Set(value As String)
                m_displayName = value
                Grid.RowChanged(Me)
            End Set
        End Property

        Public Property Tag As Object

        ''' <summary>Shown in the comments pane under the grid when the row is selected.</summary>
        Public Property Comment As String
            Get
                Return m_comment
            End Get
            Set(value As String)
                m_comment = If(value, String.Empty)
                Grid.RowChanged(Me)
            End Set
        End Property

        Public Property Feel As PropertyFeel
            Get
                Return m_feel
            End Get
            Set(value As PropertyFeel)
                m_feel = value
                Grid.RowChanged(Me)
            End Set
        End Property

        Public Property Look As PropertyLook
            Get
                Return m_look
            End Get
            Set(value As PropertyLook)
                m_look = value
                Grid.RowChanged(Me)
            End Set
        End Property

        ''' <summary>Height of the row in lines (e.g. one line per radio button).</summary>
        Public Property HeightMultiplier As Integer
            Get
                Return m_heightMultiplier
            End Get
            Set(value As Integer)
                m_heightMultiplier = value
                Grid.RowChanged(Me)
            End Set
        End Property

        ''' <summary>Index into PropertyGrid.ImageList of the image drawn before the label; -1 none.</summary>
        Public Property ImageIndex As Integer
            Get
                Return m_imageIndex
            End Get
            Set(value As Integer)
                m_imageIndex = value
                Grid.RowChanged(Me)
            End Set
        End Property

        ''' <summary>Whether the children are shown; changed through PropertyGrid.ExpandProperty.</summary>
        Public ReadOnly Property Expanded As Boolean
            Get
                Return m_expanded
            End Get
        End Property

        ''' <summary>The bound value; Nothing for a category.</summary>
        Public ReadOnly Property Value As PropertyValue
            Get
                Return m_value
            End Get
        End Property

        Friend ReadOnly Property Depth As Integer
            Get
                Return If(ParentProperty Is Nothing, 0, ParentProperty.Depth + 1)
            End Get
        End Property

        Friend ReadOnly Property Enumerator As PropertyEnumerator
            Get
                Dim list As List(Of [Property]) = If(ParentProperty Is Nothing, Grid.RootList, ParentProperty.ChildList)
                Return New PropertyEnumerator(list, list.IndexOf(Me))
            End Get
        End Property

        ''' <summary>The feel in force: the one set, else the one the look implies.</summary>
        Friend ReadOnly Property FeelName As String
            Get
                If m_feel IsNot Nothing Then Return m_feel.Name
                Dim lk As PropertyLook = If(m_look, If(m_value Is Nothing, Nothing, m_value.Look))
                If TypeOf lk Is PropertyCheckboxLook Then Return PropertyGrid.FeelCheckbox
                If TypeOf lk Is PropertyRadioButtonLook Then Return PropertyGrid.FeelRadioButton
                If TypeOf lk Is PropertyMultilineEditLook Then Return PropertyGrid.FeelMultilineEdit
                Return Nothing
            End Get
        End Property

        ''' <summary>True when the row's button or drop-down runs the property's UITypeEditor.</summary>
        Friend ReadOnly Property UsesEditor As Boolean
            Get
                If m_value Is Nothing OrElse m_value.Editor Is Nothing Then Return False
                If m_value.Editor.GetEditStyle(New EditorService(Me)) = UITypeEditorEditStyle.None Then Return False
                Return FeelName Is Nothing OrElse m_value.HasAttribute(GetType(ForceEditorAttribute))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The value of a property row, read and written by reflection through the target's property,
    ''' converted with its TypeConverter and checked by its PropertyValidator attributes.
    ''' </summary>
    Public Class PropertyValue
        Private ReadOnly m_owner As [Property]
        Private m_look As PropertyLook
        Private m_foreColor As Color = Color.Empty
        Friend ReadOnly Target As Object
        Friend ReadOnly Info As PropertyInfo
        Friend ReadOnly Attributes As Attribute()
        Friend ReadOnly Converter As TypeConverter
        Friend ReadOnly Editor As UITypeEditor

        Friend Sub New(owner As [Property], target As Object, propertyName As String)
            If target Is Nothing Then Throw New ArgumentNullException("target")
            m_owner = owner
            Me.Target = target
            Dim t As Type = target.GetType()
            Do While t IsNot Nothing AndAlso Info Is Nothing
                Info = t.GetProperty(propertyName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                t = t.BaseType
            Loop
            If Info Is Nothing Then Throw New ArgumentException("No property '" & propertyName & "' on " & target.GetType().FullName, "propertyName")
            Attributes = Attribute.GetCustomAttributes(Info, True)

            Converter = TypeDescriptor.GetConverter(Info.PropertyType)
            Editor = TryCast(TypeDescriptor.GetEditor(Info.PropertyType, GetType(UITypeEditor)), UITypeEditor)
            For Each a As Attribute In Attributes
                If TypeOf a Is TypeConverterAttribute Then
                    Dim ct As Type = Type.GetType(DirectCast(a, TypeConverterAttribute).ConverterTypeName)
                    If ct IsNot Nothing Then
                        Dim ctor As ConstructorInfo = ct.GetConstructor(New Type() {GetType(Type)})
                        Converter = CType(If(ctor IsNot Nothing, ctor.Invoke(New Object() {Info.PropertyType}), Activator.CreateInstance(ct)), TypeConverter)
                    End If
                ElseIf TypeOf a Is EditorAttribute Then
                    Dim ea As EditorAttribute = DirectCast(a, EditorAttribute)
                    Dim et As Type = Type.GetType(ea.EditorTypeName)
                    If et IsNot Nothing AndAlso Type.GetType(ea.EditorBaseTypeName) Is GetType(UITypeEditor) Then Editor = CType(Activator.CreateInstance(et), UITypeEditor)
                End If
            Next
        End Sub

        Public Property Look As PropertyLook
            Get
                Return m_look
            End Get
            Set(value As PropertyLook)
                m_look = value
                m_owner.Grid.RowChanged(m_owner)
            End Set
        End Property

        ''' <summary>Colour of the value text; Color.Empty uses the grid's GridForeColor.</summary>
        Public Property ForeColor As Color
            Get
                Return m_foreColor
            End Get
            Set(value As Color)
                m_foreColor = value
                m_owner.Grid.RowChanged(m_owner)
            End Set
        End Property

        Public Function GetValue() As Object
            Return Info.GetValue(Target, Nothing)
        End Function

        ''' <summary>
        ''' The texts of the values offered (PropertyValueDisplayedAs texts, else the converted
        ''' choices); for a free value, its one current text.
        ''' </summary>
        Public Function GetDisplayedValues() As String()
            Dim shown As String() = DisplayedAs()
            If shown IsNot Nothing Then Return shown
            Dim choices As Object() = GetChoices()
            If choices Is Nothing Then Return New String() {DisplayString}
            Dim texts(choices.Length - 1) As String
            For i As Integer = 0 To choices.Length - 1
                texts(i) = ChoiceText(choices, i)
            Next
            Return texts
        End Function

        ''' <summary>The text the grid shows for the current value.</summary>
        Public ReadOnly Property DisplayString As String
            Get
                Dim v As Object = GetValue()
                Dim choices As Object() = GetChoices()
                If choices IsNot Nothing Then
                    If IsFlagList Then
                        Dim parts As New List(Of String)
                        For i As Integer = 0 To choices.Length - 1
                            If FlagSet(v, choices(i)) Then parts.Add(ChoiceText(choices, i))
                        Next
                        Return String.Join(", ", parts.ToArray())
                    End If
                    Dim i2 As Integer = Array.IndexOf(choices, v)
                    If i2 >= 0 Then Return ChoiceText(choices, i2)
                End If
                If v Is Nothing Then Return String.Empty
                Return Converter.ConvertToString(New EditorService(m_owner), CultureInfo.CurrentCulture, v)
            End Get
        End Property

        ''' <summary>
        ''' Sets the value the way an edit in the grid does: a String is matched against the
        ''' displayed texts or converted with the TypeConverter; the result is checked by the
        ''' validators and written through the target's property, then OnPropertyChanged is raised.
        ''' A value that fails is ignored (the row shows the old one again). Returns True when the
        ''' value was written; an equal value writes nothing and raises nothing.
        ''' </summary>
        Public Function SetValue(newValue As Object) As Boolean
            Dim v As Object = newValue
            Dim pt As Type = Info.PropertyType
            Try
                If TypeOf newValue Is String AndAlso pt IsNot GetType(String) AndAlso pt IsNot GetType(Object) Then
                    Dim choices As Object() = GetChoices()
                    Dim found As Boolean = False
                    If choices IsNot Nothing Then
                        For i As Integer = 0 To choices.Length - 1
                            If ChoiceText(choices, i) = CStr(newValue) Then v = choices(i) : found = True : Exit For
                        Next
                    End If
                    If Not found Then v = Converter.ConvertFromString(New EditorService(m_owner), CultureInfo.CurrentCulture, CStr(newValue))
                ElseIf newValue IsNot Nothing AndAlso Not pt.IsInstanceOfType(newValue) Then
                    v = If(pt.IsEnum, [Enum].ToObject(pt, newValue), Convert.ChangeType(newValue, pt, CultureInfo.CurrentCulture))
                End If
            Catch ex As Exception
                ' A text or value that does not convert is not valid: nothing is written.
                Return False
            End Try

            If Not Info.CanWrite Then Return False
            For Each a As Attribute In Attributes
                If TypeOf a Is PropertyValidatorAttribute AndAlso Not DirectCast(a, PropertyValidatorAttribute).CreateValidator().Check(v) Then Return False
            Next
            If Object.Equals(GetValue(), v) Then Return False
            Try
                Info.SetValue(Target, v, Nothing)
            Catch ex As TargetInvocationException When TypeOf ex.InnerException Is ArgumentException
                Return False
            End Try
            m_owner.Grid.NotifyValueChanged(m_owner)
            Return True
        End Function

        Friend Function HasAttribute(attributeType As Type) As Boolean
            For Each a As Attribute In Attributes
                If attributeType.IsInstanceOfType(a) Then Return True
            Next
            Return False
        End Function

        Friend Function DisplayedAs() As String()
            For Each a As Attribute In Attributes
                If TypeOf a Is PropertyValueDisplayedAsAttribute Then Return DirectCast(a, PropertyValueDisplayedAsAttribute).DisplayedStrings
            Next
            Return Nothing
        End Function

        ''' <summary>An enum shown with the checkbox feel: one box per flag value.</summary>
        Friend ReadOnly Property IsFlagList As Boolean
            Get
                Return Info.PropertyType.IsEnum AndAlso m_owner.FeelName = PropertyGrid.FeelCheckbox
            End Get
        End Property

        ''' <summary>The values offered: enum values, False/True, or the converter's standard values.</summary>
        Friend Function GetChoices() As Object()
            Dim pt As Type = Info.PropertyType
            Dim list As New List(Of Object)
            If pt.IsEnum Then
                For Each v As Object In [Enum].GetValues(pt)
                    If Not IsFlagList OrElse Convert.ToInt64(v, CultureInfo.InvariantCulture) <> 0 Then list.Add(v)
                Next
            ElseIf pt Is GetType(Boolean) Then
                list.Add(False)
                list.Add(True)
            Else
                Dim ctx As New EditorService(m_owner)
                If Not Converter.GetStandardValuesSupported(ctx) Then Return Nothing
                Dim values As ICollection = Converter.GetStandardValues(ctx)
                If values Is Nothing Then Return Nothing
                For Each v As Object In values
                    list.Add(v)
                Next
            End If
            Return list.ToArray()
        End Function

        Friend Function ChoiceText(choices As Object(), index As Integer) As String
            Dim shown As String() = DisplayedAs()
            If shown IsNot Nothing AndAlso index < shown.Length Then Return shown(index)
            Return Converter.ConvertToString(New EditorService(m_owner), CultureInfo.CurrentCulture, choices(index))
        End Function

        Friend Shared Function FlagSet(value As Object, flag As Object) As Boolean
            Dim f As Long = Convert.ToInt64(flag, CultureInfo.InvariantCulture)
            Return (Convert.ToInt64(value, CultureInfo.InvariantCulture) And f) = f
        End Function
    End Class

    ''' <summary>How a value is edited; obtained from PropertyGrid.GetRegisteredFeel.</summary>
    Public Class PropertyFeel
        Private ReadOnly m_name As String

        Friend Sub New(name As String)
            m_name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_name
            End Get
        End Property
    End Class

    ''' <summary>How a value is drawn.</summary>
    Public MustInherit Class PropertyLook
    End Class

    Public Class PropertyCheckboxLook
        Inherits PropertyLook
    End Class

    Public Class PropertyRadioButtonLook
        Inherits PropertyLook
    End Class

    Public Class PropertyMultilineEditLook
        Inherits PropertyLook
    End Class

End Namespace
