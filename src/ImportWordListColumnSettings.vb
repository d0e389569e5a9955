''' <summary>
''' Holds six integer settings, Column1 to Column6, and saves or restores them through XmlUtilities
''' under a caller-given prefix. Their defaults run 0, 1, 2, 3, 4, 5 in property order, so ColumnN
''' starts at N minus 1; for example, Column4 starts at 3. The setters take any Integer without
''' range or duplicate checks, so two settings can end up with the same value or a negative one.
''' WriteProperties forwards only a non-Nothing writer and returns what XmlUtilities gives back,
''' otherwise Nothing. ReadProperties ignores a Nothing iterator and leaves the current values in
''' place.
''' </summary>
Public Class ImportWordListColumnSettings

#Region "Private Variables"
    Private _column1 As Integer
    Private _column2 As Integer = 1
    Private _column3 As Integer = 2
    Private _column4 As Integer = 3
    Private _column5 As Integer = 4
    Private _column6 As Integer = 5

#End Region

#Region "Public Properties"
    <System.ComponentModel.Browsable(True)> _
        Public Property Column1() As Integer
        Get
            Return _column1
        End Get
        Set(ByVal Value As Integer)
            _column1 = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
       Public Property Column2() As Integer
        Get
            Return _column2
        End Get
        Set(ByVal Value As Integer)
            _column2 = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
      Public Property Column3() As Integer
        Get
            Return _column3
        End Get
        Set(ByVal Value As Integer)
            _column3 = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
     Public Property Column4() As Integer
        Get
            Return _column4
        End Get
        Set(ByVal Value As Integer)
            _column4 = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
     Public Property Column5() As Integer
        Get
            Return _column5
        End Get
        Set(ByVal Value As Integer)
            _column5 = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
    Public Property Column6() As Integer
        Get
            Return _column6
        End Get
        Set(ByVal Value As Integer)
            _column6 = Value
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
