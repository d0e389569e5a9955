' Holds the settings a DocumentFooter is built from and moves them to and from XML. These cover
' visibility, starting page and padding, plus nested field and rule settings. Writing puts this
' object's values and the nested objects' output inside one DocumentFooter element. Reading takes
' this object's values first, then lets the nested objects read from that element. Clone also
' copies the nested objects, so changes to a copy do not reach the original.
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel

Public Class DocumentFooterProperties
    Implements ICloneable

#Region "Properties"
    Private _visible As Boolean = True
    <Browsable(True)> _
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
        End Set
    End Property

    Private _startPage As Integer = 1
    <Browsable(True)> _
    Public Property StartPage() As Integer
        Get
            Return _startPage
        End Get
        Set(ByVal value As Integer)
            _startPage = value
        End Set
    End Property

    ''' <summary>
    ''' DocumentFooter.Build adds Padding once to the footer's Height.
    ''' </summary>
    Private _padding As Integer = 5
    <Browsable(True)> _
    Public Property Padding() As Integer
        Get
            Return _padding
        End Get
        Set(ByVal value As Integer)
            _padding = value
        End Set
    End Property

    Private _fields As New FieldProperties
    Public Property Fields() As FieldProperties
        Get
            Return _fields
        End Get
        Set(ByVal value As FieldProperties)
            _fields = value
        End Set
    End Property

    Private _line As New LineProperties
    Public Property Line() As LineProperties
        Get
            Return _line
        End Get
        Set(ByVal value As LineProperties)
            _line = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the header settings, the footer starts with preset text in its first field. The other
    ''' two fields keep the defaults from FieldProperties.
    ''' </summary>
    Public Sub New()
        Fields.Field1 = "© 2015 Northwind Learning"
    End Sub

#End Region

#Region "XML Methods"
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter

        ' A Nothing writer is handed back as it came, with nothing written.
        If writer IsNot Nothing Then

            'write the root node
            writer.WriteStartElement("DocumentFooter", "http://www.zallalor.com")

            'write the page properties
            writer = XmlUtilities.WriteProperties(writer, Me, String.Empty)
            ' Fields and Line write while the DocumentFooter element is still open, so their
            ' output becomes its children. That is why WriteEndElement has to come after them.
            writer = Fields.WriteProperties(writer)
            writer = Line.WriteProperties(writer)

            'end the node
            writer.WriteEndElement()

        End If

        Return writer

    End Function

    ''' <summary>
    ''' This object's own values are read through a cloned iterator, so the caller's iterator is not
    ''' moved. The code then selects the DocumentFooter children of the current node and passes that
    ''' position to Fields and Line. The result is always True.
    ''' </summary>
    Friend Function ReadProperties(ByVal myIterator As XPathNodeIterator) As Boolean

        'get the DocumentFooter properties
        XmlUtilities.ReadProperties(myIterator.Clone, Me, "DocumentFooter")

        'get the document location and properties
        Dim myLocations As XPathNodeIterator = myIterator.Current.SelectChildren("DocumentFooter", "http://www.zallalor.com")
        ' MoveNext places the new iterator on the first matching child before it is cloned and
        ' handed to the nested readers.
        myLocations.MoveNext()

        'read sub-objects
        Dim myLocationIterator As XPathNodeIterator = myLocations.Clone
        Fields.ReadProperties(myLocationIterator)  'read in the properties
        Line.ReadProperties(myLocationIterator)  'read in the properties


        Return True  'if we get here, return true

    End Function
#End Region

#Region "Cloning Methods"
    Public Function Clone() As Object Implements ICloneable.Clone

        'clone the lightweight value types
        Dim clonedProperties As DocumentFooterProperties = DirectCast(MemberwiseClone(), DocumentFooterProperties)

        ' MemberwiseClone alone would leave both copies sharing the same Fields and Line objects,
        ' so each is cloned separately.
        clonedProperties.Fields = DirectCast(Fields.Clone, FieldProperties)
        clonedProperties.Line = DirectCast(Line.Clone, LineProperties)

        Return clonedProperties

    End Function
#End Region
End Class
