' Activity item holding a word and a clue set at construction and returned unchanged as solution
' and clue.
Namespace Miscellaneous
Public Class BoggleItem
    Inherits ZallaLor.VocabularyWF5.Items.ActivityItem

    Private m_word As String = String.Empty
    Private m_clue As String = String.Empty
    Public Sub New(ByVal word As String, ByVal clue As String)
        Me.m_word = word
        Me.m_clue = clue
    End Sub
    Public Overrides Function AcquireFormattedSolution() As String
        Return m_word
    End Function
    Public Overrides Function AcquireClue() As String
        Return Me.m_clue
    End Function

    ''' <summary>
    ''' Both fields are immutable strings, so a memberwise copy is enough.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim item As BoggleItem = CType(Me.MemberwiseClone, BoggleItem)
        Return item
    End Function
End Class
End Namespace
