' Holds the decoder settings of an activity and exposes them both to a SmartPropertyGrid and to
' XML. GetProperties builds a "Decoder" sub-category under a category the caller supplies, and
' binds each row by property name to this instance, so renaming a property breaks its row. The
' font is edited through the EditDecoderFont text, which the DecoderFont setter keeps in step.
' WriteProperties and ReadProperties hand the whole object to XmlUtilities under the name
' "Decoder".
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.Enumerations
Imports VisualHint.SmartPropertyGrid

Namespace TextActivities
    Public Class DecoderProperties

        ''' <summary>
        ''' Both displayed strings are empty, so the checkbox row shows no text beside its box.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("", "")>
        Public Property Visible() As Boolean = True

        ''' <summary>
        ''' These three labels are shown instead of the raw enumeration names in the radio-button
        ''' row that GetProperties builds for this property.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("Alphabetic", "Letter Before", "Letter After")>
        Public Property DecoderType() As DecoderTypeEnumeration = DecoderTypeEnumeration.Alphabetic

        ''' <summary>
        ''' Text form of DecoderFont. The grid binds the "Decoder Font" row to this string rather
        ''' than to the Font, and the DecoderFont setter overwrites it on every assignment.
        ''' </summary>
        Public Property EditDecoderFont() As String = String.Empty
        <Browsable(True)>
        Public Property DecoderFont() As Font
            Get
                Return _decoderFont
            End Get
            Set(ByVal value As Font)
                ' Setting the font also rebuilds EditDecoderFont with the invariant culture, so a
                ' 12.5-point bold Arial gives "Arial, 12.5, Bold" whatever the user's decimal
                ' separator is. A Nothing font clears the text to an empty string.
                _decoderFont = value
                If _decoderFont IsNot Nothing Then
                    EditDecoderFont = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _decoderFont.Name, _decoderFont.Size, _decoderFont.Style)
                Else
                    EditDecoderFont = String.Empty
                End If
            End Set
        End Property
        Private _decoderFont As Font

        ''' <summary>
        ''' ForceEditor makes the grid use the custom color editor for this row, which is opened
        ''' from the ellipsis button described in the row's comment.
        ''' </summary>
        <Browsable(True), Editor(GetType(VocabularyWF5.Properties.Editors.EditorColor), GetType(System.Drawing.Design.UITypeEditor)), ForceEditor>
        Public Property DecoderColor() As Color
            Get
                Return _decoderColor
            End Get
            Set(ByVal value As Color)
                _decoderColor = value
            End Set
        End Property
        Private _decoderColor As Color = Color.Black

        <Browsable(True), PropertyValueDisplayedAs("Lowercase", "Uppercase")>
        Public Property DecoderCase() As TextCaseEnumeration = TextCaseEnumeration.Uppercase

        ''' <summary>
        ''' The generic converter and the hints editor replace the grid's default enumeration
        ''' display and editing for this row.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(VocabularyWF5.Properties.TypeConverters.ConverterGeneric)),
        Editor(GetType(VocabularyWF5.Properties.Editors.EditorHints), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property DecodingHints() As DecoderHintsEnumeration
            Get
                Return Me._decodingHints
            End Get
            Set(ByVal value As DecoderHintsEnumeration)
                Me._decodingHints = value
            End Set
        End Property
        Private _decodingHints As DecoderHintsEnumeration = DecoderHintsEnumeration.None

        <Browsable(True), PropertyValueDisplayedAs("Lowercase", "Uppercase")>
        Public Property SolutionCase() As TextCaseEnumeration = TextCaseEnumeration.Uppercase

        ''' <summary>
        ''' The grid validator limits input to 0 through 100, matching the range quoted in the row's
        ''' comment. The default is 10.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)>
        Public Property BottomPadding() As Integer = 10

        ''' <summary>
        ''' Adds a "Decoder" sub-category beneath categoryEnum and appends one row per property,
        ''' each bound by name to this instance. Every row's Tag is one of DocumentRefresh,
        ''' ActivityGenerate or ActivityUpdate, and it travels with the row to whatever code handles
        ''' a change. Only propGrid is checked for Nothing.
        ''' </summary>
        Public Sub GetProperties(ByVal propGrid As PropertyGrid, categoryEnum As PropertyEnumerator)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim e As PropertyEnumerator
            Dim decoderEnum As PropertyEnumerator = propGrid.AppendSubCategory(categoryEnum, 1, "Decoder")

            'decoder
            e = Nothing
            e = propGrid.AppendProperty(decoderEnum, 2, "Visible", Me, "Visible", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            e.Property.Value.Look = New PropertyCheckboxLook
            e.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            e.Property.Comment = "Determine whether the decoder is displayed at the top of the worksheet."

            e = propGrid.AppendProperty(decoderEnum, 3, "Decoder Type", Me, "DecoderType", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            e.Property.Value.Look = New PropertyRadioButtonLook
            ' Sets the row height to the number of displayed values, so each radio button gets its
            ' own line: three lines for the three decoder types.
            e.Property.HeightMultiplier = e.Property.Value.GetDisplayedValues.Length
            e.Property.Comment = "Specify the type of decoder."
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate

            ' This row edits the string EditDecoderFont through an edit button, not the Font
            ' object itself. The ButtonEditFont2 id is how the row is identified when the button
            ' is handled.
            e = propGrid.AppendProperty(decoderEnum, PropertyIdEnumeration.ButtonEditFont2, "Decoder Font", Me, "EditDecoderFont", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "The font used to display the decoder letters. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            e = propGrid.AppendProperty(decoderEnum, 1, "Decoder Color", Me, "DecoderColor", "")
            e.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            e.Property.Comment = "The color used to display the decoder letters. Press the ellipsis button to display the color selection dialog."

            e = propGrid.AppendProperty(decoderEnum, 3, "Decoder Case", Me, "DecoderCase", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            e.Property.Value.Look = New PropertyRadioButtonLook
            e.Property.HeightMultiplier = e.Property.Value.GetDisplayedValues.Length
            e.Property.Comment = "Specify the case the decoder key (bottom row) is displayed in."
            e.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            e = propGrid.AppendProperty(decoderEnum, 1, "Decoder Hints", Me, "DecodingHints", "")
            e.Property.Tag = PropertyTagEnumeration.ActivityUpdate
            e.Property.Comment = "Specify how many decoder solution hints to show."

            e = propGrid.AppendProperty(decoderEnum, 3, "Solution Case", Me, "SolutionCase", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            e.Property.Value.Look = New PropertyRadioButtonLook
            e.Property.HeightMultiplier = e.Property.Value.GetDisplayedValues.Length
            e.Property.Comment = "Specify the case the decoder solution (top row) is displayed in."
            e.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            e = propGrid.AppendProperty(decoderEnum, 5, "Bottom Padding", Me, "BottomPadding", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            e.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            e.Property.Comment = "Set the padding between the decoder and the text in hundredths of an inch. Valid values: 0 to 100."

        End Sub

        Public Sub New()
            ' Assigns through the property rather than the field, so EditDecoderFont is filled
            ' from the default document font as soon as the object exists.
            DecoderFont = FontUtilities.AcquireDefaultDocumentFont
        End Sub

        Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
            ' A Nothing writer is passed back unchanged. Otherwise the writer returned by
            ' XmlUtilities replaces it, so callers must use the return value.
            If writer IsNot Nothing Then writer = XmlUtilities.WriteProperties(writer, Me, "Decoder")
            Return writer
        End Function
        Public Sub ReadProperties(ByVal myIterator As XPathNodeIterator)
            ' Reads values back under the same "Decoder" name that WriteProperties uses. A Nothing
            ' iterator leaves every current value in place.
            If myIterator IsNot Nothing Then XmlUtilities.ReadProperties(myIterator, Me, "Decoder")
        End Sub

#Region " Dispose Support "
        Private disposedValue As Boolean
        Protected Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub

#End Region

    End Class
End Namespace
