' Holds the text, font and colour used by the three labels of a header or footer. It saves and
' loads them under a Fields name through XmlUtilities, and clones itself together with its own
' Font. Field3's default <d> is the same token that the header and footer Build methods pass to
' StringUtilities.InsertDate.
Imports System.Xml.XPath
Imports System.Xml
Imports System.ComponentModel
Imports System.Drawing

Public Class FieldProperties
    Implements ICloneable

    Private _field1 As String = String.Empty
    <Browsable(True)> _
    Public Property Field1() As String
        Get
            Return _field1
        End Get
        Set(ByVal value As String)
            _field1 = value
        End Set
    End Property

    ''' <summary>
    ''' Field2 and Field3 start out holding placeholder tokens, while Field1 starts empty.
    ''' </summary>
    Private _field2 As String = "- <p> -"
    <Browsable(True)> _
    Public Property Field2() As String
        Get
            Return _field2
        End Get
        Set(ByVal value As String)
            _field2 = value
        End Set
    End Property

    Private _field3 As String = "<d>"
    <Browsable(True)> _
    Public Property Field3() As String
        Get
            Return _field3
        End Get
        Set(ByVal value As String)
            _field3 = value
        End Set
    End Property

    ''' <summary>
    ''' The header and footer Build methods read only the name, size and style of this Font, and
    ''' each label gets a new Font from them.
    ''' </summary>
    Private _myFont As Font
    <Browsable(True)> _
    Public Property MyFont() As Font
        Get
            Return _myFont
        End Get
        Set(ByVal value As Font)
            _myFont = value
        End Set
    End Property

    Private _myColor As Color = Color.Black
    <Browsable(True)> _
    Public Property MyColor() As Color
        Get
            Return _myColor
        End Get
        Set(ByVal value As Color)
            _myColor = value
        End Set
    End Property

    ''' <summary>
    ''' Each instance starts with a 12-point default font, so MyFont is not Nothing unless someone
    ''' assigns it; Clone depends on that.
    ''' </summary>
    Public Sub New()

        'set the font and other parameters
        MyFont = FontUtilities.GetInitialDefaultFont(12.0F)

    End Sub

#Region "XML Methods"
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter

        ' A Nothing writer is returned as it came.
        If writer IsNot Nothing Then writer = XmlUtilities.WriteProperties(writer, Me, "Fields")

        Return writer

    End Function

    Public Function ReadProperties(ByVal myIterator As XPathNodeIterator) As Boolean

        XmlUtilities.ReadProperties(myIterator, Me, "Fields")
        Return True  'if we get here, return true

    End Function
#End Region

#Region "Cloning Methods"
    ''' <summary>
    ''' MemberwiseClone would leave both copies pointing at one Font, so the font is cloned
    ''' separately. If MyFont were Nothing, the MyFont.Clone call would throw.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone

        'clone the simple elements via memberwise clone
        Dim myClone As FieldProperties = DirectCast(MemberwiseClone(), FieldProperties)

        'clone the gridfont
        myClone.MyFont = DirectCast(MyFont.Clone, Font)

        Return myClone

    End Function
#End Region
End Class
