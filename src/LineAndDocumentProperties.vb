' Stores line styling and document-wide settings, saves them to XML and loads them back through
' XmlUtilities under named sections ("Line", "General"), and copies them with Clone.
' MyDocumentProperties writes its own "General" section, then hands the same writer to its header,
' footer, background and numbering objects in a fixed order. It reads them back in the same order
' from a single iterator.
Imports System.Drawing
Imports System.Xml.XPath
Imports System.ComponentModel

Public Class LineProperties
    Implements ICloneable


    'Line
    Dim _visible As Boolean = True
    Private _myColor As Color = Color.Black
    Private _lineWidth As Integer = 1
    Private _linePadding As Integer = 2

    <Browsable(True)> _
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
        End Set
    End Property




    <Browsable(True)> _
    Public Property MyColor() As Color
        Get
            Return _myColor
        End Get
        Set(ByVal value As Color)
            _myColor = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property LineWidth() As Integer
        Get
            Return _lineWidth
        End Get
        Set(ByVal value As Integer)
            _lineWidth = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property LinePadding() As Integer
        Get
            Return _linePadding
        End Get
        Set(ByVal value As Integer)
            _linePadding = value
        End Set
    End Property

    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        ' A Nothing writer is returned unchanged, so a chain of writes passes Nothing along
        ' instead of failing here.
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "Line")

        End If
        Return writer
    End Function

    ''' <summary>
    ''' Returns True on every call, whatever the read found. The section name "Line" must match the
    ''' one WriteProperties uses.
    ''' </summary>
    Public Function ReadProperties(ByVal myIterator As XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(myIterator, Me, "Line")
        Return True
    End Function
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' A shallow copy is enough because every field is a Boolean, Integer or Color value, so
        ' the clone shares no mutable state with the original.
        Dim _life As LineProperties = CType(Me.MemberwiseClone(), LineProperties)
        Return _life
    End Function

End Class


Public Class MyDocumentProperties
    Implements ICloneable

    'General Properties 
    Private _myKeyColor As Color = Color.Red


    ''' <summary>
    ''' The nested settings objects are created with the object, so the read, write and clone chains
    ''' can call into them straight away.
    ''' </summary>
    Private _numbering As New NumberingProperties

    Private _header As New DocumentHeaderProperties
    Private _footer As New DocumentFooterProperties
    Private _myBackground As New BackgroundProperties


    <Browsable(True)> _
    Public Property MyKeyColor() As Color
        Get
            Return _myKeyColor
        End Get
        Set(ByVal value As Color)
            _myKeyColor = value
        End Set
    End Property
    Public Property Numbering() As NumberingProperties
        Get
            Return _numbering
        End Get
        Set(ByVal value As NumberingProperties)
            _numbering = value
        End Set
    End Property

    Public Property Header() As DocumentHeaderProperties
        Get
            Return _header
        End Get
        Set(ByVal value As DocumentHeaderProperties)
            _header = value
        End Set
    End Property


    Public Property Footer() As DocumentFooterProperties
        Get
            Return _footer
        End Get
        Set(ByVal value As DocumentFooterProperties)
            _footer = value
        End Set
    End Property
    Public Property MyBackground() As BackgroundProperties
        Get
            Return _myBackground
        End Get
        Set(ByVal value As BackgroundProperties)
            _myBackground = value
        End Set
    End Property

    Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter

        ' Each call receives the writer returned by the one before. The output order is General,
        ' header, footer, background, then numbering. Unlike LineProperties, there is no Nothing
        ' check at this level.
        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Header.WriteProperties(writer)
        writer = Footer.WriteProperties(writer)
        writer = MyBackground.WriteProperties(writer)

        writer = Numbering.WriteProperties(writer)

        Return writer
    End Function

    Public Sub ReadProperties(ByVal myIterator As XPathNodeIterator)
        ' A Nothing iterator makes loading a no-op. Otherwise every nested object reads from the
        ' same iterator and looks up its own section.
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Header.ReadProperties(myIterator)
            Footer.ReadProperties(myIterator)
            MyBackground.ReadProperties(myIterator)
            Numbering.ReadProperties(myIterator)
        End If
    End Sub

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone copies only references to the four nested objects. The lines below
        ' replace them with their own clones; without that, editing the copy's header, footer,
        ' background or numbering would change the original too.
        Dim _props As MyDocumentProperties = CType(Me.MemberwiseClone(), MyDocumentProperties)


        _props.Header = CType(Me.Header.Clone(), DocumentHeaderProperties)
        _props.Footer = CType(Me.Footer.Clone(), DocumentFooterProperties)
        _props.MyBackground = CType(MyBackground.Clone(), BackgroundProperties)
        _props.Numbering = CType(Numbering.Clone(), NumberingProperties)

        Return _props
    End Function
End Class
