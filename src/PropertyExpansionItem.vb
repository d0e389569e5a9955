' Holds one node of the expansion tree: a display name, an expanded flag and nested child nodes.
' WritePropertyExpansion emits an Item element with Name, Type and Value attributes and then
' recurses into the children. ReadFromXml walks those attributes by position and recurses into
' child elements, so both methods must keep the same attribute order.
Imports ZallaLor.VocabularyWF5.MyCollections

Public Class PropertyExpansionItem
    Private _displayName As String = String.Empty
    Private _expanded As Boolean
    Private _children As New TCollection(Of PropertyExpansionItem)

    Public Property DisplayName() As String
        Get
            Return _displayName
        End Get
        Set(ByVal value As String)
            _displayName = value
        End Set
    End Property

    Public Property Expanded() As Boolean
        Get
            Return _expanded
        End Get
        Set(ByVal value As Boolean)
            _expanded = value
        End Set
    End Property

    Public ReadOnly Property Children() As TCollection(Of PropertyExpansionItem)
        Get
            Return _children
        End Get
    End Property

    Friend Function WritePropertyExpansion(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        writer.WriteStartElement("Item")
        writer.WriteAttributeString("Name", Me.DisplayName)
        writer.WriteAttributeString("Type", "String")
        ' The Boolean is written as the text True or False, which ReadFromXml converts back.
        writer.WriteAttributeString("Value", Me.Expanded)

        For Each item As PropertyExpansionItem In Me.Children
            writer = item.WritePropertyExpansion(writer)
        Next
        writer.WriteEndElement()
        Return writer
    End Function

    Friend Sub ReadFromXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
        ' Attributes are read by position: the first is Name, then two moves skip Type and land on
        ' Value.
        myIterator.Current.MoveToFirstAttribute()
        Me.DisplayName = myIterator.Current.Value
        myIterator.Current.MoveToNextAttribute()
        myIterator.Current.MoveToNextAttribute()
        ' Text that cannot convert to Boolean is ignored, so Expanded keeps its previous value
        ' (False for a new item).
        Try
            Me.Expanded = myIterator.Current.Value
        Catch ex As InvalidCastException
        End Try
        ' This returns from the attribute to the element so that its child elements can be
        ' selected.
        myIterator.Current.MoveToParent()
        'get any child nodes
        Dim childNodes As System.Xml.XPath.XPathNodeIterator = myIterator.Current.SelectChildren(System.Xml.XPath.XPathNodeType.Element)
        If childNodes.Count > 0 Then
            Do While childNodes.MoveNext
                Dim child As New PropertyExpansionItem
                ' Each child element becomes a nested item that reads its own subtree recursively.
                child.ReadFromXml(childNodes)
                Me.Children.Add(child)
            Loop
        End If

    End Sub

    Function Clone() As Object
        ' Shallow copy: the clone shares the Children collection and its items with the original.
        Dim newCopy As PropertyExpansionItem = DirectCast(Me.MemberwiseClone(), PropertyExpansionItem)
        Return newCopy
    End Function
End Class
