' Stand-in for VisualHint SmartPropertyGrid, written for this program: the attributes the
' program puts on bound properties (displayed texts, min/max validator, forced UITypeEditor) and
' the event arguments of the grid's OnProperty* hooks.
Imports System
Imports System.Globalization

Namespace VisualHint.SmartPropertyGrid

    ''' <summary>Texts shown for the values of an enum or Boolean, in value order.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public Class PropertyValueDisplayedAsAttribute
        Inherits Attribute

        Private ReadOnly m_strings As String()

        Public Sub New(ParamArray displayedStrings As String())
            m_strings = If(displayedStrings, New String() {})
        End Sub

        Public ReadOnly Property DisplayedStrings As String()
            Get
                Return CType(m_strings.Clone(), String())
            End Get
        End Property
    End Class

    ''' <summary>Names a validator type and its constructor arguments (e.g. min and max).</summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=True)>
    Public Class PropertyValidatorAttribute
        Inherits Attribute

        Private ReadOnly m_type As Type
        Private ReadOnly m_args As Object()

        Public Sub New(validatorType As Type, ParamArray args As Object())
            m_type = validatorType
            m_args = If(args, New Object() {})
        End Sub

        Public ReadOnly Property ValidatorType As Type
            Get
                Return m_type
            End Get
        End Property

        Friend Function CreateValidator() As PropertyValidatorBase
            Return CType(Activator.CreateInstance(m_type, m_args), PropertyValidatorBase)
        End Function
    End Class

    Public MustInherit Class PropertyValidatorBase
        ''' <summary>True when the value may be written to the target.</summary>
        Public MustOverride Function Check(value As Object) As Boolean
    End Class

    ''' <summary>Accepts a numeric value within min and max, both included.</summary>
    Public Class PropertyValidatorMinMax
        Inherits PropertyValidatorBase

        Private ReadOnly m_min As Object
        Private ReadOnly m_max As Object

        Public Sub New(min As Object, max As Object)
            m_min = min
            m_max = max
        End Sub

        Public Overrides Function Check(value As Object) As Boolean
            Try
                Dim d As Double = Convert.ToDouble(value, CultureInfo.CurrentCulture)
                Return d >= Convert.ToDouble(m_min, CultureInfo.InvariantCulture) AndAlso d <= Convert.ToDouble(m_max, CultureInfo.InvariantCulture)
            Catch ex As FormatException
                Return False
            Catch ex As InvalidCastException
                Return False
            End Try
        End Function
    End Class

    ''' <summary>The property's UITypeEditor (Editor attribute) is used even where a feel is set.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public Class ForceEditorAttribute
        Inherits Attribute
    End Class

    ''' <summary>Event arguments that name the property (row) of the grid.</summary>
    Public Class PropertyEventArgs
        Inherits System.EventArgs

        Private ReadOnly m_enum As PropertyEnumerator

        Public Sub New(propEnum As PropertyEnumerator)
            m_enum = propEnum
        End Sub

        Public ReadOnly Property PropertyEnum As PropertyEnumerator
            Get
                Return m_enum
            End Get
        End Property
    End Class

    Public Class PropertyChangedEventArgs
        Inherits PropertyEventArgs

        Public Sub New(propEnum As PropertyEnumerator)
            MyBase.New(propEnum)
        End Sub
    End Class

    Public Class PropertyButtonClickedEventArgs
        Inherits PropertyEventArgs

        Public Sub New(propEnum As PropertyEnumerator)
            MyBase.New(propEnum)
        End Sub
    End Class

    Public Class PropertyExpandedEventArgs
        Inherits PropertyEventArgs

        Public Sub New(propEnum As PropertyEnumerator)
            MyBase.New(propEnum)
        End Sub
    End Class

    ''' <summary>
    ''' Raised before an up/down step is applied. ButtonPressed is 0 for up, 1 for down; Value is
    ''' the text in the edit box, and what a handler leaves in it is written to the property.
    ''' </summary>
    Public Class PropertyUpDownEventArgs
        Inherits PropertyEventArgs

        Private ReadOnly m_button As Integer

        Public Sub New(propEnum As PropertyEnumerator, buttonPressed As Integer, value As String)
            MyBase.New(propEnum)
            m_button = buttonPressed
            Me.Value = value
        End Sub

        Public ReadOnly Property ButtonPressed As Integer
            Get
                Return m_button
            End Get
        End Property

        Public Property Value As String
    End Class

End Namespace
