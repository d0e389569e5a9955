' Models a fill-in-the-blank sentence exercise as three labels keyed "sentence", "answer" and
' "words", all placed right of the numbering area. CreateStructure must run first to build the
' labels. RefreshStructureFormat then fills their text from the value set, applies font and
' colors, and measures each one. CalculateDimensions or RecalculateDimensions sizes the item, and
' SetLocationTop reads the sentence height that the sizing step stores. When drawing, the key flag
' picks the answer or the sentence for the same spot, and the word list goes below it only when
' enabled.
Option Strict On

Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Items

Namespace Sentences

    Public Class MissingWordsExercise
        Inherits ActivityItem

        ''' <summary>
        ''' Labels are looked up by string key, so every later method expects CreateStructure to
        ''' have added all three keys.
        ''' </summary>
        Private m_labels As New XLabelCollection()
        Private m_valueSet As New MissingWordsValueSet
        Private m_showMissingWords As Boolean = True

        ''' <summary>
        ''' Holds the taller of the sentence and answer labels; CalculateInnerHeight sets it and
        ''' SetLocationTop reads it, so tops must be set after heights are calculated.
        ''' </summary>
        Private m_sentenceHeight As Integer

        Public Sub New(ByVal valueSet As MissingWordsValueSet)
            m_valueSet = valueSet
        End Sub
#Region "Methods"
        Public Overrides Sub CreateStructure()
            m_labels.Clear()

            Dim lblSentence As XLabel = Nothing
            Dim lblAnswer As XLabel = Nothing
            Dim lblWords As XLabel = Nothing

            Try
                lblSentence = New XLabel
                lblSentence.Alignment = StringAlignment.Near
                m_labels.Add(lblSentence, "sentence")

                lblAnswer = New XLabel
                lblAnswer.Alignment = StringAlignment.Near
                m_labels.Add(lblAnswer, "answer")

                lblWords = New XLabel
                lblWords.Alignment = StringAlignment.Near
                m_labels.Add(lblWords, "words")

            Finally
            End Try
        End Sub

        Public Sub RefreshStructureFormat(ByVal font As System.Drawing.Font, _
                                          ByVal color As System.Drawing.Color, _
                                          ByVal keyColor As System.Drawing.Color, _
                                          ByVal showMissingWords As Boolean)
            m_showMissingWords = showMissingWords
            ' A missing font falls back to a size 12 sans serif font rather than failing.
            If font Is Nothing Then
                font = FontUtilities.GetFullStyleSansSerifFont(12)
            End If

            Me.Color = color

            m_labels("sentence").Text = m_valueSet.MissingWordsText
            m_labels("answer").Text = m_valueSet.AnswerText
            m_labels("words").Text = m_valueSet.MissingWords

            ' Each label is measured only after its text and font are set, since its size depends
            ' on both.
            For Each item As XLabel In m_labels
                item.Font = font
                item.CalculateDimensions()
            Next

            m_labels("sentence").Color = color
            ' The answer alone takes the key color; ApplyKeyColorChange and ApplyFontColorChange
            ' keep this split.
            m_labels("answer").Color = keyColor
            m_labels("words").Color = color

        End Sub

        Public Overrides Sub CalculateDimensions()
            CalculateInnerWidth()
            CalculateInnerHeight()
        End Sub

        Public Overrides Sub RecalculateDimensions(ByVal newWidth As Integer)
            'have sentence resize first, then figure out new height for answer.
            m_labels("sentence").Width = newWidth - ExerciseNumberingAreaWidth
            ' Each label is narrowed to the space right of the numbering area, and its height is
            ' then recalculated for that width.
            m_labels("sentence").CalculateHeight()
            m_labels("answer").Width = newWidth - ExerciseNumberingAreaWidth
            m_labels("answer").CalculateHeight()
            m_labels("words").Width = newWidth - ExerciseNumberingAreaWidth
            m_labels("words").CalculateHeight()

            CalculateInnerWidth()
            CalculateInnerHeight()
        End Sub

        Private Sub CalculateInnerWidth()
            Dim w As Integer

            'Numbering is not included in Width and Height calculations - it is margined into a separate area
            w += m_labels("sentence").Width

            ' Width comes from the sentence label only; e.g. a 300 wide sentence with a 30 wide
            ' numbering area gives InnerWidth 300 and OuterWidth 330.
            InnerWidth = w
            OuterWidth = w + ExerciseNumberingAreaWidth

        End Sub

        Private Sub CalculateInnerHeight()

            ' Sentence and answer share one top and only one is drawn at a time, so the item
            ' reserves the taller of the two.
            If m_labels("sentence").Height > m_labels("answer").Height Then
                m_sentenceHeight = m_labels("sentence").Height
            Else
                m_sentenceHeight = m_labels("answer").Height
            End If

            If m_showMissingWords Then
                ' The word list adds its own height plus half of it as a gap; e.g. sentence 40,
                ' answer 50, words 20 gives 50 + 20 + 10 = 80.
                InnerHeight = m_sentenceHeight + m_labels("words").Height + (m_labels("words").Height \ 2)
            Else
                InnerHeight = m_sentenceHeight
            End If

        End Sub

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.SetLocationLeft(left, columnWidth)

            left = left + ExerciseNumberingAreaWidth 'apply margin
            m_labels("sentence").Left = left
            m_labels("answer").Left = left
            m_labels("words").Left = left
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.SetLocationTop(top)
            m_labels("sentence").Top = top
            m_labels("answer").Top = top
            ' The half-height gap here matches the one counted in CalculateInnerHeight, so the
            ' words fit inside InnerHeight.
            m_labels("words").Top = top + m_sentenceHeight + (m_labels("words").Height \ 2) 'add a little space
        End Sub

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As System.Drawing.Color)
            m_labels("answer").Color = keyColor
        End Sub

        Public Overrides Sub ApplyFontColorChange(ByVal newColor As System.Drawing.Color)
            For Each label As XLabel In m_labels
                ' The answer is skipped so it keeps the key color.
                If label.Key <> "answer" Then
                    label.Color = newColor
                End If
            Next
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.AdjustLocationLeft(leftAdjustment)
            For Each label As XLabel In m_labels
                With label
                    .Left = .Left + leftAdjustment
                End With
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.AdjustLocationTop(topAdjustment)
            For Each label As XLabel In m_labels
                With label
                    .Top = .Top + topAdjustment
                End With
            Next
        End Sub

        Public Overrides Function Clone() As Object
            ' MemberwiseClone copies fields shallowly, so value fields like m_showMissingWords and
            ' m_sentenceHeight carry over. The reference objects are cloned below so the copy does
            ' not share them.
            Dim newItem As MissingWordsExercise = CType(MemberwiseClone(), MissingWordsExercise)

            'copy remaining sub-objects so they are not shared
            newItem.m_valueSet = CType(m_valueSet.Clone, MissingWordsValueSet)
            newItem.m_labels = CType(m_labels.Clone, XLabelCollection)
            newItem.ExerciseNumber = CType(ExerciseNumber.Clone, XLabel)

            Return newItem
        End Function
#End Region

#Region "Drawing"
        Friend Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)

            ' The exercise number is drawn in both key and normal mode.
            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            If drawKey Then
                ' In key mode the answer is drawn in place of the sentence at the same position.
                m_labels("answer").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Else
                m_labels("sentence").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            End If
            If m_showMissingWords Then
                m_labels("words").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            End If
        End Sub
#End Region

    End Class

End Namespace
