' Lays out and draws one sentence-finishers question: the cut sentence as a label, the full
' original sentence as key text wrapped to the column, and a set of answer lines beneath. The
' parent activity calls CreateStructure, then RefreshStructureFormat and CalculateDimensions, then
' RecalculateDimensions with the column width, which wraps the key text and builds the lines. The
' location, adjust, clone and draw methods only have key text lines to work with after that call.
' Vertically, each key line and each answer line takes a slot of one text-line height plus the
' line spacing.
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.MyCollections
Namespace Sentences


#Region " SentenceFinishersExercise "

    Public Class SentenceFinishersExercise
        Inherits Items.ActivityItem
        ''' <summary>
        ''' Stays Nothing until RecalculateDimensions fills it with the wrapped original sentence;
        ''' every method that loops over it relies on that call having run.
        ''' </summary>
        Private m_answerTextLines As XLabelCollection

        ''' <summary>
        ''' Holds only the cut-sentence label, which the rest of the class looks up by the key
        ''' "unfinished".
        ''' </summary>
        Private m_labels As New XLabelCollection
        Private m_lines As New XLineCollection
        Private m_valueSet As New SentenceFinishersValueSet
        Private m_singleLineHeight As Integer
        Private m_lineSpacing As Integer
        Private m_additionalLines As Integer
        Private m_answerLineColor As Color
        Private m_answerLineWidth As Integer
        Private m_answerLineVisibility As Boolean
        Private m_answerLineDashStyle As Drawing2D.DashStyle

        Public Sub New(ByVal valueSet As SentenceFinishersValueSet)
            m_valueSet = valueSet
        End Sub

        Public Overrides Sub CreateStructure()
            m_labels.Clear()
            Dim partialSentence As XLabel = Nothing
            Dim orderedSentence As XLabel = Nothing

            Try
                partialSentence = New XLabel
                partialSentence.Alignment = StringAlignment.Near
                m_labels.Add(partialSentence, "unfinished")
            Finally
            End Try
        End Sub


        ''' <summary>
        ''' Stores the answer-line settings for later use by CreateAnswerLines and layout, and falls
        ''' back to a 12-point sans-serif font when none is given. It then sets the label text and
        ''' measures the label with that font before applying its color.
        ''' </summary>
        Public Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, _
                                          ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, _
                                          ByVal answerLineSpacing As Integer, ByVal additionalLines As Integer, _
                                          ByVal answerLineDashStyle As System.Drawing.Drawing2D.DashStyle)

            m_answerLineColor = answerLineColor
            m_answerLineWidth = answerLineWidth
            m_answerLineVisibility = answerLineVisibility
            m_lineSpacing = answerLineSpacing
            m_additionalLines = additionalLines
            m_answerLineDashStyle = answerLineDashStyle

            If font Is Nothing Then
                font = FontUtilities.GetFullStyleSansSerifFont(12.0F)
            End If

            Me.Font = font
            Me.Color = color
            Me.KeyColor = keyColor

            m_labels.Item("unfinished").Text = m_valueSet.UnfinishedSentence

            Dim myLabel As XLabel
            For Each myLabel In m_labels
                myLabel.Font = font
                myLabel.CalculateDimensions()
            Next

            m_labels.Item("unfinished").Color = color
        End Sub


        Public Overrides Sub CalculateDimensions()
            CalculateInnerWidth()
        End Sub


        ''' <summary>
        ''' Wraps the original sentence to the same width as the label and colors the wrapped lines
        ''' with the key color. It then builds one answer line per wrapped line plus the extra
        ''' lines, and updates the height. For example, a sentence that wraps to 2 lines with 1
        ''' additional line yields 3 answer lines.
        ''' </summary>
        Public Overrides Sub RecalculateDimensions(ByVal newWidth As Integer)
            m_labels.Item("unfinished").Width = newWidth - ExerciseNumberingAreaWidth
            m_labels.Item("unfinished").CalculateHeight()

            m_answerTextLines = StringUtilities.GetTextLines(m_valueSet.OriginalSentence, Font, newWidth - ExerciseNumberingAreaWidth)
            Dim i As Integer
            For i = 0 To m_answerTextLines.Count - 1
                m_answerTextLines.Item(i).CalculateHeight()
                m_answerTextLines(i).Color = KeyColor
            Next

            CreateAnswerLines()
            CalculateInnerHeight()
        End Sub


        ''' <summary>
        ''' Each line is added as a clone, so every entry is its own object carrying the stored
        ''' color, width, visibility and dash style.
        ''' </summary>
        Private Sub CreateAnswerLines()
            Dim myCount As Integer = m_answerTextLines.Count + m_additionalLines
            Dim myLine As XLine = Nothing

            m_lines.Clear()
            For i As Integer = 0 To myCount - 1
                myLine = New XLine
                myLine.Color = m_answerLineColor
                myLine.Width = m_answerLineWidth
                myLine.Visible = m_answerLineVisibility
                myLine.DashStyle = m_answerLineDashStyle
                m_lines.Add(CType(myLine.Clone, XLine))
            Next
        End Sub


        ''' <summary>
        ''' The width comes only from the label; OuterWidth adds room for the exercise number.
        ''' </summary>
        Private Sub CalculateInnerWidth()
            Dim myWidth As Integer

            myWidth += m_labels.Item("unfinished").Width
            InnerWidth = myWidth
            OuterWidth = myWidth + ExerciseNumberingAreaWidth
        End Sub


        ''' <summary>
        ''' Each answer line adds one text-line height plus the spacing, using the first wrapped
        ''' line's height. For example, a label of 20, line height 18, spacing 10 and 3 lines gives
        ''' 20 + 3 × 28 = 104. With no wrapped lines, each slot adds only the spacing.
        ''' </summary>
        Private Sub CalculateInnerHeight()
            Dim myHeight As Integer = m_labels.Item("unfinished").Height
            Dim mySingleLineHeight As Integer = 0
            If m_answerTextLines.Count > 0 Then mySingleLineHeight = m_answerTextLines(0).Height

            For i As Integer = 0 To m_lines.Count - 1
                myHeight += mySingleLineHeight
                myHeight += m_lineSpacing
            Next

            InnerHeight = myHeight
        End Sub


        ''' <summary>
        ''' There is no side answer label, so the activity's maximum answer label width over these
        ''' items is 0.
        ''' </summary>
        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            Return 0
        End Function


        ''' <summary>
        ''' Lines start at the label's left edge and end at left + columnWidth. For example, left
        ''' 100, numbering area 30 and column 400 give X1 = 130 and X2 = 500.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.SetLocationLeft(left, columnWidth)
            Dim myLeft As Integer = left + ExerciseNumberingAreaWidth
            m_labels.Item("unfinished").Left = myLeft

            Dim i As Integer
            For i = 0 To m_answerTextLines.Count - 1
                m_answerTextLines.Item(i).Left = myLeft
            Next

            For j As Integer = 0 To m_lines.Count - 1
                m_lines(j).X1 = m_labels.Item("unfinished").Left
                m_lines(j).X2 = m_labels.Item("unfinished").Left + columnWidth - ExerciseNumberingAreaWidth
            Next
        End Sub


        ''' <summary>
        ''' Each key text line follows the one above it after a spacing gap. Answer lines step by
        ''' the spacing plus the first line's height and sit 2 units above the bottom of each slot.
        ''' For example, top 0, label 20, spacing 10 and line height 18 put the first key line at 30
        ''' and the first answer line at 46.
        ''' </summary>
        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.SetLocationTop(top)
            m_labels.Item("unfinished").Top = top

            Dim y As Integer = top + m_labels.Item("unfinished").Height
            For i As Integer = 0 To m_answerTextLines.Count - 1
                y += m_lineSpacing
                m_answerTextLines.Item(i).Top = y
                y += m_answerTextLines.Item(i).Height
            Next

            ' Without wrapped lines there is no line height to step by, so the answer lines keep
            ' their current Y values.
            If m_answerTextLines.Count > 0 Then
                Dim myY As Integer = top + m_labels.Item("unfinished").Height
                Dim myLineHeight As Integer = m_answerTextLines.Item(0).Height
                For j As Integer = 0 To m_lines.Count - 1
                    myY += m_lineSpacing
                    myY += myLineHeight
                    m_lines.Item(j).Y1 = myY - 2 ' do -2 so it doesn't cover descenders
                    m_lines.Item(j).Y2 = myY - 2 ' do -2 so it doesn't cover descenders
                Next
            End If
        End Sub


        Public Overrides Function Edit() As Boolean
            'not used
            Return False
        End Function


        ''' <summary>
        ''' The key is the whole original sentence.
        ''' </summary>
        Public Overrides Function AcquireFormattedSolution() As String
            Return m_valueSet.OriginalSentence
        End Function


        ''' <summary>
        ''' Recolors only the cut-sentence label; key text lines keep the key color and answer lines
        ''' keep their own color.
        ''' </summary>
        Public Overrides Sub ApplyFontColorChange(ByVal newColor As System.Drawing.Color)
            For Each myLabel As XLabel In m_labels
                myLabel.Color = newColor
            Next
        End Sub


        ''' <summary>
        ''' Shifts the base item, the label, the key lines and the answer lines by the same amount
        ''' so they stay aligned.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.AdjustLocationLeft(leftAdjustment)
            Dim myLabel As XLabel

            For Each myLabel In m_labels
                myLabel.Left += leftAdjustment
            Next

            Dim mySentenceAnswerLabel As XLabel
            For Each mySentenceAnswerLabel In m_answerTextLines
                mySentenceAnswerLabel.Left += leftAdjustment
            Next

            Dim myLine As XLine
            For Each myLine In m_lines
                myLine.X1 += leftAdjustment
                myLine.X2 += leftAdjustment
            Next
        End Sub


        ''' <summary>
        ''' Moves every part down by the same amount, which keeps the layout set by SetLocationTop
        ''' intact.
        ''' </summary>
        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.AdjustLocationTop(topAdjustment)

            Dim myLabel As XLabel
            For Each myLabel In m_labels
                myLabel.Top += topAdjustment
            Next

            Dim mySentenceAnswerLabel As XLabel
            For Each mySentenceAnswerLabel In m_answerTextLines
                mySentenceAnswerLabel.Top += topAdjustment
            Next

            Dim myLine As XLine
            For Each myLine In m_lines
                myLine.Y1 += topAdjustment
                myLine.Y2 += topAdjustment
            Next
        End Sub


        ''' <summary>
        ''' MemberwiseClone shares references, so the copy gets its own value set, label, key line,
        ''' answer line and exercise number objects from their Clone methods. This requires
        ''' m_answerTextLines to have been set.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim myClone As SentenceFinishersExercise = CType(MyBase.MemberwiseClone, SentenceFinishersExercise)
            myClone.m_valueSet = CType(m_valueSet.Clone, SentenceFinishersValueSet)
            myClone.m_labels = CType(m_labels.Clone, XLabelCollection)
            myClone.m_answerTextLines = CType(m_answerTextLines.Clone, XLabelCollection)
            myClone.m_lines = CType(m_lines.Clone, XLineCollection)

            myClone.ExerciseNumber = CType(ExerciseNumber.Clone, XLabel)
            Return myClone
        End Function


        ''' <summary>
        ''' Draws the number first, then the cut sentence, then the key text only when drawKey is
        ''' set, and finally the visible answer lines, so the lines paint over any key text.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, _
                                  ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)

            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            Dim myXLabel As XLabel
            For Each myXLabel In m_labels
                myXLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next

            'draw solution
            If drawKey Then
                For Each myXLabel In m_answerTextLines
                    myXLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Next
            End If

            For i As Integer = 0 To m_lines.Count - 1
                If m_lines(i).Visible Then
                    m_lines(i).Draw(graphics, offsetLeft, offsetTop, zoom)
                End If
            Next
        End Sub

    End Class

#End Region

End Namespace
