' Serialises a tree of PropertyExpansionItem nodes to XML and rebuilds it from XML.
' WriteProperties opens one wrapper element in the zallalor namespace and lets each top-level item
' write itself and its descendants recursively. ReadProperties finds that wrapper by name and
' hands each child element to a new item, which reads its own subtree.
Imports ZallaLor.VocabularyWF5.MyCollections

Public Class PropertyExpansion
    Private _children As New TCollection(Of PropertyExpansionItem)

    Public ReadOnly Property Children() As TCollection(Of PropertyExpansionItem)
        Get
            Return _children
        End Get
    End Property

    ''' <summary>
    ''' The prefix argument becomes the wrapper's local name, and ReadProperties only finds a
    ''' wrapper named PropertyExpansion.
    ''' </summary>
    Friend Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter, ByVal prefix As String) As System.Xml.XmlTextWriter
        writer.WriteStartElement(prefix, "http://www.zallalor.com")
        'write _children
        For Each item As PropertyExpansionItem In Children
            writer = item.WritePropertyExpansion(writer)
        Next
        writer.WriteEndElement()
        Return writer
    End Function

    Friend Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
        ' Passing True lets the current node itself match; only the first match is read.
        Dim node As System.Xml.XPath.XPathNodeIterator = myIterator.Current.SelectDescendants("PropertyExpansion", "http://www.zallalor.com", True)
        node.MoveNext()
        If node.Count = 0 Then Return 'no properties, nothing to do
        'only one case
        'get any child nodes
        Dim childNodes As System.Xml.XPath.XPathNodeIterator = node.Current.SelectChildren(System.Xml.XPath.XPathNodeType.Element)
        If childNodes.Count > 0 Then
            Do While childNodes.MoveNext
                Dim child As New PropertyExpansionItem
                child.ReadFromXml(childNodes)
                ' Items are appended without clearing, so reading twice into one instance
                ' duplicates them.
                Children.Add(child)
            Loop
        End If
    End Sub

    Function Clone() As Object
        ' MemberwiseClone is shallow, so the copy shares the same Children collection.
        Dim newCopy As PropertyExpansion = DirectCast(Me.MemberwiseClone(), PropertyExpansion)
        Return newCopy
    End Function
End Class
