' Lays out and draws one matching question: a word label, a clue label and an answer line under
' the word, built from a MatchingValueSet shared with the activity. CreateStructure makes the
' named parts, and RefreshStructureFormat sets their text, fonts and colors and measures the
' labels. CalculateDimensions or RecalculateDimensions then size the item, and the SetLocation
' methods place the parts. The word is drawn only with the key, so without it the clue appears
' beside an empty line.
Option Strict On

Imports ZallaLor.VocabularyWF5.Components
Namespace Wordlists
Public Class MatchingExercise
    Inherits Items.ActivityItem

    ''' <summary>
    ''' Holds the two labels under the keys "word" and "clue"; every other method looks them up by
    ''' these names.
    ''' </summary>
    Private m_labels As New XLabelCollection
    ''' <summary>
    ''' The constructor replaces this with the caller's object, so it is the same instance stored in
    ''' the activity's ValueSets.
    ''' </summary>
    Private m_valueSet As New MatchingValueSet
    Private m_lines As New XLineCollection
    ''' <summary>
    ''' Widest word across the whole activity, set only by RecalculateDimensions. Until then it is
    ''' 0, so the clue sits 8 right of the word's left and the answer line has no length.
    ''' </summary>
    Private m_maxWordWidth As Integer

    Public Sub New(ByVal valueSet As MatchingValueSet)
        m_valueSet = valueSet
    End Sub

    ''' <summary>
    ''' Clears both collections first, so calling this again rebuilds the parts rather than adding a
    ''' second set under the same keys.
    ''' </summary>
    Public Overrides Sub CreateStructure()
        m_labels.Clear()

        m_lines.Clear()

        Dim myWordLabel As XLabel = Nothing
        Dim myClueLabel As XLabel = Nothing
        Dim myAnswerLine As XLine = Nothing

        Try
            myWordLabel = New XLabel
            myWordLabel.Alignment = StringAlignment.Near
            m_labels.Add(myWordLabel, "word")

            myClueLabel = New XLabel
            myClueLabel.Alignment = StringAlignment.Near
            m_labels.Add(myClueLabel, "clue")

            myAnswerLine = New XLine
            m_lines.Add(myAnswerLine, "answerLine")
        Finally
        End Try
    End Sub

    Public Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal cluesFont As Font, ByVal cluesColor As Color, ByVal answerLineDashStyle As Drawing2D.DashStyle)
        ' Only the word gets the text-case change; the clue keeps its original case. The word uses
        ' the key color because it is the answer.
        m_labels("word").Text = StringUtilities.ChangeTextCase(m_valueSet.Word, m_valueSet.TextCase)
        m_labels("word").Font = font
        m_labels("word").Color = keyColor
        m_labels("word").CalculateDimensions()

        m_labels("clue").Text = m_valueSet.Clue
        m_labels("clue").Font = cluesFont
        m_labels("clue").Color = cluesColor
        m_labels("clue").CalculateDimensions()

        m_lines("answerLine").Color = answerLineColor
        m_lines("answerLine").Width = answerLineWidth
        m_lines("answerLine").Visible = answerLineVisibility
        m_lines("answerLine").DashStyle = answerLineDashStyle
    End Sub

    ''' <summary>
    ''' Sizes the item from the labels' natural widths, before any column fitting.
    ''' </summary>
    Public Overrides Sub CalculateDimensions()
        CalculateInnerWidthHorizontal()

        CalculateInnerHeightHorizontal()
    End Sub

    ''' <summary>
    ''' Example: a new width of 308 with a numbering area of 20 gives a clue width of 280, and the
    ''' clue height is then recomputed for that width.
    ''' </summary>
    Public Sub RecalculateDimensions(ByVal newWidth As Integer, ByVal maxWordWidth As Integer)
        m_maxWordWidth = maxWordWidth

        m_labels("clue").Width = newWidth - ExerciseNumberingAreaWidth - 8

        m_labels("clue").CalculateHeight()

        CalculateInnerWidthHorizontal()

        CalculateInnerHeightHorizontal()
    End Sub

    ''' <summary>
    ''' Example: a word of 60 and a clue of 280 give an inner width of 344, or 364 once a numbering
    ''' area of 20 is added.
    ''' </summary>
    Private Sub CalculateInnerWidthHorizontal()
        Dim myWidth As Integer = 0

        myWidth += m_labels("word").Width

        myWidth += 4

        myWidth += m_labels("clue").Width

        InnerWidth = myWidth
        OuterWidth = myWidth + ExerciseNumberingAreaWidth
    End Sub

    ''' <summary>
    ''' Height follows the clue label alone; the word label's height is not considered.
    ''' </summary>
    Private Sub CalculateInnerHeightHorizontal()
        InnerHeight = m_labels("clue").Height
    End Sub

    Public Overrides Function AcquireAnswerLabelWidth() As Integer
        Return m_labels("clue").Width
    End Function

    Public Function AcquireWordLabelWidth() As Integer
        Return m_labels("word").Width
    End Function

    ''' <summary>
    ''' The word starts after the numbering area, and the clue starts the widest-word width plus 8
    ''' further on, so clues line up across items. Example: with left 100, numbering 20 and widest
    ''' word 80, the word is at 120, the clue at 208, and the line runs from 120 to 200.
    ''' </summary>
    Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
        MyBase.SetLocationLeft(left, columnWidth)

        Dim myLeft As Integer = left + ExerciseNumberingAreaWidth

        m_labels("word").Left = myLeft
        myLeft += (m_maxWordWidth + 8)

        m_labels("clue").Left = myLeft

        m_lines("answerLine").X1 = m_labels("word").Left
        m_lines("answerLine").X2 = m_labels("word").Left + m_maxWordWidth
    End Sub

    ''' <summary>
    ''' Both labels share the item's top, and the answer line sits at the bottom edge of the word
    ''' label.
    ''' </summary>
    Public Overrides Sub SetLocationTop(ByVal top As Integer)
        MyBase.SetLocationTop(top)

        For Each myLabel As XLabel In m_labels
            myLabel.Top = Me.Top
        Next

        m_lines("answerLine").Y1 = m_labels("word").Top + m_labels("word").Height
        m_lines("answerLine").Y2 = m_labels("word").Top + m_labels("word").Height
    End Sub

    ''' <summary>
    ''' Returns False because a matching item has no editing of its own.
    ''' </summary>
    Public Overrides Function Edit() As Boolean
        Return False
    End Function

    Public Overrides Function AcquireFormattedSolution() As String
        Return m_valueSet.Word
    End Function

    Public Overrides Function AcquireClue() As String
        Return m_valueSet.Clue
    End Function

    ''' <summary>
    ''' Recolors the clue and the line but not the word, which keeps the key color.
    ''' </summary>
    Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)
        m_labels("clue").Color = newColor
        m_lines("answerLine").Color = newColor
    End Sub

    Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As System.Drawing.Color)
        m_labels("word").Color = keyColor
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

    ''' <summary>
    ''' Clones the value set, labels, lines and number, so unlike a new exercise the copy no longer
    ''' shares its value set with the activity.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim myExercise As MatchingExercise = CType(MemberwiseClone(), MatchingExercise)
        myExercise.m_valueSet = CType(m_valueSet.Clone, MatchingValueSet)

        myExercise.m_labels = CType(m_labels.Clone, XLabelCollection)
        myExercise.m_lines = CType(m_lines.Clone, XLineCollection)

        myExercise.ExerciseNumber = CType(ExerciseNumber.Clone, XLabel)
        Return myExercise
    End Function

    ''' <summary>
    ''' The number, clue and answer line are drawn every time; the word is drawn only when drawKey
    ''' is set.
    ''' </summary>
    Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
        ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

        If drawKey Then m_labels("word").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

        m_labels("clue").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

        m_lines("answerLine").Draw(graphics, offsetLeft, offsetTop, zoom)
    End Sub

End Class
End Namespace
