Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Properties.Common
Imports ZallaLor.VocabularyWF5.Properties.Editors

Namespace DocData
    ''' <summary>
    ''' A band of the document that holds elements one below the other. Its background, border,
    ''' padding and page break option frame everything it holds.
    ''' </summary>
    Public MustInherit Class Section
        Inherits DocObject

#Region " Properties "

        Private _dataElements As ElementCollection
        ''' <summary>
        ''' The elements of the section in page order; each element's Index is its position.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property DataElements() As ElementCollection
            Get
                Return _dataElements
            End Get
        End Property

        Private _activeDataElementIndex As Integer
        <Browsable(False)> _
        Public Property ActiveDataElementIndex() As Integer
            Get
                Return _activeDataElementIndex
            End Get
            Set(ByVal value As Integer)
                _activeDataElementIndex = value
            End Set
        End Property

        Private _padding As New PaddingProperties
        <Browsable(False)> _
        Public Property Padding() As PaddingProperties
            Get
                Return _padding
            End Get
            Set(ByVal value As PaddingProperties)
                _padding = value
            End Set
        End Property

        Private _border As New BorderProperties
        <Browsable(False)> _
        Public Property Border() As BorderProperties
            Get
                Return _border
            End Get
            Set(ByVal value As BorderProperties)
                _border = value
            End Set
        End Property

        Private _columnSpacing As Integer = 16
        ''' <summary>
        ''' Gap between the columns of a multi-column section, in 100ths of an inch.
        ''' </summary>
        <Browsable(True)> _
        Public Property ColumnSpacing() As Integer
            Get
                Return _columnSpacing
            End Get
            Set(ByVal value As Integer)
                _columnSpacing = value
            End Set
        End Property

        Private _backgroundColor As Color = Color.White
        <Browsable(True), Editor(GetType(EditorColor), GetType(UITypeEditor)), ForceEditor()> _
        Public Property BackgroundColor() As Color
            Get
                Return _backgroundColor
            End Get
            Set(ByVal value As Color)
                _backgroundColor = value
            End Set
        End Property

        Private _beginOnNewPage As Boolean
        ''' <summary>
        ''' When set, the section starts at the top of a new page.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("", "")> _
        Public Property BeginOnNewPage() As Boolean
            Get
                Return _beginOnNewPage
            End Get
            Set(ByVal value As Boolean)
                _beginOnNewPage = value
            End Set
        End Property

#End Region

#Region " Constructors "

        Protected Sub New()
            ObjectType = ObjectTypeEnumeration.Section
            _dataElements = New ElementCollection(Me)
            ' A section has no border by default.
            Border.LineWidth = 0
            Border.Left = False
            Border.Right = False
            Border.Top = False
            Border.Bottom = False
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' The element at ActiveDataElementIndex, or Nothing when the section is empty or the
        ''' index is out of range.
        ''' </summary>
        Public Function AcquireActiveElement() As Element
            If DataElements.Count = 0 Then Return Nothing
            If ActiveDataElementIndex < 0 OrElse ActiveDataElementIndex >= DataElements.Count Then Return Nothing
            Return DataElements(ActiveDataElementIndex)
        End Function

        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim root As PropertyEnumerator = propGrid.AppendRootCategory(1, "Section Options")
            root.Property.Tag = PropertyTagEnumeration.Category

            Dim propEnum As PropertyEnumerator = Nothing
            propEnum = propGrid.AppendProperty(root, 1, "Background Color", Me, "BackgroundColor", "")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "The color used to display the background of the section. Press the ellipsis button to display the color selection dialog."

            propEnum = propGrid.AppendProperty(root, 2, "Begin On New Page", Me, "BeginOnNewPage", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            propEnum.Property.Value.Look = New PropertyCheckboxLook
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine whether the section starts at the top of a new page."

            Border.GetProperties(propGrid, root, "Border")
            Padding.GetProperties(propGrid, root, "Padding")
        End Sub

#End Region

#Region " XML "

        ''' <summary>
        ''' Writes the section's settings, then its elements inside an Elements node. Open reads
        ''' the settings from the section node and the elements from its Elements node.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement("Section", "http://www.zallalor.com")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = Border.WriteProperties(writer)
            writer = Padding.WriteProperties(writer)

            writer.WriteStartElement("Elements", "http://www.zallalor.com")
            For Each dataElement As Element In DataElements
                writer = dataElement.WriteElement(writer)
            Next
            writer.WriteEndElement() 'Elements

            writer.WriteEndElement() 'Section

            Return writer
        End Function

        ''' <summary>
        ''' Reads the settings WriteElement wrote. The iterator is left where it is, because the
        ''' caller reads the Elements node through it afterwards.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Return
            ' The section's own groups come before its Elements node, so they are the first
            ' matches below the section node.
            XmlUtilities.ReadProperties(myIterator.Clone, Me, "General")
            Border.ReadProperties(myIterator.Clone)
            Padding.ReadProperties(myIterator.Clone)
        End Sub

        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = Border.WriteProperties(writer)
            writer = Padding.WriteProperties(writer)
            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function

        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator.Clone, Me, "General")
            Border.ReadProperties(myIterator.Clone)
            Padding.ReadProperties(myIterator.Clone)
            MyBase.ReadOptions(myIterator)
        End Sub

#End Region

#Region " Cloning "

        ''' <summary>
        ''' Deep copy: settings and every element are copied, so changing the copy leaves this
        ''' section untouched.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim copy As Section = DirectCast(MyBase.Clone(), Section)
            copy._padding = DirectCast(Padding.Clone, PaddingProperties)
            copy._border = DirectCast(Border.Clone, BorderProperties)
            copy._dataElements = New ElementCollection(copy)
            For Each dataElement As Element In DataElements
                copy._dataElements.Add(DirectCast(dataElement.Clone, Element))
            Next
            Return copy
        End Function

#End Region

    End Class

    ''' <summary>
    ''' A section whose elements fill the whole width, one below the other.
    ''' </summary>
    Public Class OneColumnSection
        Inherits Section

        Public Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace
