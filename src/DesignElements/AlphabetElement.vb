' A layout element that places an alphabet table in a document column and exposes its script
' choice, font and colors in a property grid. AddToDisplayColumn takes the column width minus
' padding and border on both sides, builds MyAlphabet at that width, wraps it in a DisplayStack
' inside a DisplayElement, and adds the resulting height to the column. The MyFont setter keeps
' the EditMyFont text in step with it. The grid shows that text as an edit-button row, and
' EditItem opens the font dialog when that row's id comes back. Settings are saved and loaded as
' XML in General, Border and Padding groups, in the same order both ways.
Imports System.Drawing.Design
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Structures
Imports System.Xml

Namespace DesignElements
Public Class AlphabetElement
    Inherits DesignElement

#Region " Fields "

#End Region

#Region " Properties "

    ''' <summary>
    ''' Rebuilt by BuildAlphabet from MyFont, MyColor and AlphabetScript each time the element is
    ''' laid out.
    ''' </summary>
    Public Property MyAlphabet() As AlphabetTable

    <System.ComponentModel.Browsable(True)> _
    <VisualHint.SmartPropertyGrid.PropertyValueDisplayedAs(New String() {"Alpabet", "Script"})> _
    Public Property AlphabetScript() As AlphabetScriptEnumeration

    ''' <summary>
    ''' Display text for the font row, set by the MyFont setter as "Name, Size, Style" using the
    ''' invariant culture, so a 12.5-point bold Arial reads "Arial, 12.5, Bold" on any locale.
    ''' </summary>
    Public Property EditMyFont() As String

    Private _myFont As Font
    <System.ComponentModel.Browsable(True)> _
    Public Property MyFont() As Font
        Get
            Return _myFont
        End Get
        Set(ByVal value As Font)
            _myFont = value
            ' A null font clears the text instead of failing on Name.
            If _myFont IsNot Nothing Then
                EditMyFont = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", _myFont.Name, _myFont.Size, _myFont.Style)
            Else
                EditMyFont = String.Empty
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Editor(GetType(Properties.Editors.EditorColor), GetType(UITypeEditor))> _
    <VisualHint.SmartPropertyGrid.ForceEditor()> _
    Public Property MyColor() As Color

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Editor(GetType(Properties.Editors.EditorColor), GetType(UITypeEditor))> _
    <VisualHint.SmartPropertyGrid.ForceEditor()> _
    Public Property MyBackgroundColor() As Color

#End Region

#Region " Methods "

#Region " Properties Grid Fields "

    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If propGrid Is Nothing Then
            Throw New ArgumentNullException("propGrid")
        End If

        Dim propEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = propGrid.AppendRootCategory(1, "Alphabet Options")
        propEnum.Property.Tag = PropertyTagEnumeration.Category
        Dim localEnum2 As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing
        localEnum2 = propGrid.AppendProperty(propEnum, 3, "Alphabet or Script", Me, "AlphabetScript", "")
        localEnum2.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
        localEnum2.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook()
        ' Row height equals the number of displayed values, so each radio option gets its own
        ' line; the two names listed on AlphabetScript make the row twice as tall.
        localEnum2.Property.HeightMultiplier = localEnum2.Property.Value.GetDisplayedValues.Length
        localEnum2.Property.Comment = "Specify the case the decoder key (bottom row) is displayed in."
        localEnum2.Property.Tag = PropertyTagEnumeration.DocumentRefresh

        ' The id ButtonEditFont1 is what EditItem matches to open the font dialog. The row is
        ' bound to the EditMyFont string rather than to the Font itself.
        localEnum2 = propGrid.AppendProperty(propEnum, PropertyIdEnumeration.ButtonEditFont1, "Font", Me, "EditMyFont", "")
        localEnum2.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
        localEnum2.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        localEnum2.Property.Comment = "The font used to display the card items. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

        localEnum2 = propGrid.AppendProperty(propEnum, 1, "Color", Me, "MyColor", "")
        localEnum2.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        localEnum2.Property.Comment = "The color used to display the title text. Press the ellipsis button to display the color selection dialog."

        localEnum2 = propGrid.AppendProperty(propEnum, 1, "Background Color", Me, "MyBackgroundColor", "")
        localEnum2.Property.Tag = PropertyTagEnumeration.DocumentRefresh
        localEnum2.Property.Comment = "The color used to display the background. Press the ellipsis button to display the color selection dialog."

        ' Padding adds its own rows under the same category, after the color rows.
        Padding.GetProperties(propGrid, propEnum, "Padding")
    End Sub

#End Region

    ''' <summary>
    ''' Order matters. MyColor is set to black first and then replaced by the application default.
    ''' MyFont goes through its setter so that EditMyFont is filled. The default font is cloned, so
    ''' this element holds its own Font instance.
    ''' </summary>
    Public Sub New()
        MyAlphabet = New AlphabetTable()
        AlphabetScript = AlphabetScriptEnumeration.Alphabet
        EditMyFont = String.Empty
        MyColor = Color.Black
        MyBackgroundColor = Color.White

        MyFont = CType(FormWorkspace.AppSettings.DefaultTitlesFont.Clone(), Font)
        MyColor = FormWorkspace.AppSettings.DefaultTitlesColor
        ElementName = "AlphabetElement"
        Name = "Alphabet"
        Padding.Left = 10
        Padding.Right = 10
        Padding.Top = 10
        Padding.Bottom = 10
        Border.LineWidth = 1
    End Sub

    Private Sub BuildAlphabet(ByVal columnWidth As Integer)
        MyAlphabet.Build(MyFont, MyColor, columnWidth, AlphabetScript)
    End Sub

    Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
        ' The border is counted on both sides. For example, a column 300 wide with padding 10 and
        ' border 1 gives left=11, right=11, and 278 available for the table.
        Dim left As Integer = Padding.Left + Border.LineWidth
        Dim right As Integer = Padding.Right + Border.LineWidth

        Dim avaliableWidth As Integer = column.Width - left - right
        BuildAlphabet(avaliableWidth)

        Dim displayElement As DisplayElement = Nothing
        Dim displayStack As DisplayStack = Nothing
        Try
            displayElement = New DisplayElement()
            displayElement.DataElementIndex = Index
            displayElement.DataSectionIndex = column.SectionIndex
            displayElement.Width = column.Width
            displayElement.BackgroundColor = MyBackgroundColor
            displayElement.Padding = Padding
            displayElement.Border = Border

            displayStack = New DisplayStack(avaliableWidth, left)

            ' These indices tie the drawn table back to this element and its section.
            MyAlphabet.ElementIndex = Index
            MyAlphabet.SectionIndex = column.SectionIndex
            ' The table is placed at the stack's current left and top before its height is added,
            ' so the table starts at the stack origin.
            MyAlphabet.SetLocationLeft(displayStack.CurrentLeft, displayStack.Width)
            MyAlphabet.SetLocationTop(displayStack.CurrentTop)
            displayStack.MyItems.Add(MyAlphabet)

            ' The table height passes up through stack, element and column. With a 120-high table
            ' and top and bottom padding of 10, the element grows by 120 + 20 = 140, and the
            ' column grows by the element's final height. Border width is not added vertically.
            displayStack.CurrentTop += MyAlphabet.Height
            displayStack.Height += MyAlphabet.Height
            displayElement.Height += displayStack.Height

            displayElement.DisplayStacks.Add(displayStack)

            displayElement.Height += (Padding.Top + Padding.Bottom)
            column.Height += displayElement.Height

            column.Elements.Add(displayElement)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Changes the font only when the Alphabet flag is set and the font is non-null. The passed
    ''' Font is stored without cloning, so it is shared with the caller.
    ''' </summary>
    Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
        If applyChangeTo.Alphabet = True Then
            If newFont IsNot Nothing Then
                MyFont = newFont
            End If
        End If
    End Sub

    Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
        If applyChangeTo.Alphabet = True Then
            ' Comparing with Nothing tests against the default Color, so an empty color leaves
            ' MyColor unchanged.
            If newColor <> Nothing Then
                MyColor = newColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wraps the General, Border and Padding groups in an element named by ElementName in the fixed
    ''' namespace; ReadElement reads the same groups back.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If

        writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Border.WriteProperties(writer)
        writer = Padding.WriteProperties(writer)

        writer.WriteEndElement()

        Return writer
    End Function

    ''' <summary>
    ''' Writes the same groups as WriteElement without a wrapping element, then appends the base
    ''' class options; ReadOptions reads them back in this order.
    ''' </summary>
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If

        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Border.WriteProperties(writer)
        writer = Padding.WriteProperties(writer)
        writer = MyBase.WriteOptions(writer)

        Return writer
    End Function

    ''' <summary>
    ''' A null iterator is ignored, leaving current values in place.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As XPath.XPathNodeIterator)
        If myIterator Is Nothing = False Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Border.ReadProperties(myIterator)
            Padding.ReadProperties(myIterator)
        End If
    End Sub

    Public Overrides Sub ReadOptions(ByVal myIterator As XPath.XPathNodeIterator)
        If myIterator Is Nothing = False Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Border.ReadProperties(myIterator)
            Padding.ReadProperties(myIterator)
            MyBase.ReadOptions(myIterator)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the font dialog is accepted; any other id returns False.
    ''' </summary>
    Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
        Select Case propertyId
            Case PropertyIdEnumeration.ButtonEditFont1
                Return EditFont()
        End Select
        Return False
    End Function

    Private Function EditFont() As Boolean
        Using dlg As New FormFontDialog
            dlg.HideColorOption = True
            dlg.MyFont = Me.MyFont
            If dlg.ShowDialog() = DialogResult.OK Then
                ' The dialog's font is cloned so the element keeps its own copy rather than the
                ' dialog's instance.
                Me.MyFont = CType(dlg.MyFont.Clone(), Font)
                Return True
            End If

            Return False
        End Using
    End Function

    ''' <summary>
    ''' MemberwiseClone shares reference members. Border and Padding are replaced with copies so the
    ''' clone can be edited separately, and MyAlphabet is a new table that is built at layout. MyFont
    ''' remains shared with the original.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim element As AlphabetElement = CType(MemberwiseClone(), AlphabetElement)
        element.Border = CType(Me.Border.Clone(), ZallaLor.VocabularyWF5.Properties.Common.BorderProperties)
        element.Padding = CType(Me.Padding.Clone(), ZallaLor.VocabularyWF5.Properties.Common.PaddingProperties)
        element.MyAlphabet = New AlphabetTable()
        Return element
    End Function

#End Region

End Class
End Namespace
