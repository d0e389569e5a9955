Imports System.ComponentModel
Imports System.Globalization

Namespace Properties.TypeConverters

    ''' <summary>
    ''' Text for rows whose value is chosen or edited by an editor (a button or a drop-down): the
    ''' value is shown as text and text typed into the row is turned back into the row's type
    ''' (an enumeration by name, anything else as it is).
    ''' </summary>
    Public Class ConverterGeneric
        Inherits TypeConverter

        ''' <summary>
        ''' Accepting String lets the grid take typed text; other source types go to the base
        ''' TypeConverter.
        ''' </summary>
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            If sourceType Is GetType(String) Then Return True
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            If destinationType Is GetType(String) Then Return True
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is GetType(String) Then
                If value Is Nothing Then Return String.Empty
                ' Hint values show as "None", "1 Hint", "2 Hints", the same texts as EditorHints'
                ' drop-down. Other values use ToString, so an enumeration shows its member name.
                If TypeOf value Is Enumerations.DecoderHintsEnumeration Then
                    Return Editors.EditorHints.HintsText(CType(value, Enumerations.DecoderHintsEnumeration))
                End If
                Return value.ToString()
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            ' A non-string value goes to the base ConvertFrom, which throws NotSupportedException
            ' for types it cannot handle.
            Dim text As String = TryCast(value, String)
            If text IsNot Nothing Then
                Dim targetType As Type = Nothing
                ' The property type is known only through the context; without one, text comes
                ' back as a plain String even for an enumeration row.
                If context IsNot Nothing AndAlso context.PropertyDescriptor IsNot Nothing Then targetType = context.PropertyDescriptor.PropertyType
                If targetType IsNot Nothing AndAlso targetType.IsEnum Then
                    If targetType Is GetType(Enumerations.DecoderHintsEnumeration) Then
                        For Each hints As Enumerations.DecoderHintsEnumeration In [Enum].GetValues(targetType)
                            ' Typed hint text is trimmed and compared ignoring case, so "2 hints"
                            ' yields the member whose value is 2.
                            If String.Equals(Editors.EditorHints.HintsText(hints), text.Trim(), StringComparison.OrdinalIgnoreCase) Then Return hints
                        Next
                    End If
                    ' Otherwise the text is parsed as a member name ignoring case. Enum.Parse also
                    ' accepts numbers, and throws ArgumentException for text that matches nothing.
                    Return [Enum].Parse(targetType, text.Trim(), True)
                End If
                ' Text for a non-enumeration row is returned untrimmed.
                Return text
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

    End Class

    ''' <summary>A text value chosen from a fixed list, offered by the grid as options.</summary>
    Public MustInherit Class ConverterStringList
        Inherits StringConverter

        Protected MustOverride ReadOnly Property Choices() As String()

        ''' <summary>
        ''' Together with Exclusive, this makes the grid offer Choices as a drop-down and accept
        ''' only those texts.
        ''' </summary>
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return New StandardValuesCollection(Choices)
        End Function

    End Class

    ''' <summary>One or two columns (AppearanceProperties.Columns).</summary>
    Public Class ConverterColumns
        Inherits ConverterStringList

        Protected Overrides ReadOnly Property Choices() As String()
            Get
                ' The choices are strings, so the property receives "1" or "2" as text, not a
                ' number.
                Return New String() {"1", "2"}
            End Get
        End Property

    End Class

    ''' <summary>One to three columns (AppearanceProperties.ThreeColumns).</summary>
    Public Class ConverterThreeColumns
        Inherits ConverterStringList

        Protected Overrides ReadOnly Property Choices() As String()
            Get
                Return New String() {"1", "2", "3"}
            End Get
        End Property

    End Class

End Namespace
