' Wraps one word as an activity item whose formatted solution is that word exactly as given.
Namespace Wordlists

    Public Class CrosswordItem
        Inherits VocabularyWF5.Items.ActivityItem

        Private m_word As String = String.Empty

        Sub New(word As String)
            m_word = word
        End Sub

        ''' <summary>
        ''' Returns the stored word with no case change or other formatting.
        ''' </summary>
        Public Overrides Function AcquireFormattedSolution() As String
            Return m_word
        End Function

        Public Overrides Function Clone() As Object
            Dim my As CrosswordItem = CType(MemberwiseClone(), CrosswordItem)
            Return my
        End Function


    End Class
End Namespace
