' Models a puzzle grid as columns and rows that each hold a list of cells, and holds the decoder
' display settings that are edited in a property grid and saved to XML. Each cell carries its grid
' position, pixel bounds, text, formatting and a label collection. The three Clone methods copy an
' object member by member, then replace its owned collection with the result of that collection's
' own Clone. DecoderProperties sets its default font in the constructor through the DecoderFont
' setter, which also fills the font text shown in the grid. GetProperties registers every setting
' under a "Decoder" sub-category, and WriteProperties and ReadProperties pass the object to
' XmlUtilities under the element name "Decoder".
Imports System.Xml, System.Xml.XPath

Namespace Wordlists
    ''' <summary>
    ''' A vertical strip of the grid: its cells plus the strip's Height and its Left/Top position.
    ''' </summary>
    Public Class CrosswordColumn
        Implements ICloneable
        'Hierarchical Collection
        Private _cells As New MyCollections.TCollection(Of CrosswordCell)
        Public ReadOnly Property Cells() As MyCollections.TCollection(Of CrosswordCell)
            Get
                Return _cells
            End Get
        End Property
        'Properties
        Public Property Height() As Integer
        Public Property Left() As Integer
        Public Property Top() As Integer
        ''' <summary>
        ''' MemberwiseClone copies Height, Left and Top by value but copies only the reference to
        ''' _cells. Reassigning _cells to the collection's Clone result stops the copy and the
        ''' original from pointing at the same collection object, so adding a cell to one does not
        ''' change the other.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim newObj As CrosswordColumn = DirectCast(Me.MemberwiseClone, CrosswordColumn)
            newObj._cells = DirectCast(Me.Cells.Clone, MyCollections.TCollection(Of CrosswordCell))
            Return newObj
        End Function
    End Class
    ''' <summary>
    ''' A horizontal strip of the grid: its cells plus Width, Height and Left/Top position. It has
    ''' the same layout as CrosswordColumn, with one more dimension.
    ''' </summary>
    Public Class CrosswordRow
        Implements ICloneable
        'Hierarchical Collection
        Private _cells As New MyCollections.TCollection(Of CrosswordCell)
        Public ReadOnly Property Cells() As MyCollections.TCollection(Of CrosswordCell)
            Get
                Return _cells
            End Get
        End Property
        'Properties
        Public Property Width() As Integer
        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Property Height() As Integer
        ''' <summary>
        ''' Same two-step copy as CrosswordColumn.Clone: first a shallow copy of the whole object,
        ''' then _cells is swapped for the collection's own Clone result.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim newObj As CrosswordRow = DirectCast(Me.MemberwiseClone, CrosswordRow)
            newObj._cells = DirectCast(Me.Cells.Clone, MyCollections.TCollection(Of CrosswordCell))
            Return newObj
        End Function
    End Class
    ''' <summary>
    ''' One grid square: its indexes, pixel bounds, text and colours, key flag and free-form tag.
    ''' Text and Tag start as empty strings, while Font and Direction start as Nothing.
    ''' </summary>
    Public Class CrosswordCell
        Implements ICloneable
        'Properties
        Public Property Index() As Integer
        ' '' ''Cell Index (1 based)
        Public Property BaseIndex() As Integer
        ' '' ''Character Index
        Private _labels As New Components.XLabelCollection
        Public ReadOnly Property Labels() As Components.XLabelCollection
            'Text Labels in the Cell
            Get
                Return _labels
            End Get
        End Property
        Public Property ColumnIndex() As Integer
        ' '' ''Cell Column Index (1 based)
        Public Property RowIndex() As Integer
        ' '' ''Cell Row Index (1 based)
        Public Property Width() As Integer
        ' '' ''Cell Boundaries
        Public Property Height() As Integer
        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Property Text() As String = String.Empty
        ' '' ''Cell Text Format
        Public Property Font() As Font
        Public Property Color() As Color
        Public Property KeyColor() As Color
        ' '' ''Cell Text Options
        Public Property IsKey() As Boolean
        ' '' ''Cell Text Meta Data
        Public Property Tag() As String = String.Empty
        Public Property Direction() As String
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Sets only the column and row; every other property keeps its default of zero, Nothing,
        ''' an empty string or an empty colour.
        ''' </summary>
        Public Sub New(ByVal columnIndex As Integer, ByVal rowIndex As Integer)
            MyBase.New()
            Me.ColumnIndex = columnIndex
            Me.RowIndex = rowIndex
        End Sub
        ''' <summary>
        ''' The shallow copy shares the same Font object reference as the original; only _labels is
        ''' replaced, with the result of the label collection's Clone.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim newObj As CrosswordCell = DirectCast(Me.MemberwiseClone, CrosswordCell)
            newObj._labels = DirectCast(Me.Labels.Clone, Components.XLabelCollection)
            Return newObj
        End Function
    End Class
    ''' <summary>
    ''' Pairs two strings per decoder entry; nothing in this class links or checks the two values.
    ''' </summary>
    Public Class DecoderItem '' ''describes an actual letter in the decoder
        Public Property DScript() As String
        Public Property DKey() As String
    End Class
    ''' <summary>
    ''' Decoder settings bound to a VisualHint SmartPropertyGrid. The defaults are visible,
    ''' "Alphabetic" type, black colour, uppercase for both rows and no hints.
    ''' </summary>
    Public Class DecoderProperties

        Private _visible As Boolean = True
        Private _decoderType As String = "Alphabetic"
        ''' <summary>
        ''' Text form of DecoderFont, which the grid edits through an edit-button row. The
        ''' DecoderFont setter keeps it in step, but setting this string does not change
        ''' DecoderFont.
        ''' </summary>
        Private _editDecoderFont As String = String.Empty
        Private _decoderFont As Font
        Private _decoderColor As Color = Color.Black
        Private _decoderCase As Enumerations.TextCaseEnumeration = Enumerations.TextCaseEnumeration.Uppercase
        Private _decodingHints As Enumerations.DecoderHintsEnumeration = Enumerations.DecoderHintsEnumeration.None
        Private _solutionCase As Enumerations.TextCaseEnumeration = Enumerations.TextCaseEnumeration.Uppercase
        ''' <summary>
        ''' Measured in hundredths of an inch, as the grid comment states, so 10 is 0.1 inch.
        ''' </summary>
        Private _bottomPadding As Integer = 10

        <ComponentModel.Browsable(True), VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs("", "")> _
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
            End Set
        End Property

        <ComponentModel.Browsable(True), _
        ComponentModel.TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric)), _
        ComponentModel.Editor(GetType(Properties.Editors.EditorDecoderType), GetType(Drawing.Design.UITypeEditor))> _
        Public Property DecoderType() As String
            Get
                Return _decoderType
            End Get
            Set(ByVal value As String)
                _decoderType = value
            End Set
        End Property
        Public Property EditDecoderFont() As String
            Get
                Return _editDecoderFont
            End Get
            Set(ByVal value As String)
                _editDecoderFont = value
            End Set
        End Property
        <ComponentModel.Browsable(True)> _
        Public Property DecoderFont() As Font
            Get
                Return _decoderFont
            End Get
            Set(ByVal value As Font)
                _decoderFont = value
                If Not _decoderFont Is Nothing Then
                    EditDecoderFont = _decoderFont.Name & ", " & _decoderFont.Size & ", " & _decoderFont.Style.ToString
                Else
                    EditDecoderFont = String.Empty
                End If
            End Set
        End Property
        <ComponentModel.Browsable(True), _
        ComponentModel.Editor(GetType(Properties.Editors.EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        VisualHint.SmartPropertyGrid.ForceEditor()> _
        Public Property DecoderColor() As Color
            Get
                Return _decoderColor
            End Get
            Set(ByVal value As Color)
                _decoderColor = value
            End Set
        End Property
        <ComponentModel.Browsable(True), _
        VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs("Lowercase", "Uppercase")> _
        Public Property DecoderCase() As Enumerations.TextCaseEnumeration
            Get
                Return _decoderCase
            End Get
            Set(ByVal value As Enumerations.TextCaseEnumeration)
                _decoderCase = value
            End Set
        End Property
        <ComponentModel.Browsable(True), _
        ComponentModel.TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric)), _
        ComponentModel.Editor(GetType(Properties.Editors.EditorHints), GetType(Drawing.Design.UITypeEditor))> _
        Public Property DecodingHints() As Enumerations.DecoderHintsEnumeration
            Get
                Return _decodingHints
            End Get
            Set(ByVal value As Enumerations.DecoderHintsEnumeration)
                _decodingHints = value
            End Set
        End Property
        <ComponentModel.Browsable(True), _
        VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs("Lowercase", "Uppercase")> _
        Public Property SolutionCase() As Enumerations.TextCaseEnumeration
            Get
                Return _solutionCase
            End Get
            Set(ByVal value As Enumerations.TextCaseEnumeration)
                _solutionCase = value
            End Set
        End Property
        <ComponentModel.Browsable(True), _
        VisualHint.SmartPropertyGrid.PropertyValidator(GetType(VisualHint.SmartPropertyGrid.PropertyValidatorMinMax), 0, 100)> _
        Public Property BottomPadding() As Integer
            Get
                Return _bottomPadding
            End Get
            Set(ByVal value As Integer)
                _bottomPadding = value
            End Set
        End Property

        ''' <summary>
        ''' Adds a "Decoder" sub-category under categoryEnum and binds each row to a property of Me
        ''' by name, so renaming a property breaks its row. Each Tag records which kind of action a
        ''' change to that row calls for: a document refresh, an activity regeneration or an
        ''' activity update.
        ''' </summary>
        Public Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, _
                                 ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator)
            ' Only propGrid is checked; categoryEnum goes straight to AppendSubCategory.
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim decoderEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
            Dim propEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
            decoderEnum = propGrid.AppendSubCategory(categoryEnum, 1, "Decoder")


            propEnum = propGrid.AppendProperty(decoderEnum, 2, "Visible", Me, "Visible", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine whether the decoder is displayed at the top of the activity."


            propEnum = propGrid.AppendProperty(decoderEnum, 1, "Decoder Type", Me, "DecoderType", "")
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Specify the type of decoder."


            ' Binds to the EditDecoderFont string rather than the Font object. It uses a named id
            ' from PropertyIdEnumeration where the other rows use literal numbers.
            propEnum = propGrid.AppendProperty(decoderEnum, Enumerations.PropertyIdEnumeration.ButtonEditFont2, "Decoder Font", Me, "EditDecoderFont", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = _
                "The font used to display the decoder letters. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            propEnum = propGrid.AppendProperty(decoderEnum, 1, "Decoder Color", Me, "DecoderColor", "")
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = _
                "The color used to display the decoder letters. Press the ellipsis button to display the color selection dialog."

            propEnum = propGrid.AppendProperty(decoderEnum, 3, "Decoder Case", Me, "DecoderCase", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
            ' Gives each radio option its own line: with the two displayed values Lowercase and
            ' Uppercase, the row is two lines tall.
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues().Length
            propEnum.Property.Comment = "Specify the case the decoder key (bottom row) is displayed in."
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh


            propEnum = propGrid.AppendProperty(decoderEnum, 1, "Decoder Hints", Me, "DecodingHints", "")
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.ActivityUpdate
            propEnum.Property.Comment = "Specify how many decoder solution hints to show."

            propEnum = propGrid.AppendProperty(decoderEnum, 3, "Solution Case", Me, "SolutionCase", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues().Length
            propEnum.Property.Comment = "Specify the case the decoder solution (top row) is displayed in."
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh


            propEnum = propGrid.AppendProperty(decoderEnum, 5, "Bottom Padding", Me, "BottomPadding", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = _
                "Set the padding between the decoder and the text in hundredths of an inch. Valid values: 0 to 100."

        End Sub
        ''' <summary>
        ''' Assigns through the property rather than the field, so EditDecoderFont is filled in
        ''' together with the font.
        ''' </summary>
        Public Sub New()
            DecoderFont = FontUtilities.AcquireDefaultDocumentFont
        End Sub
        ''' <summary>
        ''' Returns the same writer unchanged when it is Nothing; otherwise returns whatever
        ''' XmlUtilities.WriteProperties gives back.
        ''' </summary>
        Public Function WriteProperties(ByVal writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If Not writer Is Nothing Then
                writer = XmlUtilities.WriteProperties(writer, Me, "Decoder")
            End If
            Return writer
        End Function
        ''' <summary>
        ''' The DecoderType mapping below runs even when the iterator is Nothing, so it also
        ''' normalises the current value.
        ''' </summary>
        Public Sub ReadProperties(ByVal myIterator As Xml.XPath.XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "Decoder")
            End If

            ' A stored type of "0" to "5" is read back as "Alphabetic". For example, "3" becomes
            ' "Alphabetic", while "7" or any named type is kept as it is.
            Select Case Me.DecoderType
                Case "0", "1", "2", "3", "4", "5"
                    Me.DecoderType = "Alphabetic"
                Case Else
                    'leave what's been specified
            End Select

        End Sub

        ' To detect redundant calls
        Private disposedValue As Boolean = False

        Protected Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            ' The flag is set on every call, whether or not this is the first one; neither branch
            ' above does any other work.
            Me.disposedValue = True
        End Sub

    End Class
End Namespace
