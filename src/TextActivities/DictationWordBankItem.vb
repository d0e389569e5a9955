' Wraps one removed dictation word as an activity item whose formatted solution is the word
' exactly as stored. Cloning is a memberwise copy of that single string reference.
Namespace TextActivities
    Public Class DictationWordBankItem
        Inherits ZallaLor.VocabularyWF5.Items.ActivityItem
        Private m_wordBankItem As String

        Public Sub New(ByVal wordBankItem As String)
            Me.m_wordBankItem = wordBankItem
        End Sub

        Public Overrides Function AcquireFormattedSolution() As String
            Return m_wordBankItem
        End Function

        Public Overrides Function Clone() As Object
            Dim myCloneItem As DictationWordBankItem
            myCloneItem = MemberwiseClone()
            Return myCloneItem
        End Function
    End Class
End Namespace
