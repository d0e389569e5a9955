Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath

Namespace DocData
    ''' <summary>
    ''' Base of everything the user can select in a document: a section or an element. It carries
    ''' the key shown as the options bar title, the position in its collection and the expansion
    ''' state of the property grid, and defines the grid, XML and cloning members the document
    ''' calls on whatever is selected.
    ''' </summary>
    Public MustInherit Class DocObject
        Implements ICloneable

#Region " Properties "

        Private _key As String = String.Empty
        ''' <summary>
        ''' Name shown as the options bar title and compared to tell selections apart
        ''' ("Section 1", or the element key made from its name).
        ''' </summary>
        <Browsable(False)> _
        Public Property Key() As String
            Get
                Return _key
            End Get
            Set(ByVal value As String)
                _key = value
            End Set
        End Property

        Private _index As Integer
        ''' <summary>
        ''' Position in the owning collection; the collections keep it equal to the position.
        ''' </summary>
        <Browsable(False)> _
        Public Property Index() As Integer
            Get
                Return _index
            End Get
            Set(ByVal value As Integer)
                _index = value
            End Set
        End Property

        Private _objectType As ObjectTypeEnumeration
        <Browsable(False)> _
        Public Property ObjectType() As ObjectTypeEnumeration
            Get
                Return _objectType
            End Get
            Set(ByVal value As ObjectTypeEnumeration)
                _objectType = value
            End Set
        End Property

        Private _elementPropertyExpansion As New PropertyExpansion
        ''' <summary>
        ''' Which grid rows were expanded when this object was last shown; the grid saves it when
        ''' another object is loaded and applies it when this one comes back.
        ''' </summary>
        <Browsable(False)> _
        Public Property ElementPropertyExpansion() As PropertyExpansion
            Get
                Return _elementPropertyExpansion
            End Get
            Set(ByVal value As PropertyExpansion)
                _elementPropertyExpansion = value
            End Set
        End Property

#End Region

#Region " Property Grid "

        ''' <summary>
        ''' Fills the grid with the rows of this object. The base adds nothing.
        ''' </summary>
        Friend Overridable Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        End Sub

#End Region

#Region " XML "

        ''' <summary>
        ''' Writes the object's data into a document. The base writes nothing.
        ''' </summary>
        Friend Overridable Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return writer
        End Function

        ''' <summary>
        ''' Reads what WriteElement wrote. The base reads nothing.
        ''' </summary>
        Public Overridable Sub ReadElement(ByVal myIterator As XPathNodeIterator)
        End Sub

        ''' <summary>
        ''' Options files (the saved defaults of an element or section) end with the grid
        ''' expansion, so a new object opens its grid as it was when the options were saved.
        ''' </summary>
        Public Overridable Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            If ElementPropertyExpansion IsNot Nothing Then
                writer = ElementPropertyExpansion.WriteProperties(writer, "PropertyExpansion")
            End If
            Return writer
        End Function

        ''' <summary>
        ''' Reads the grid expansion written by WriteOptions. The iterator's current node must be
        ''' the node that holds the options (the Options node or an element node).
        ''' </summary>
        Public Overridable Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            If myIterator Is Nothing Then Return
            Dim expansion As New PropertyExpansion
            expansion.ReadProperties(myIterator.Clone)
            ' An options file without expansion leaves the current state.
            If expansion.Children.Count > 0 Then
                ElementPropertyExpansion = expansion
            End If
        End Sub

#End Region

#Region " Cloning "

        ''' <summary>
        ''' Memberwise copy with its own expansion state. Subclasses replace the other reference
        ''' members they own.
        ''' </summary>
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Dim copy As DocObject = DirectCast(MemberwiseClone(), DocObject)
            If ElementPropertyExpansion IsNot Nothing Then
                copy.ElementPropertyExpansion = DirectCast(ElementPropertyExpansion.Clone, PropertyExpansion)
            End If
            Return copy
        End Function

#End Region

    End Class
End Namespace
