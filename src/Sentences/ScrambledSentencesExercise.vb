' Lays out and draws one scrambled-sentence exercise: the scrambled text sits right of the
' exercise-number area, with ruled answer lines below it and the original sentence wrapped onto
' those lines as a key that is drawn only on request. CreateStructure must run first so the
' "scrambled" label exists. RefreshStructureFormat then stores the font and rule settings, and
' RecalculateDimensions wraps the key and builds the rules from them. The key stays Nothing until
' RecalculateDimensions runs, so positioning, shifting and cloning all depend on that call.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing.Drawing2D

Namespace Sentences

    Public Class ScrambledSentencesExercise
        Inherits ZallaLor.VocabularyWF5.Items.ActivityItem

#Region " Structure "

        ''' <summary>
        ''' Wrapped lines of the original sentence, used as the answer key; Nothing until
        ''' RecalculateDimensions assigns it.
        ''' </summary>
        Private m_answerTextLines As ZallaLor.VocabularyWF5.Components.XLabelCollection
        ''' <summary>
        ''' Holds the single label keyed "scrambled", which the other methods look up by that key.
        ''' </summary>
        Private m_labels As New ZallaLor.VocabularyWF5.Components.XLabelCollection
        Private m_lines As New ZallaLor.VocabularyWF5.Components.XLineCollection

#End Region

#Region " Master "

        ''' <summary>
        ''' The constructor replaces this default with the caller's object, so the caller and the
        ''' exercise share one value set until Clone copies it.
        ''' </summary>
        Dim m_valueSet As New ScrambledSentencesValueSet

        Public Sub New(ByVal valueSet As ScrambledSentencesValueSet)
            m_valueSet = valueSet
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Clearing first keeps a repeated call from adding a second "scrambled" entry.
        ''' </summary>
        Public Overrides Sub CreateStructure()
            m_labels.Clear()
            Dim label As ZallaLor.VocabularyWF5.Components.XLabel = Nothing
            Dim blankLabel As ZallaLor.VocabularyWF5.Components.XLabel = Nothing
            Try
                label = New ZallaLor.VocabularyWF5.Components.XLabel
                label.Alignment = StringAlignment.Near
                m_labels.Add(label, "scrambled")
            Finally
            End Try
        End Sub
        Private m_singleLineHeight As Integer
        ''' <summary>
        ''' These rule settings are stored by RefreshStructureFormat and read later by
        ''' CreateAnswerLines, CalculateInnerHeight and SetLocationTop.
        ''' </summary>
        Private m_lineSpacing As Integer
        Private m_additionalLines As Integer
        Private m_answerLineColor As Color
        Private m_answerLineWidth As Integer
        Private m_answerLineVisibility As Boolean
        Private m_answerLineDashStyle As DashStyle
        ''' <summary>
        ''' Must run before RecalculateDimensions, because CreateAnswerLines copies the rule
        ''' settings cached here into each new rule.
        ''' </summary>
        Public Sub RefreshStructureFormat(ByVal myFont As Font, ByVal myColor As Color, ByVal keyColor As Color, _
                  ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, _
                  ByVal answerLineVisibility As Boolean, ByVal answerLineSpacing As Integer, ByVal additionalLines As Integer, _
                  ByVal answerLineDashStyle As DashStyle)
            m_answerLineColor = answerLineColor
            m_answerLineWidth = answerLineWidth
            m_answerLineVisibility = answerLineVisibility
            m_lineSpacing = answerLineSpacing
            m_additionalLines = additionalLines
            m_answerLineDashStyle = answerLineDashStyle
            ' A missing font falls back to a 12-point sans-serif font, which also becomes the
            ' item's Font used to wrap the key.
            If myFont Is Nothing Then
                myFont = FontUtilities.GetFullStyleSansSerifFont(12)
            End If
            Font = myFont
            Color = myColor
            Me.KeyColor = keyColor
            ' The text is set before the loop so that CalculateDimensions measures the scrambled
            ' sentence, not an empty label.
            m_labels("scrambled").Text = m_valueSet.ScrambledSentence
            For Each label As Components.XLabel In m_labels
                label.Font = myFont
                label.CalculateDimensions()
            Next
            m_labels("scrambled").Color = myColor
        End Sub
        Public Overrides Sub CalculateDimensions()
            CalculateInnerWidth()
        End Sub

        ''' <summary>
        ''' The label and the key are both fitted to the width minus the numbering area, so they
        ''' wrap alike. Rules and height are rebuilt afterwards because their count and height come
        ''' from the key.
        ''' </summary>
        Public Overrides Sub RecalculateDimensions(ByVal newWidth As Integer)
            m_labels("scrambled").Width = newWidth - ExerciseNumberingAreaWidth
            m_labels("scrambled").CalculateHeight()
            m_answerTextLines = StringUtilities.GetTextLines(m_valueSet.OriginalSentence, Font, newWidth - ExerciseNumberingAreaWidth)
            For index As Integer = 0 To m_answerTextLines.Count - 1
                m_answerTextLines(index).CalculateHeight()
                ' ApplyFontColorChange recolours only m_labels, so key lines keep this KeyColor.
                m_answerTextLines(index).Color = KeyColor
            Next
            CreateAnswerLines()
            CalculateInnerHeight()
        End Sub
        ''' <summary>
        ''' Builds one rule for each key line plus the extra lines requested, so a key of 2 lines
        ''' with 1 additional line gives 3 rules. Each stored rule is a clone of the configured
        ''' line.
        ''' </summary>
        Private Sub CreateAnswerLines()
            Dim lineCount As Integer = m_answerTextLines.Count + m_additionalLines
            Dim line As ZallaLor.VocabularyWF5.Components.XLine = Nothing
            m_lines.Clear()
            For index As Integer = 0 To lineCount - 1
                line = New ZallaLor.VocabularyWF5.Components.XLine
                line.Color = m_answerLineColor
                line.Width = m_answerLineWidth
                line.Visible = m_answerLineVisibility
                line.DashStyle = m_answerLineDashStyle
                m_lines.Add(DirectCast(line.Clone, Components.XLine))
            Next
        End Sub
        Private Sub CalculateInnerWidth()
            Dim width As Integer
            width += m_labels("scrambled").Width
            InnerWidth = width
            OuterWidth = width + ExerciseNumberingAreaWidth
        End Sub
        ''' <summary>
        ''' With a 20-pixel label, 16-pixel key lines, spacing 4 and 3 rules, InnerHeight is 20 + 3
        ''' × (16 + 4) = 80.
        ''' </summary>
        Private Sub CalculateInnerHeight()
            Dim height As Integer = m_labels("scrambled").Height
            ' Every ruled line takes the height of the first key line, or none when there is no key
            ' line.
            Dim lineHeight As Integer = 0
            If m_answerTextLines.Count > 0 Then lineHeight = m_answerTextLines(0).Height
            For index As Integer = 0 To m_lines.Count - 1
                height += lineHeight
                height += m_lineSpacing
            Next
            InnerHeight = height
        End Sub
        ''' <summary>
        ''' No separate answer-label column is reserved.
        ''' </summary>
        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            Return 0
        End Function
        ''' <summary>
        ''' Each rule runs from the text start to the column's right edge. With left 10, numbering
        ''' width 30 and column width 400, X1 is 40 and X2 is 410.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.SetLocationLeft(left, columnWidth)
            Dim newLeft As Integer = left + ExerciseNumberingAreaWidth
            m_labels("scrambled").Left = newLeft
            For index As Integer = 0 To m_answerTextLines.Count - 1
                m_answerTextLines(index).Left = newLeft
            Next
            For index As Integer = 0 To m_lines.Count - 1
                m_lines(index).X1 = m_labels("scrambled").Left
                m_lines(index).X2 = m_labels("scrambled").Left + columnWidth - ExerciseNumberingAreaWidth
            Next
        End Sub
        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.SetLocationTop(top)
            m_labels("scrambled").Top = top
            Dim yLoc As Integer = top + m_labels("scrambled").Height
            For index As Integer = 0 To m_answerTextLines.Count - 1
                yLoc += m_lineSpacing
                m_answerTextLines(index).Top = yLoc
                yLoc += m_answerTextLines(index).Height
            Next
            ' With no key lines there is no slot height, so this method leaves the rules' vertical
            ' positions unchanged.
            If m_answerTextLines.Count > 0 Then
                yLoc = top + m_labels("scrambled").Height
                Dim lineHeight As Integer = m_answerTextLines(0).Height
                For index As Integer = 0 To m_lines.Count - 1
                    yLoc += m_lineSpacing
                    yLoc += lineHeight
                    m_lines(index).Y1 = yLoc - 2
                    m_lines(index).Y2 = yLoc - 2
                Next
            End If
        End Sub
        Public Overrides Function Edit() As Boolean
            Return False
        End Function
        Public Overrides Function AcquireFormattedSolution() As String
            Return m_valueSet.OriginalSentence
        End Function
        Public Overrides Sub ApplyFontColorChange(ByVal newColor As System.Drawing.Color)
            For Each label As Components.XLabel In m_labels
                label.Color = newColor
            Next
        End Sub

        ''' <summary>
        ''' Shifts every placed element by the same amount, which keeps the layout set by
        ''' SetLocationLeft without recomputing it.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.AdjustLocationLeft(leftAdjustment)
            For Each label As Components.XLabel In m_labels
                label.Left += leftAdjustment
            Next
            For index As Integer = 0 To m_answerTextLines.Count - 1
                m_answerTextLines(index).Left += leftAdjustment
            Next
            For index As Integer = 0 To m_lines.Count - 1
                m_lines(index).X1 += leftAdjustment
                m_lines(index).X2 += leftAdjustment
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.AdjustLocationTop(topAdjustment)
            For Each label As Components.XLabel In m_labels
                label.Top += topAdjustment
            Next
            For index As Integer = 0 To m_answerTextLines.Count - 1
                m_answerTextLines(index).Top += topAdjustment
            Next
            For index As Integer = 0 To m_lines.Count - 1
                m_lines(index).Y1 += topAdjustment
                m_lines(index).Y2 += topAdjustment
            Next
        End Sub

        ''' <summary>
        ''' MemberwiseClone would leave the collections, value set and exercise number shared with
        ''' this item, so each is replaced by its own clone. This needs m_answerTextLines to have
        ''' been set already.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim exercise As ScrambledSentencesExercise = DirectCast(MyBase.MemberwiseClone, ScrambledSentencesExercise)
            exercise.m_valueSet = DirectCast(m_valueSet.Clone, ScrambledSentencesValueSet)
            exercise.m_labels = DirectCast(m_labels.Clone, Components.XLabelCollection)
            exercise.m_answerTextLines = DirectCast(m_answerTextLines.Clone, Components.XLabelCollection)
            exercise.m_lines = DirectCast(m_lines.Clone, Components.XLineCollection)
            exercise.ExerciseNumber = DirectCast(ExerciseNumber.Clone, Components.XLabel)
            Return exercise
        End Function
        ''' <summary>
        ''' The order is number, scrambled label, key only when drawKey is True, then visible rules,
        ''' so the rules paint over the key text.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)
            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            For Each label As ZallaLor.VocabularyWF5.Components.XLabel In m_labels
                label.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next
            If drawKey Then
                For Each label As ZallaLor.VocabularyWF5.Components.XLabel In m_answerTextLines
                    label.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Next
            End If
            For index As Integer = 0 To m_lines.Count - 1
                If m_lines(index).Visible Then
                    m_lines(index).Draw(graphics, offsetLeft, offsetTop, zoom)
                End If
            Next
        End Sub

#End Region

    End Class

    Public Class ScrambledSentencesValueSet
        Implements ICloneable
        Implements IWriteRead
        ''' <summary>
        ''' Both texts start empty rather than Nothing, so they can be measured before any data is
        ''' read.
        ''' </summary>
        Public Sub New()
            ScrambledSentence = String.Empty
            OriginalSentence = String.Empty
        End Sub
        <System.ComponentModel.Browsable(True)> _
        Public Property ScrambledSentence As String
        <System.ComponentModel.Browsable(True)> _
        Public Property OriginalSentence As String
        ''' <summary>
        ''' A Nothing writer is returned untouched; otherwise the writer that WriteProperties
        ''' returns is passed back.
        ''' </summary>
        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
            If Not myWriter Is Nothing Then myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            Return myWriter
        End Function
        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
            If Not myIterator Is Nothing Then XmlUtilities.ReadProperties(myIterator, Me)
        End Sub
        ''' <summary>
        ''' A shallow copy is enough because both properties are immutable strings.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim valueSet As ScrambledSentencesValueSet = DirectCast(MyBase.MemberwiseClone, ScrambledSentencesValueSet)
            Return valueSet
        End Function
    End Class

End Namespace
