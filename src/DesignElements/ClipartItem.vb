' A plain data holder for one clipart entry, pairing a file name and file path with an image
' index; no logic links the three values.
Imports System.Drawing.Font

Namespace DesignElements
Public Class ClipartItem
    ''' <summary>
    ''' Both string fields start as String.Empty, so their getters return an empty string rather
    ''' than Nothing until a value is assigned.
    ''' </summary>
    Private _fileName As String = String.Empty
    Private _filePath As String = String.Empty
    Private _imageIndex As Int32

#Region "Properties"
    Public Property FileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = value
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

    Public Property ImageIndex() As Int32
        Get
            Return _imageIndex
        End Get
        Set(ByVal value As Int32)
            _imageIndex = value
        End Set
    End Property
#End Region

End Class
End Namespace
