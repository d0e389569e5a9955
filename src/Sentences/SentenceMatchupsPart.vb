Namespace Sentences
    ''' <summary>
    ''' One half of a split sentence in Sentence Match-Ups. OriginalIndex is the position of the
    ''' sentence the part came from, ScrambledIndex its position after the endings are shuffled,
    ''' and MatchIndex (set on beginnings) the position where the matching ending landed.
    ''' </summary>
    Public Class SentenceMatchupsPart

        Public Property SentencePart() As String = String.Empty

        Public Property OriginalIndex() As Integer

        Public Property ScrambledIndex() As Integer

        Public Property MatchIndex() As Integer

    End Class
End Namespace
