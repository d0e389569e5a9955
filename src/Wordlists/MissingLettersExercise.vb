Imports System.ComponentModel

Namespace Wordlists

    ''' <summary>
    ''' One word of the Missing Letters activity: the masked word, followed by an answer line on
    ''' which the whole word is written. The word on the line shows only on the key. Laid out and
    ''' drawn as a DecodingExercise, with the value set's TextCase for both words.
    ''' </summary>
    Public Class MissingLettersExercise
        Inherits DecodingExercise

        ''' <summary>
        ''' The value set is kept by reference, so the TextCase that RefreshStructure pushes into
        ''' it is seen here.
        ''' </summary>
        Public Sub New(ByVal valueSet As MissingLettersValueSet)
            MyBase.New(valueSet)
        End Sub

        Public Overloads Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal answerLineDashStyle As Drawing2D.DashStyle)
            Dim textCase As TextCaseExtendedEnumeration = CType(CType(ValueSet, MissingLettersValueSet).TextCase, TextCaseExtendedEnumeration)
            RefreshStructureFormat(font, color, keyColor, answerLineColor, answerLineWidth, answerLineVisibility, textCase, textCase, answerLineDashStyle)
        End Sub

    End Class

    ''' <summary>
    ''' One masked word: the answer (Word), the word with its letters replaced (ModifiedWord), the
    ''' text case and the clue. Written to XML under "ValueSet".
    ''' </summary>
    Public Class MissingLettersValueSet
        Inherits DecodingValueSet

        <Browsable(True)> _
        Public Property TextCase As Integer

    End Class

End Namespace
