''' <summary>
''' Keeps a window's size, position, state and splitter position, and saves or restores them through
''' XmlUtilities under a caller-given prefix. Starting values are 700 by 500 at left 0, top 0,
''' maximized, with the splitter at 300. The window state is stored as an Integer, so the
''' FormWindowState.Maximized default is held as its number, 2. No setter checks for a valid state,
''' a positive size or a splitter position inside the window. Both methods do nothing when handed
''' Nothing, and WriteProperties then returns Nothing.
''' </summary>
Public Class EditorLocationSize


#Region "Private Variables"
    Private _width As Integer = 700
    Private _height As Integer = 500
    Private _left As Integer
    Private _top As Integer
    Private _windowState As Integer = FormWindowState.Maximized
    Private _splitterPosition As Integer = 300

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
Public Property SplitterPosition() As Integer
    Get
        Return _splitterPosition
    End Get
    Set(ByVal Value As Integer)
        _splitterPosition = Value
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
