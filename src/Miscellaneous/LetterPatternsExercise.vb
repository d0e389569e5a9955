Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Items

Namespace Miscellaneous

    ''' <summary>
    ''' One letter pattern: the letters of the pattern, followed by an answer line on which the
    ''' letter that comes next is written. The solution on the line shows only on the key.
    ''' </summary>
    Public Class LetterPatternsExercise
        Inherits ActivityItem

        Private m_labels As New XLabelCollection
        Private m_lines As New XLineCollection

        Private m_valueSet As New LetterPatternsValueSet

        ''' <summary>
        ''' The value set is kept by reference, as the activity's ValueSets holds it.
        ''' </summary>
        Public Sub New(ByVal valueSet As LetterPatternsValueSet)
            m_valueSet = valueSet
        End Sub

        ''' <summary>
        ''' Must run before RefreshStructureFormat, which looks the parts up by the keys "pattern",
        ''' "solution" and "answerLine".
        ''' </summary>
        Public Overrides Sub CreateStructure()
            m_labels.Clear()
            m_lines.Clear()

            Dim myLabel As New XLabel
            myLabel.Alignment = StringAlignment.Near
            m_labels.Add(myLabel, "pattern")

            myLabel = New XLabel
            myLabel.Alignment = StringAlignment.Near
            m_labels.Add(myLabel, "solution")

            m_lines.Add(New XLine, "answerLine")
        End Sub

        Public Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal answerLineDashStyle As Drawing2D.DashStyle)
            m_labels("pattern").Text = m_valueSet.Pattern
            m_labels("pattern").Font = font
            m_labels("pattern").Color = color
            m_labels("pattern").CalculateDimensions()

            m_labels("solution").Text = m_valueSet.Solution
            m_labels("solution").Font = font
            m_labels("solution").Color = keyColor
            m_labels("solution").CalculateDimensions()

            ' answerLineWidth is the thickness of the line; its length is AnswerLineWidth.
            m_lines("answerLine").Color = answerLineColor
            m_lines("answerLine").Width = answerLineWidth
            m_lines("answerLine").Visible = answerLineVisibility
            m_lines("answerLine").DashStyle = answerLineDashStyle
        End Sub

        ''' <summary>
        ''' The pattern, an 8 pixel gap and the answer line, whose length (AnswerLineWidth) the
        ''' activity sets first.
        ''' </summary>
        Public Overrides Sub CalculateDimensions()
            Dim myWidth As Integer = 4 + m_labels("pattern").Width + 8 + AnswerLineWidth
            InnerWidth = myWidth
            OuterWidth = myWidth + ExerciseNumberingAreaWidth
            InnerHeight = Math.Max(m_labels("pattern").Height, m_labels("solution").Height)
        End Sub

        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            Return m_labels("solution").Width
        End Function

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.SetLocationLeft(left, columnWidth)
            m_labels("pattern").Left = left + ExerciseNumberingAreaWidth + 4
            m_lines("answerLine").X1 = m_labels("pattern").Left + m_labels("pattern").Width + 8
            m_lines("answerLine").X2 = m_lines("answerLine").X1 + AnswerLineWidth
            m_labels("solution").Left = m_lines("answerLine").X1
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.SetLocationTop(top)
            For Each myLabel As XLabel In m_labels
                myLabel.Top = Me.Top
            Next
            ' The line runs along the bottom of the pattern, so the solution rests on it.
            m_lines("answerLine").Y1 = m_labels("pattern").Top + m_labels("pattern").Height
            m_lines("answerLine").Y2 = m_lines("answerLine").Y1
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.AdjustLocationLeft(leftAdjustment)
            For Each myLabel As XLabel In m_labels
                myLabel.Left += leftAdjustment
            Next
            For Each myLine As XLine In m_lines
                myLine.X1 += leftAdjustment
                myLine.X2 += leftAdjustment
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.AdjustLocationTop(topAdjustment)
            For Each myLabel As XLabel In m_labels
                myLabel.Top += topAdjustment
            Next
            For Each myLine As XLine In m_lines
                myLine.Y1 += topAdjustment
                myLine.Y2 += topAdjustment
            Next
        End Sub

        Public Overrides Function Edit() As Boolean
            Return False
        End Function

        Public Overrides Function AcquireFormattedSolution() As String
            Return m_valueSet.Solution
        End Function

        ''' <summary>
        ''' The solution keeps the key colour; the pattern and the line take the new colour.
        ''' </summary>
        Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)
            m_labels("pattern").Color = newColor
            m_lines("answerLine").Color = newColor
        End Sub

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Color)
            m_labels("solution").Color = keyColor
        End Sub

        Public Overrides Function Clone() As Object
            Dim myExercise As LetterPatternsExercise = CType(Me.MemberwiseClone, LetterPatternsExercise)
            myExercise.m_valueSet = CType(m_valueSet.Clone, LetterPatternsValueSet)
            myExercise.m_labels = CType(m_labels.Clone, XLabelCollection)
            myExercise.m_lines = CType(m_lines.Clone, XLineCollection)
            myExercise.ExerciseNumber = CType(ExerciseNumber.Clone, XLabel)
            Return myExercise
        End Function

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            m_labels("pattern").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            If drawKey Then m_labels("solution").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            If m_lines("answerLine").Visible Then m_lines("answerLine").Draw(graphics, offsetLeft, offsetTop, zoom)
        End Sub

    End Class

End Namespace
