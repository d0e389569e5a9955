Imports ZallaLor.VocabularyWF5.MyCollections

Namespace DesignElements
    ''' <summary>
    ''' The clip-art of the picture editor, kept for the whole session once read from the clip-art
    ''' folder, so the gallery opens at once the next time.
    ''' </summary>
    Module ImageElementUtilities
        Friend ReadOnly ClipartItems As New TCollection(Of ClipartItem)
    End Module
End Namespace
