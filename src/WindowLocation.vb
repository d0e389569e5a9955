''' <summary>
''' Holds a window's left and top position, both starting at 100, and saves or restores them through
''' XmlUtilities under a caller-given prefix. Any Integer is accepted, including negative values.
''' Both methods do nothing for a Nothing argument.
''' </summary>
Public Class WindowLocation

#Region "Private Variables"
    Private _left As Integer = 100
    Private _top As Integer = 100
#End Region

#Region "Public Properties"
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
