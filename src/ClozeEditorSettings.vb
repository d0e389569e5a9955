''' <summary>
''' Holds the cloze editor's options and saves or restores them through XmlUtilities under a
''' caller-given prefix. The fields give the starting values: increment "None", special character
''' "#", minimum word length "5", numbering and specific removal off, and an empty removal string.
''' Increment and minimum word length are kept as text, so their setters accept any string without
''' checking. WriteProperties hands the writer on only when it is not Nothing and returns the writer
''' XmlUtilities gives back, so a Nothing writer comes back as Nothing. ReadProperties does nothing
''' for a Nothing iterator, leaving every option as it was.
''' </summary>
Public Class ClozeEditorSettings

#Region "Private Variables"
    Private _clozeWordIncrement As String = "None"
    Private _specialProcessingCharacter As String = "#"
    Private _minimumWordLength As String = "5"
    Private _numbered As Boolean
    Private _specificRemove As String = String.Empty
    Private _specificRemoveActive As Boolean
#End Region

#Region "Public Properties"

    <System.ComponentModel.Browsable(True)> _
    Public Property ClozeWordIncrement() As String
        Get
            Return _clozeWordIncrement
        End Get
        Set(ByVal Value As String)
            _clozeWordIncrement = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SpecialProcessingCharacter() As String
        Get
            Return _specialProcessingCharacter
        End Get
        Set(ByVal Value As String)
            _specialProcessingCharacter = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property MinimumWordLength() As String
        Get
            Return _minimumWordLength
        End Get
        Set(ByVal Value As String)
            _minimumWordLength = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
   Public Property Numbered() As Boolean
        Get
            Return _numbered
        End Get
        Set(ByVal Value As Boolean)
            _numbered = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SpecificRemove() As String
        Get
            Return _specificRemove
        End Get
        Set(ByVal value As String)
            _specificRemove = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property SpecificRemoveActive() As Boolean
        Get
            Return _specificRemoveActive
        End Get
        Set(ByVal Value As Boolean)
            _specificRemoveActive = Value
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
