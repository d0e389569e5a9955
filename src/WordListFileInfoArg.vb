' Groups edit and cancel flags, a file path, two apply-to-all flags and a TCollection of WordItem
' into one object. Each property only stores and returns its field, so no flag changes another,
' and IsEdited and IsCanceled may both be True.
Imports ZallaLor.VocabularyWF5.Wordlists
Imports ZallaLor.VocabularyWF5.MyCollections


''' <summary>
''' FilePath and WordPool start as Nothing and the Booleans as False, so a reader must check for
''' Nothing before using either reference.
''' </summary>
Public Class WordListFileInfoArg

#Region "Private Variables"

    Private _isEdited As Boolean
    Private _isCanceled As Boolean
    Private _filePath As String
    Private _applyToAllActivities As Boolean
    Private _applyToAllDocuments As Boolean
    Private _wordPool As TCollection(Of WordItem)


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

    Public Property WordPool() As TCollection(Of WordItem)
        Get
            Return _wordPool
        End Get
        Set(ByVal value As TCollection(Of WordItem))
            _wordPool = value
        End Set
    End Property

#End Region

End Class
