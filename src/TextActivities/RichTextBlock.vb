Namespace TextActivities
    ''' <summary>
    ''' A block of text kept as RTF (the encoded Cryptogram passage).
    ''' </summary>
    Public Class RichTextBlock
        Public Property RtfText() As String = String.Empty
    End Class
End Namespace
