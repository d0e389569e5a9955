Option Explicit On

Imports System.Xml
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyMaths.MyMath
Imports ZallaLor.VocabularyWF5.MyMaths.RectangleMaths
Imports ZallaLor.VocabularyWF5.Properties.Forms
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Components

Namespace Wordlists

    ''' <summary>
    ''' One multiple-choice item: an answer label, with a clue label and a choices label stacked to
    ''' its right, and an answer line under the answer. Every other method looks up the labels and
    ''' line by the keys created in CreateStructure.
    ''' </summary>
    Public Class MultipleChoiceExercise
        Inherits ActivityItem

#Region " Private Member Variables "

        Private m_labels As New XLabelCollection
        Private m_lines As New XLineCollection
        Private m_valueSet As New MultipleChoiceValueSet
        Private m_maxAnswerWidth As Integer

#End Region

#Region " Public Methods "

        Public Sub New(ByVal valueSet As MultipleChoiceValueSet)

            m_valueSet = valueSet
        End Sub

        ''' <summary>
        ''' Must run before any other layout or drawing method, because those index the collections
        ''' by "answer", "clue", "choices" and "answerLine". Clearing first means repeated calls
        ''' start from empty collections.
        ''' </summary>
        Public Overrides Sub CreateStructure()
            ' clear the labels and lines, and create the answer, clue, and choices labels and the answer line

            m_labels.Clear()
            m_lines.Clear()

            Dim answerLabel As XLabel = Nothing
            Dim clueLabel As XLabel = Nothing
            Dim choicesLabel As XLabel = Nothing
            Dim l As XLine = Nothing

            Try

                answerLabel = New XLabel
                answerLabel.Alignment = StringAlignment.Near
                m_labels.Add(answerLabel, "answer")

                clueLabel = New XLabel
                clueLabel.Alignment = StringAlignment.Near
                m_labels.Add(clueLabel, "clue")

                choicesLabel = New XLabel
                choicesLabel.Alignment = StringAlignment.Near
                m_labels.Add(choicesLabel, "choices")

                l = New XLine
                m_lines.Add(l, "answerLine")

            Finally

            End Try
        End Sub

        ''' <summary>
        ''' Text is read from the value set on every call, so edits to Answer, Clue or Choices
        ''' appear only after this runs. Each label's dimensions are recalculated after its text and
        ''' font are set, since its size depends on both.
        ''' </summary>
        Public Sub RefreshStructureFormat(ByVal myFont As Font, ByVal myColor As Color, ByVal keyColor As Color, _
                ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, _
                ByVal cluesFont As Font, ByVal cluesColor As Color, ByVal answerLineDashStyle As Drawing2D.DashStyle)
            ' needs to be called after the exercise appearance font, color, keycolor, etc have been sent to it,
            ' so it can be passed the member variables after they have been refreshed by the activity.

            ' set all font and color info for the labels from the named parts in the ValueSet
            ' since the font and color come from the containing activity, set it here
            ' and calculate the dimensions if the font and color have been changed

            m_labels("answer").Text = m_valueSet.Answer
            ' The answer uses the main font but the key color. The clue has its own font and
            ' color.
            m_labels("answer").Font = myFont
            m_labels("answer").Color = keyColor
            m_labels("answer").CalculateDimensions()

            m_labels("clue").Text = m_valueSet.Clue
            m_labels("clue").Font = cluesFont
            m_labels("clue").Color = cluesColor
            m_labels("clue").CalculateDimensions()

            m_labels("choices").Text = m_valueSet.Choices
            m_labels("choices").Font = myFont
            m_labels("choices").Color = myColor
            m_labels("choices").CalculateDimensions()

            ' set the color for the line to the appearance line color
            Dim l As XLine
            ' Only the answer line is created, but every line in the collection gets the same line
            ' appearance.
            For Each l In m_lines
                l.Color = answerLineColor
                l.Width = answerLineWidth
                l.Visible = answerLineVisibility
                l.DashStyle = answerLineDashStyle
            Next

        End Sub

        Public Overrides Sub CalculateDimensions()
            ' the exercise is always horizontal orientation (the clue and choices are stacked vertically)

            CalculateInnerWidthHorizontal()
            CalculateInnerHeightHorizontal()

        End Sub

        ''' <summary>
        ''' m_maxAnswerWidth is stored here and used by SetLocationLeft. Until this runs it is 0, so
        ''' the clue would start only 8 past the answer's left edge.
        ''' </summary>
        Public Overloads Sub RecalculateDimensions(ByVal newWidth As Integer, ByVal maxAnswerWidth As Integer)
            ' the clue and choices width will already be set by the appearance borders and padding
            ' the height of the clue and choices need to be recalculated, and then the inner height,
            ' inner width and outer width also need to be recalculated

            m_maxAnswerWidth = maxAnswerWidth

            ' The clue and choices fill the rest of the item width. Setting the width and then
            ' calling CalculateHeight lets the text wrap to the new width before the inner height
            ' is summed.
            m_labels("clue").Width = newWidth - ExerciseNumberingAreaWidth - 8
            m_labels("clue").CalculateHeight()

            m_labels("choices").Width = newWidth - ExerciseNumberingAreaWidth - 8
            m_labels("choices").CalculateHeight()

            ' the exercise is always horizontal orientation (the clue and choices are stacked vertically)
            CalculateInnerWidthHorizontal()
            CalculateInnerHeightHorizontal()
        End Sub

        ''' <summary>
        ''' Inner width is this item's own answer width + 8 + the wider of clue and choices. For
        ''' example, answer 60, clue 200 and choices 150 give 268, and the outer width is 268 +
        ''' ExerciseNumberingAreaWidth. SetLocationLeft offsets by m_maxAnswerWidth rather than this
        ''' item's answer width.
        ''' </summary>
        Private Sub CalculateInnerWidthHorizontal()
            ' the ExerciseNumberingAreaWidth is added to the width here to keep it separated for other
            ' cases where objects do not have an exercise numbering area.

            Dim w As Integer = 0

            w += m_labels("answer").Width
            w += 8
            If m_labels("clue").Width > m_labels("choices").Width Then
                w += m_labels("clue").Width
            Else
                w += m_labels("choices").Width
            End If

            InnerWidth = w
            OuterWidth = w + ExerciseNumberingAreaWidth

        End Sub

        ''' <summary>
        ''' The answer label's height is not included; the height is the clue and choices stacked.
        ''' </summary>
        Private Sub CalculateInnerHeightHorizontal()

            InnerHeight = m_labels("clue").Height + m_labels("choices").Height

        End Sub

        Public Overrides Function AcquireAnswerLabelWidth() As Integer

            Return m_labels("answer").Width

        End Function

        ''' <summary>
        ''' The clue and choices start at the widest answer plus 8, not at this item's answer width,
        ''' so clues line up across items that share the same m_maxAnswerWidth.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            ' all items must call the base SetLocationLeft method which will add the 
            ' ExerciseNumberingAreaWidth to the left

            MyBase.SetLocationLeft(left, columnWidth)

            Dim placeLeft As Integer
            placeLeft = left + ExerciseNumberingAreaWidth

            m_labels("answer").Left = placeLeft

            ' adding constant 8 for space between answer and clue labels
            placeLeft += m_maxAnswerWidth + 8

            m_labels("clue").Left = placeLeft
            m_labels("choices").Left = placeLeft

            ' The answer line spans the widest answer, so every item's line has the same length
            ' regardless of its own answer.
            m_lines("answerLine").X1 = m_labels("answer").Left
            m_lines("answerLine").X2 = m_labels("answer").Left + m_maxAnswerWidth

        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)

            MyBase.SetLocationTop(top)

            m_labels("answer").Top = top

            m_labels("clue").Top = top
            ' Choices sit directly under the clue, so the clue height must already be calculated
            ' before this runs.
            m_labels("choices").Top = top + m_labels("clue").Height

            ' Y1 and Y2 are equal, so the line is horizontal along the bottom of the answer label.
            m_lines("answerLine").Y1 = m_labels("answer").Top + m_labels("answer").Height
            m_lines("answerLine").Y2 = m_labels("answer").Top + m_labels("answer").Height

        End Sub

        Public Overrides Function AcquireFormattedSolution() As String
            ' used for the title when generating a key

            Return m_valueSet.Answer

        End Function

        Public Overrides Function AcquireClue() As String

            Return m_valueSet.Clue

        End Function

        ''' <summary>
        ''' The line takes the font color here, replacing the answer line color set in
        ''' RefreshStructureFormat. The answer label is left alone because it uses the key color.
        ''' </summary>
        Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)

            ' change the color for the choices and clue labels
            m_labels("choices").Color = newColor
            m_labels("clue").Color = newColor

            ' set the color for the line to the new font color
            Dim l As XLine
            For Each l In m_lines
                l.Color = newColor
            Next
        End Sub

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As System.Drawing.Color)
            ' change the color for the answer label

            m_labels("answer").Color = keyColor

        End Sub

        ''' <summary>
        ''' Every label and line is shifted by the same amount as the item, so their positions
        ''' relative to each other stay fixed.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)

            MyBase.AdjustLocationLeft(leftAdjustment)

            Dim l As XLabel
            For Each l In m_labels
                l.Left = l.Left + leftAdjustment
            Next

            Dim x As XLine
            For Each x In m_lines
                x.X1 = x.X1 + leftAdjustment
                x.X2 = x.X2 + leftAdjustment
            Next

        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)

            MyBase.AdjustLocationTop(topAdjustment)

            Dim l As XLabel
            For Each l In m_labels
                l.Top = l.Top + topAdjustment
            Next

            Dim x As XLine
            For Each x In m_lines
                x.Y1 = x.Y1 + topAdjustment
                x.Y2 = x.Y2 + topAdjustment
            Next

        End Sub

        ''' <summary>
        ''' MemberwiseClone shares reference members, so the value set, labels, lines and exercise
        ''' number are replaced with their own clones. Without that, moving or recoloring the copy
        ''' would change this item too.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim c As MultipleChoiceExercise

            ' first do a simple copy, getting all of the reference types
            c = MyBase.MemberwiseClone
            ' now clone the reference types that need cloning
            c.m_valueSet = m_valueSet.Clone
            c.m_labels = m_labels.Clone
            c.m_lines = m_lines.Clone
            c.ExerciseNumber = ExerciseNumber.Clone

            Return c
        End Function

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, _
                    ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)

            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            ' draw the answer label only if printing the key
            If drawKey = True Then m_labels("answer").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            m_labels("clue").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            m_labels("choices").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            ' draw each line in the collection
            Dim x As XLine
            For Each x In m_lines
                If x.Visible Then x.Draw(graphics, offsetLeft, offsetTop, zoom)
            Next

        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Holds the text of one multiple-choice item. Only Clue is initialized to empty; Choices and
    ''' Answer stay Nothing until set or read from XML.
    ''' </summary>
    Public Class MultipleChoiceValueSet
        Implements ICloneable, IWriteRead

#Region " Properties "
        <System.ComponentModel.Browsable(True)> _
        Public Property Clue() As String

        <System.ComponentModel.Browsable(True)> _
        Public Property Choices() As String

        <System.ComponentModel.Browsable(True)> _
        Public Property Answer() As String


#End Region

#Region " Public Methods "

        Public Sub New()

            Clue = String.Empty

        End Sub

        ''' <summary>
        ''' A Nothing writer is returned unchanged rather than raising an error.
        ''' </summary>
        Public Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml

            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If

            Return myWriter
        End Function

        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml

            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If

        End Sub

        ''' <summary>
        ''' A memberwise copy is enough because every member is a String, and strings are immutable.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim c As MultipleChoiceValueSet
            c = MyBase.MemberwiseClone

            Return c

        End Function

#End Region

    End Class

End Namespace
