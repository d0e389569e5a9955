Imports ZallaLor.VocabularyWF5.Components

Namespace Items

    ''' <summary>
    ''' An exercise of one line: a word (a coded or masked word, a letter pattern), followed by an
    ''' answer line on which the answer is written. The answer on the line shows only on the key.
    ''' The subclass keeps the value set and hands over the two texts in RefreshStructureFormat.
    ''' </summary>
    Public MustInherit Class AnswerLineExercise
        Inherits ActivityItem

#Region " Class Members "

        Private m_labels As New XLabelCollection
        Private m_lines As New XLineCollection

#End Region

#Region " Create Structure "

        ''' <summary>
        ''' Must run before RefreshStructureFormat, which looks the parts up by the keys "word",
        ''' "answer" and "answerLine".
        ''' </summary>
        Public Overrides Sub CreateStructure()
            m_labels.Clear()
            m_lines.Clear()

            Dim myLabel As XLabel = Nothing
            Dim myLine As XLine = Nothing

            Try
                ' The word, shown on the sheet and the key
                myLabel = New XLabel
                myLabel.Alignment = StringAlignment.Near
                m_labels.Add(myLabel, "word")

                ' The answer, written on the answer line in the key only
                myLabel = New XLabel
                myLabel.Alignment = StringAlignment.Near
                m_labels.Add(myLabel, "answer")

                myLine = New XLine
                m_lines.Add(myLine, "answerLine")
            Finally
            End Try
        End Sub

#End Region

#Region " Refresh Structure Format "

        Protected Sub RefreshStructureFormat(ByVal wordText As String, ByVal answerText As String, ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal answerLineDashStyle As Drawing2D.DashStyle)
            m_labels("word").Text = wordText
            m_labels("word").Font = font
            m_labels("word").Color = color
            m_labels("word").CalculateDimensions()

            m_labels("answer").Text = answerText
            m_labels("answer").Font = font
            m_labels("answer").Color = keyColor
            m_labels("answer").CalculateDimensions()

            ' answerLineWidth is the thickness of the line; its length is AnswerLineWidth, which
            ' the activity sets for all items after this call.
            m_lines("answerLine").Color = answerLineColor
            m_lines("answerLine").Width = answerLineWidth
            m_lines("answerLine").Visible = answerLineVisibility
            m_lines("answerLine").DashStyle = answerLineDashStyle
        End Sub

#End Region

#Region " Calculate Dimensions "

        ''' <summary>
        ''' AnswerLineWidth must be set (SetAnswerLines) before this runs. The width is the word,
        ''' an 8 pixel gap and the answer line.
        ''' </summary>
        Public Overrides Sub CalculateDimensions()
            Dim myWidth As Integer = 4
            myWidth += m_labels("word").Width
            myWidth += 8
            myWidth += AnswerLineWidth

            InnerWidth = myWidth
            OuterWidth = myWidth + ExerciseNumberingAreaWidth

            InnerHeight = Math.Max(m_labels("word").Height, m_labels("answer").Height)
        End Sub

        ''' <summary>
        ''' The width of the written answer, so the activity can give every line the same length.
        ''' </summary>
        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            Return m_labels("answer").Width
        End Function

#End Region

#Region " Set Location Left/Top "

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.SetLocationLeft(left, columnWidth)

            ' The word starts 4 past the numbering area, and the line starts 8 past the word.
            m_labels("word").Left = left + ExerciseNumberingAreaWidth + 4
            m_lines("answerLine").X1 = m_labels("word").Left + m_labels("word").Width + 8
            m_lines("answerLine").X2 = m_lines("answerLine").X1 + AnswerLineWidth
            m_labels("answer").Left = m_lines("answerLine").X1
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.SetLocationTop(top)

            For Each myLabel As XLabel In m_labels
                myLabel.Top = Me.Top
            Next

            ' The line sits along the bottom of the word, so the answer rests on it.
            m_lines("answerLine").Y1 = m_labels("word").Top + m_labels("word").Height
            m_lines("answerLine").Y2 = m_labels("word").Top + m_labels("word").Height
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

#End Region

#Region " Edit "

        Public Overrides Function Edit() As Boolean
            Return False
        End Function

#End Region

#Region " Apply Color Change "

        ''' <summary>
        ''' The answer keeps the key colour; the word and the line take the new colour.
        ''' </summary>
        Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)
            m_labels("word").Color = newColor
            m_lines("answerLine").Color = newColor
        End Sub

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Color)
            m_labels("answer").Color = keyColor
        End Sub

#End Region

#Region " Clone "

        ''' <summary>
        ''' The copy gets its own labels, line and number; the subclass copies its value set.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim myExercise As AnswerLineExercise = CType(Me.MemberwiseClone, AnswerLineExercise)

            myExercise.m_labels = CType(m_labels.Clone, XLabelCollection)
            myExercise.m_lines = CType(m_lines.Clone, XLineCollection)
            myExercise.ExerciseNumber = CType(ExerciseNumber.Clone, XLabel)

            Return myExercise
        End Function

#End Region

#Region " Draw "

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            m_labels("word").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            ' The answer is drawn only on the key.
            If drawKey Then m_labels("answer").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            If m_lines("answerLine").Visible Then m_lines("answerLine").Draw(graphics, offsetLeft, offsetTop, zoom)
        End Sub

#End Region

    End Class

End Namespace
