' Defines a blank vertical gap element whose only setting is its height. The height is shown in a
' property grid and laid out as one LineSpaceItem painted with the column's background color, and
' the element is saved and restored as XML. The constructor zeroes padding and every border side,
' and no padding or border rows are offered. With those settings, the element's height is just its
' item's height. Only the General properties are written and read, with the base class options
' handled last by WriteOptions and ReadOptions.
Option Explicit On
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Structures
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.Items
Imports System.Xml.XPath.XPathNodeIterator
Imports System.Xml

Namespace DesignElements
    Public Class LineSpaceElement
        Inherits DesignElement

        Public Sub New()
            MyBase.ElementName = "LineSpaceElement"
            Name = "Line Space"

            With MyBase.Padding
                .Left = 0
                .Right = 0
                .Top = 0
                .Bottom = 0
            End With

            With MyBase.Border
                .LineWidth = 0
                .Left = False
                .Right = False
                .Top = False
                .Bottom = False
            End With


        End Sub

        Private _height As Integer = 10
        ''' <summary>
        ''' Passed to LineSpaceItem as the gap height. The grid row describes the units as
        ''' hundredths of an inch, and the validator allows 1 to 100 for edits made there.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 100)> _
        Public Property MyHeight() As Integer
            Get
                Return _height
            End Get
            Set(ByVal Value As Integer)
                _height = Value
            End Set
        End Property

        ''' <summary>
        ''' Builds a single-row category; each row is bound by the property name string, so renaming
        ''' MyHeight requires changing "MyHeight" here as well.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim root As PropertyEnumerator = propGrid.AppendRootCategory(1, "Vertical Spacing Options")
            root.Property.Tag = PropertyTagEnumeration.Category

            Dim propEnum As PropertyEnumerator = Nothing
            propEnum = propGrid.AppendProperty(root, 5, "Height", Me, "MyHeight", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Set the height of the line spacing in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range is 1 to 100."

        End Sub

        ''' <summary>
        ''' Unlike the other elements, the item spans the full column width and the stack starts at
        ''' column.Left rather than at the left padding. The stack height is read back from the item
        ''' rather than from MyHeight, so whatever height LineSpaceItem reports is the height used.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)

            Dim columnElement As DisplayElement = Nothing
            Dim elementStack As DisplayStack = Nothing

            Try
                columnElement = New DisplayElement
                columnElement.DataElementIndex = Me.Index
                columnElement.DataSectionIndex = column.SectionIndex
                columnElement.Width = column.Width
                columnElement.Padding = Me.Padding
                columnElement.Border = Me.Border
                elementStack = New DisplayStack(column.Width, column.Left)

                Dim newItem As New LineSpaceItem(MyHeight, column.Width)
                ' The gap is painted with the column's own background color.
                newItem.BackgroundColor = column.BackgroundColor
                newItem.ElementIndex = Me.Index
                newItem.SectionIndex = column.SectionIndex
                newItem.SetLocationLeft(elementStack.CurrentLeft, column.Width)
                newItem.SetLocationTop(elementStack.CurrentTop)

                elementStack.Height = newItem.Height
                elementStack.MyItems.Add(newItem.Clone)
                columnElement.Height += elementStack.Height
                columnElement.DisplayStacks.Add(elementStack)

                ' With the constructor's zero padding and zero border width, only the stack height
                ' remains; for example, an item 10 tall adds exactly 10 to the column height.
                columnElement.Height += Me.Padding.Top + Me.Padding.Bottom + (Me.Border.LineWidth * 2)
                column.Height += columnElement.Height
                column.Elements.Add(columnElement)

            Finally
            End Try

        End Sub

        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
            'This method is stubbed out for the LineSpaceElement
        End Sub

        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
            'This method is stubbed out for the LineSpaceElement
        End Sub

        ''' <summary>
        ''' Writes only the General group inside the element named by ElementName. ReadElement reads
        ''' back only that group.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'WriteElement
            writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

            'Write general
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'End ElementName
            writer.WriteEndElement()

            Return writer

        End Function

        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'Element-properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            writer = MyBase.WriteOptions(writer)

            Return writer

        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                'Element-properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")

            End If
        End Sub

        ''' <summary>
        ''' Reads General and then the base options, in the same order WriteOptions writes them. A
        ''' Nothing iterator leaves the element unchanged.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                'Element-properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                'SectionElementProperties
                MyBase.ReadOptions(myIterator)

            End If
        End Sub

        ''' <summary>
        ''' Relies on MemberwiseClone followed by CloneBase only. Padding and Border are not copied
        ''' separately here, as they are in the other elements.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim clonedElement As LineSpaceElement = Me.MemberwiseClone
            clonedElement = MyBase.CloneBase(clonedElement)
            Return clonedElement
        End Function

        ''' <summary>
        ''' Always returns False, because a line space has nothing to edit in a dialog.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As Enumerations.PropertyIdEnumeration) As Boolean
            Return False
        End Function

    End Class
End Namespace
