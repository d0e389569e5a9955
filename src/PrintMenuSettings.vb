''' <summary>
''' Holds print choices and saves or restores them through XmlUtilities: copy settings off,
''' documents and answer keys at 1 each, and collation on. The two Integer values are not checked,
''' so zero or negative values are accepted. WriteProperties always uses the fixed prefix
''' "PrintMenuSettings", while ReadProperties takes its prefix from the caller. The two match only
''' when the caller passes that same string. Both methods do nothing for a Nothing argument, and
''' WriteProperties then returns Nothing.
''' </summary>
Public Class PrintMenuSettings
#Region "Private Variables"
    Private _saveCopySettings As Boolean
    Private _printDocuments As Integer = 1
    Private _printAnswerKeys As Integer = 1
    Private _collate As Boolean = True

#End Region

#Region "Public Properties"

    <System.ComponentModel.Browsable(True)> _
    Public Property SaveCopySettings() As Boolean
        Get
            Return _saveCopySettings
        End Get
        Set(ByVal Value As Boolean)
            _saveCopySettings = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
     Public Property PrintDocuments() As Integer
        Get
            Return _printDocuments
        End Get
        Set(ByVal Value As Integer)
            _printDocuments = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property PrintAnswerKeys() As Integer
        Get
            Return _printAnswerKeys
        End Get
        Set(ByVal Value As Integer)
            _printAnswerKeys = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Collate() As Boolean
        Get
            Return _collate
        End Get
        Set(ByVal Value As Boolean)
            _collate = Value
        End Set
    End Property
#End Region
#Region "Public Methods"

    Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer IsNot Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "PrintMenuSettings")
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
