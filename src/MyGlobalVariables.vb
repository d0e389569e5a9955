''' <summary>
''' Shares assembly-wide Friend flags and an open-file path, empty at start.
''' </summary>
Module MyGlobalVariables
    Friend Evaluation As Boolean

    Friend Professional As Boolean
    Friend Basic As Boolean
    Friend Starter As Boolean

    Friend OpenWithFilePath As String = String.Empty
    Friend WordSearch As Boolean
End Module
