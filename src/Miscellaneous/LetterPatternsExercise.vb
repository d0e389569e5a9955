Imports ZallaLor.VocabularyWF5.Items

Namespace Miscellaneous

    ''' <summary>
    ''' One letter pattern: the letters of the pattern, followed by an answer line on which the
    ''' letter that comes next is written. The solution on the line shows only on the key.
    ''' </summary>
    Public Class LetterPatternsExercise
        Inherits AnswerLineExercise

        Private m_valueSet As New LetterPatternsValueSet

        ''' <summary>
        ''' The value set is kept by reference, as the activity's ValueSets holds it.
        ''' </summary>
        Public Sub New(ByVal valueSet As LetterPatternsValueSet)
            m_valueSet = valueSet
        End Sub

        Public Overloads Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal answerLineDashStyle As Drawing2D.DashStyle)
            RefreshStructureFormat(m_valueSet.Pattern, m_valueSet.Solution, font, color, keyColor, answerLineColor, answerLineWidth, answerLineVisibility, answerLineDashStyle)
        End Sub

        Public Overrides Function AcquireFormattedSolution() As String
            Return m_valueSet.Solution
        End Function

        Public Overrides Function Clone() As Object
            Dim myExercise As LetterPatternsExercise = CType(MyBase.Clone, LetterPatternsExercise)
            myExercise.m_valueSet = CType(m_valueSet.Clone, LetterPatternsValueSet)
            Return myExercise
        End Function

    End Class

End Namespace
