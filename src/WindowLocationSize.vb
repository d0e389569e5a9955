''' <summary>
''' Holds a window's size, position, state and splitter distance, and saves or restores them through
''' XmlUtilities under a caller-given prefix. Starting values are 900 by 580 at left 100, top 100,
''' maximized, with the splitter at 450. The state is kept as an Integer, so the
''' FormWindowState.Maximized default is stored as its number, 2. Any Integer is accepted, even one
''' that names no FormWindowState member. No setter checks sizes or keeps the splitter distance
''' inside the width. Both methods skip a Nothing argument, and WriteProperties then returns
''' Nothing.
''' </summary>
Public Class WindowLocationSize
#Region "Private Variables"
    Private _width As Integer = 900
    Private _height As Integer = 580
    Private _left As Integer = 100
    Private _top As Integer = 100
    Private _windowState As Integer = FormWindowState.Maximized
    Private _splitterDistance As Integer = 450
#End Region

#Region "Public Properties"
    <System.ComponentModel.Browsable(True)> _
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
         Public Property WindowState() As Integer
        Get
            Return _windowState
        End Get
        Set(ByVal Value As Integer)
            _windowState = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SplitterDistance() As Integer
        Get
            Return _splitterDistance
        End Get
        Set(ByVal Value As Integer)
            _splitterDistance = Value
        End Set
    End Property

#End Region

#Region "Public Methods"

    Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter, ByVal prefix As String) As System.Xml.XmlTextWriter
        If writer IsNot Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, prefix)
        End If
        Return writer
    End Function

    Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator, ByVal prefix As String)
        If myIterator IsNot Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, prefix)
        End If
    End Sub

#End Region
End Class
