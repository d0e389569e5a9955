''' <summary>
''' Holds four independent Booleans, Miscellaneous, Sentences, Text and Wordlists, each starting
''' False. It saves or restores them through XmlUtilities under a caller-given prefix, and no
''' property depends on another. WriteProperties forwards the writer only when it is not Nothing and
''' returns the writer XmlUtilities gives back, so a Nothing writer comes back as Nothing with
''' nothing written. ReadProperties ignores a Nothing iterator, leaving the current flags as they
''' were.
''' </summary>
Public Class TreeViewFolders
#Region "Private Variables"
    Private _miscellaneous As Boolean
    Private _sentences As Boolean
    Private _text As Boolean
    Private _wordlists As Boolean

#End Region


#Region "Public Properties"
    <System.ComponentModel.Browsable(True)> _
    Public Property Miscellaneous() As Boolean
        Get
            Return _miscellaneous
        End Get
        Set(ByVal Value As Boolean)
            _miscellaneous = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Sentences() As Boolean
        Get
            Return _sentences
        End Get
        Set(ByVal Value As Boolean)
            _sentences = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Text() As Boolean
        Get
            Return _text
        End Get
        Set(ByVal Value As Boolean)
            _text = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
       Public Property Wordlists() As Boolean
        Get
            Return _wordlists
        End Get
        Set(ByVal Value As Boolean)
            _wordlists = Value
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
