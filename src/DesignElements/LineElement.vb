' Defines a horizontal divider line element with a color and a thickness. Both are edited through
' a property grid, laid out as one LineItem in a display column, and saved and restored as XML.
' The constructor turns off every border side and sets 5 units of top and bottom padding. Border
' is neither shown in the grid nor written, so only padding surrounds the line. Writing and
' reading handle the General properties and then Padding, and WriteOptions and ReadOptions add the
' base class options last.
Option Explicit On
Imports System.Drawing.Design
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.Items
Imports System.Xml.XPath.XPathNodeIterator
Imports System.Xml
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Properties.Common

Namespace DesignElements
    Public Class LineElement
        Inherits DesignElement

        Public Sub New()
            MyBase.ElementName = "LineElement"
            Name = "Divider Line"

            With MyBase.Padding
                .Left = 0
                .Right = 0
                .Top = 5
                .Bottom = 5
            End With

            With MyBase.Border
                .LineWidth = 0
                .Left = False
                .Right = False
                .Top = False
                .Bottom = False
            End With

        End Sub

        'GENERAL PROPERTIES
        'MyColor Property

        Private _myColor As Color = Color.Black

        ''' <summary>
        ''' Color of the drawn line, handed to LineItem in AddToDisplayColumn. The attributes attach
        ''' a custom color editor of type EditorColor to this property.
        ''' </summary>
        <Browsable(True), _
     EditorAttribute(GetType(EditorColor), GetType(UITypeEditor)), _
     ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal Value As Color)
                _myColor = Value
            End Set
        End Property

        'LineWidth Property
        '-------------------------------------------------
        Private _lineWidth As Integer = 1
        ''' <summary>
        ''' LineWidth starts at 1, the lowest valid value. The 1 to 10 range is applied only by
        ''' the grid validator. The value sets both the drawn thickness and the stack height.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)> _
        Public Property LineWidth() As Integer
            Get
                Return _lineWidth
            End Get
            Set(ByVal Value As Integer)
                _lineWidth = Value
            End Set
        End Property

        ''' <summary>
        ''' Adds a "Line Options" category with rows bound by property name to MyColor and
        ''' LineWidth, followed by the padding rows. No border rows are offered, which matches the
        ''' constructor turning every border side off.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim root As PropertyEnumerator = propGrid.AppendRootCategory(1, "Line Options")
            root.Property.Tag = PropertyTagEnumeration.Category

            Dim propEnum As PropertyEnumerator = Nothing
            propEnum = propGrid.AppendProperty(root, 1, "Color", Me, "MyColor", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The color used to display the line. Press the ellipsis button to display the color selection dialog."

            propEnum = propGrid.AppendProperty(root, 4, "Line Width", Me, "LineWidth", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine the width of the line. Valid range: 1 to 10."

            Padding.GetProperties(propGrid, root, "Padding")

        End Sub

        ''' <summary>
        ''' Builds one DisplayElement whose single stack is exactly LineWidth tall. The line spans
        ''' the column width less left and right padding. Unlike ImageElement, no border width is
        ''' added to the height. For example, LineWidth 2 with the default padding of 5 and 5 adds 2
        ''' + 5 + 5 = 12 to the column height.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)

            Dim leftPadding As Integer = Me.Padding.Left
            Dim rightPadding As Integer = Me.Padding.Right
            Dim width As Integer = column.Width - leftPadding - rightPadding
            Dim columnElement As DisplayElement = Nothing
            Dim elementStack As DisplayStack = Nothing

            Try
                columnElement = New DisplayElement
                columnElement.DataElementIndex = Me.Index
                columnElement.DataSectionIndex = column.SectionIndex
                columnElement.Width = column.Width
                columnElement.Padding = Me.Padding
                columnElement.Border = Me.Border
                elementStack = New DisplayStack(column.Width, leftPadding)

                ' The same LineWidth value is both the line's thickness here and the stack height
                ' below, so a thicker line also pushes later elements down.
                Dim newItem As LineItem = New LineItem(MyColor, width, LineWidth)
                newItem.ElementIndex = Me.Index
                newItem.SectionIndex = column.SectionIndex
                newItem.SetLocationLeft(elementStack.CurrentLeft, width)
                newItem.SetLocationTop(elementStack.CurrentTop)

                elementStack.Height = LineWidth
                elementStack.MyItems.Add(newItem.Clone)
                columnElement.Height += elementStack.Height
                columnElement.DisplayStacks.Add(elementStack)

                columnElement.Height += Me.Padding.Top + Me.Padding.Bottom
                column.Height += columnElement.Height
                column.Elements.Add(columnElement)


            Finally
            End Try

        End Sub

        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newFont As System.Drawing.Font)
            'To satisfy the compiler, the body of this method is empty.
        End Sub

        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newColor As System.Drawing.Color)
            'To satisfy the compiler, the body of this method is empty.
        End Sub

        ''' <summary>
        ''' Writes General, then Padding, inside an element named by ElementName. ReadElement reads
        ''' the same two groups in the same order, so any new group has to be added to both methods.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'WriteElement
            writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

            'Write general
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'Write padding
            writer = Me.Padding.WriteProperties(writer)

            'End ElementName
            writer.WriteEndElement()

            Return writer

        End Function

        ''' <summary>
        ''' Appends the base class options after the element's own groups; ReadOptions reads them
        ''' back last.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'Element-properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'PaddingProperties
            writer = Me.Padding.WriteProperties(writer)

            writer = MyBase.WriteOptions(writer)

            Return writer

        End Function

        ''' <summary>
        ''' Unlike ReadOptions, this does not read the base options. A Nothing iterator changes
        ''' nothing.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                'Element-properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                'PaddingProperties
                Me.Padding.ReadProperties(myIterator)
            End If
        End Sub

        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                'Element-properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                'PaddingProperties
                Me.Padding.ReadProperties(myIterator)

                'SectionElementProperties
                MyBase.ReadOptions(myIterator)

            End If
        End Sub

        ''' <summary>
        ''' Padding gets its own copy because MemberwiseClone would otherwise share it with the
        ''' source. Border is not recloned here.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim clonedElement As LineElement = Me.MemberwiseClone
            clonedElement.Padding = Me.Padding.Clone
            clonedElement = MyBase.CloneBase(clonedElement)
            Return clonedElement
        End Function

        ''' <summary>
        ''' Always returns False, because no dialog edits a line.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            Return False
        End Function

    End Class
End Namespace
