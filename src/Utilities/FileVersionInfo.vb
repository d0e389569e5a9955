''' <summary>
''' Which program and version wrote a file, as XmlUtilities.WriteApplicationInfo records it and
''' XmlUtilities.GetFileVersionInfo reads it back. Fields are empty (0) when the file does not say.
''' </summary>
Public Class FileVersionInfo

    ''' <summary>Name of the program that wrote the file.</summary>
    Public Property ApplicationName() As String = String.Empty

    ''' <summary>Full version of that program, for example "5.0.0.0".</summary>
    Public Property Version() As String = String.Empty

    Public Property MajorVersion() As Integer

    ''' <summary>Kind of file, for example "Document" or "ApplicationSettings".</summary>
    Public Property FileType() As String = String.Empty

End Class
