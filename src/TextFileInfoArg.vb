''' <summary>
''' Groups edit and cancel flags, a file path, two apply-to-all flags, and an RTF string with its
''' change flag into one object. Each property only stores and returns its field. Setting RtfText
''' does not set RtfHasChanged, so the flag shows a change only when a caller sets it. RtfText
''' starts as String.Empty, but FilePath starts as Nothing, so code reading the path must allow for
''' Nothing. The Booleans all start False, and nothing stops IsEdited and IsCanceled from both being
''' True.
''' </summary>
Public Class TextFileInfoArg

#Region "Private Variables"

    Private _isEdited As Boolean
    Private _isCanceled As Boolean
    Private _filePath As String
    Private _applyToAllActivities As Boolean
    Private _applyToAllDocuments As Boolean
    Private _rtfText As String = String.Empty
    Private _rtfHasChanged As Boolean

#End Region

#Region "Public Properties"

    Public Property IsEdited() As Boolean
        Get
            Return _isEdited
        End Get
        Set(ByVal value As Boolean)
            _isEdited = value
        End Set
    End Property

    Public Property IsCanceled() As Boolean
        Get
            Return _isCanceled
        End Get
        Set(ByVal value As Boolean)
            _isCanceled = value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return _filePath
        End Get
        Set(ByVal value As String)
            _filePath = value
        End Set
    End Property

    Public Property ApplyToAllActivities() As Boolean
        Get
            Return _applyToAllActivities
        End Get
        Set(ByVal value As Boolean)
            _applyToAllActivities = value
        End Set
    End Property

    Public Property ApplyToAllDocuments() As Boolean
        Get
            Return _applyToAllDocuments
        End Get
        Set(ByVal value As Boolean)
            _applyToAllDocuments = value
        End Set
    End Property

    Public Property RtfText() As String
        Get
            Return _rtfText
        End Get
        Set(ByVal value As String)
            _rtfText = value
        End Set
    End Property

    Public Property RtfHasChanged() As Boolean
        Get
            Return _rtfHasChanged
        End Get
        Set(ByVal value As Boolean)
            _rtfHasChanged = value
        End Set
    End Property


#End Region

End Class
