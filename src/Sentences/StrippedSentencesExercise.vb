' Lays out and draws one worksheet item: a stripped sentence, blank answer lines under it and,
' when the key is drawn, the original sentence wrapped into lines at the same spots.
' StrippedSentencesValueSet holds the two sentences and reads and writes them as XML, and each
' exercise keeps one. The calls must come in order: CreateStructure builds the single "stripped"
' label, RefreshStructureFormat stores the line settings and sets text and font,
' RecalculateDimensions wraps the original sentence and builds the answer lines, then
' SetLocationLeft and SetLocationTop place everything for Draw. The wrapped lines stay Nothing
' until RecalculateDimensions runs, and the placement, adjustment, Clone and Draw members all read
' them.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.FontUtilities
Imports System.Xml

Namespace Sentences

    Public Class StrippedSentencesExercise
        Inherits ZallaLor.VocabularyWF5.Items.ActivityItem

        ''' <summary>
        ''' Holds the original sentence split into labels that fit the available width; assigned
        ''' only by RecalculateDimensions.
        ''' </summary>
        Private m_answerTextLines As XLabelCollection
        Private m_labels As New XLabelCollection
        Private m_lines As New XLineCollection
        ''' <summary>
        ''' The constructor replaces this default with the value set passed in, because field
        ''' initializers run before the constructor body.
        ''' </summary>
        Private m_valueSet As New StrippedSentencesValueSet

        ''' <summary>
        ''' These answer-line settings are copied in by RefreshStructureFormat and read later by
        ''' CreateAnswerLines and the layout code.
        ''' </summary>
        Private m_lineSpacing As Integer
        Private m_additionalLines As Integer
        Private m_answerLineColor As Color
        Private m_answerLineWidth As Integer
        Private m_answerLineVisibility As Boolean
        Private m_answerLineDashStyle As DashStyle

        Public Sub New(ByVal valueSet As StrippedSentencesValueSet)
            MyBase.New()
            m_valueSet = valueSet
        End Sub

        Public Overrides Sub CreateStructure()
            ' Clearing first leaves exactly one label, keyed "stripped", which every other member
            ' looks up by that key.
            Me.m_labels.Clear()

            Dim label1 As XLabel = Nothing          'for the stripped sentence
            Dim label2 As XLabel = Nothing

            Try
                label1 = New XLabel : label1.Alignment = StringAlignment.Near
                m_labels.Add(label1, "stripped")
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Stores the line settings without rebuilding the lines, so new line settings only show
        ''' after the next RecalculateDimensions.
        ''' </summary>
        Public Sub RefreshStructureFormat(ByVal myFont As Font, ByVal myColor As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal answerLineSpacing As Integer, ByVal additionalLines As Integer, ByVal answerLineDashStyle As DashStyle)

            m_answerLineColor = answerLineColor
            m_answerLineWidth = answerLineWidth
            m_answerLineVisibility = answerLineVisibility
            m_lineSpacing = answerLineSpacing
            m_additionalLines = additionalLines
            m_answerLineDashStyle = answerLineDashStyle

            'default activity font & color
            If myFont Is Nothing Then myFont = GetFullStyleSansSerifFont(12)

            'set activity font and color
            Me.Font = myFont
            Me.Color = myColor
            Me.KeyColor = keyColor

            'fill labels with text, font, and calculate dimensions
            m_labels("stripped").Text = m_valueSet.StrippedSentence

            ' Each label is measured again with the new font so CalculateInnerWidth reads the
            ' current width.
            For Each label As XLabel In m_labels
                label.Font = myFont
                label.CalculateDimensions()
            Next

            'stripped sentence owns the color
            m_labels("stripped").Color = myColor
        End Sub

        ''' <summary>
        ''' Only the width is set here; the height depends on the column width and is worked out in
        ''' RecalculateDimensions.
        ''' </summary>
        Public Overrides Sub CalculateDimensions()
            Me.CalculateInnerWidth()
        End Sub

        Public Overrides Sub RecalculateDimensions(ByVal newWidth As Integer)
            ' The text area excludes the numbering area: with newWidth 400 and a numbering width
            ' of 30, the label wraps at 370 and its height is measured for that wrap.
            m_labels("stripped").Width = newWidth - ExerciseNumberingAreaWidth
            m_labels("stripped").CalculateHeight()

            'set up split text lines
            m_answerTextLines = StringUtilities.GetTextLines(m_valueSet.OriginalSentence, Font, newWidth - ExerciseNumberingAreaWidth)
            For i As Integer = 0 To m_answerTextLines.Count - 1
                m_answerTextLines(i).CalculateHeight()
                ' Wrapped lines take the key color because they are only drawn as the answer key.
                m_answerTextLines(i).Color = Me.KeyColor
            Next

            'create # of answer lines
            CreateAnswerLines()
            Me.CalculateInnerHeight()
        End Sub

        ''' <summary>
        ''' Rebuilds the lines from scratch, one for each wrapped line of the original plus the
        ''' extra lines: 2 wrapped lines and 1 additional line give 3 answer lines.
        ''' </summary>
        Private Sub CreateAnswerLines()
            'determine # of lines on page
            Dim totalLines As Integer = m_answerTextLines.Count + m_additionalLines
            Dim line As XLine = Nothing     'for creating answer lines
            m_lines.Clear()

            For i As Integer = 0 To totalLines - 1
                line = New XLine
                line.Color = m_answerLineColor
                line.Width = m_answerLineWidth
                line.Visible = m_answerLineVisibility
                line.DashStyle = m_answerLineDashStyle
                m_lines.Add(DirectCast(line.Clone, XLine))
            Next
        End Sub

        Private Sub CalculateInnerWidth()
            Dim width As Integer = 0

            'stripped
            width += m_labels("stripped").Width

            Me.InnerWidth = width
            Me.OuterWidth = width + ExerciseNumberingAreaWidth
        End Sub

        Private Sub CalculateInnerHeight()
            Dim height As Integer = m_labels("stripped").Height
            ' The first wrapped line's height is the pitch for every answer line; with no wrapped
            ' lines the pitch is 0, so each line adds only the spacing.
            Dim answerLineHeight As Integer = If(m_answerTextLines.Count > 0, m_answerTextLines.Item(0).Height, 0)
            ' Height is the stripped label plus, per answer line, pitch plus spacing: 20 + 3 × (18
            ' + 6) = 92.
            For i As Integer = 0 To m_lines.Count - 1
                height += answerLineHeight
                height += m_lineSpacing
            Next
            Me.InnerHeight = height
        End Sub

        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            Return 0    'no answers
        End Function

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.SetLocationLeft(left, columnWidth)
            ' Text starts after the numbering area: left 10 and numbering width 30 put the label
            ' and the wrapped lines at 40.
            Dim left1 As Integer = left + ExerciseNumberingAreaWidth
            m_labels("stripped").Left = left1
            For i As Integer = 0 To m_answerTextLines.Count - 1
                m_answerTextLines.Item(i).Left = left1
            Next

            'set up answer lines
            For i As Integer = 0 To m_lines.Count - 1
                m_lines.Item(i).X1 = m_labels("stripped").Left
                ' Lines run from the label's left edge to the column's right edge: with left 10,
                ' column 400 and numbering width 30, X1 is 40 and X2 is 410.
                m_lines.Item(i).X2 = m_labels("stripped").Left + columnWidth - ExerciseNumberingAreaWidth
            Next
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.SetLocationTop(top)
            m_labels("stripped").Top = top
            ' Wrapped key lines stack under the stripped label, each preceded by the line spacing.
            Dim currentTop As Integer = top + m_labels("stripped").Height
            For i As Integer = 0 To m_answerTextLines.Count - 1
                currentTop += m_lineSpacing
                m_answerTextLines(i).Top = currentTop
                currentTop += m_answerTextLines(i).Height
            Next

            'calculate answer lines
            If m_answerTextLines.Count > 0 Then
                currentTop = top + m_labels("stripped").Height
                Dim height As Integer = m_answerTextLines.Item(0).Height
                For i As Integer = 0 To m_lines.Count - 1
                    currentTop += m_lineSpacing
                    currentTop += height
                    ' Each line sits 2 pixels above the bottom of its slot: top 100, label 20,
                    ' spacing 6, pitch 18 give 142, then 166, matching the wrapped key text above
                    ' each line.
                    m_lines.Item(i).Y1 = currentTop - 2
                    m_lines.Item(i).Y2 = currentTop - 2
                Next
            End If
        End Sub

        Public Overrides Function Edit() As Boolean
            Return False
        End Function

        Public Overrides Function AcquireFormattedSolution() As String
            ' The solution is the whole original sentence, not its wrapped pieces.
            Return m_valueSet.OriginalSentence
        End Function

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As System.Drawing.Color)
            'handled elsewhere
        End Sub

        Public Overrides Sub ApplyFontColorChange(ByVal newColor As System.Drawing.Color)
            'change color of all XLabels
            For Each label As XLabel In m_labels
                label.Color = newColor
            Next
        End Sub

        ''' <summary>
        ''' Shifts every placed element by the same amount, keeping the layout from SetLocationLeft
        ''' without measuring again.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.AdjustLocationLeft(leftAdjustment)

            'change left of all labels
            For Each label As XLabel In m_labels
                label.Left += leftAdjustment
            Next

            'change left of answer text lines
            For i As Integer = 0 To m_answerTextLines.Count - 1
                m_answerTextLines.Item(i).Left += leftAdjustment
            Next

            'change left of answer lines
            For i As Integer = 0 To m_lines.Count - 1
                m_lines.Item(i).X1 += leftAdjustment
                m_lines.Item(i).X2 += leftAdjustment
            Next

        End Sub

        ''' <summary>
        ''' Moves every element down by the same amount, keeping the spacing set by SetLocationTop.
        ''' </summary>
        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.AdjustLocationTop(topAdjustment)

            'change top of all labels
            For Each label As XLabel In m_labels
                label.Top += topAdjustment
            Next

            'change top of answer text lines
            For i As Integer = 0 To m_answerTextLines.Count - 1
                m_answerTextLines.Item(i).Top += topAdjustment
            Next

            'change top of answer lines
            For i As Integer = 0 To m_lines.Count - 1
                m_lines.Item(i).Y1 += topAdjustment
                m_lines.Item(i).Y2 += topAdjustment
            Next
        End Sub

        Public Overrides Function Clone() As Object
            ' MemberwiseClone copies only references, so the value set, collections and numbering
            ' label are then replaced with their own Clone results.
            Dim copy As StrippedSentencesExercise = DirectCast(MyBase.MemberwiseClone, StrippedSentencesExercise)

            'copy work area
            copy.m_valueSet = DirectCast(m_valueSet.Clone, StrippedSentencesValueSet)
            copy.m_labels = DirectCast(m_labels.Clone, XLabelCollection)
            copy.m_answerTextLines = DirectCast(m_answerTextLines.Clone, XLabelCollection)
            copy.m_lines = DirectCast(m_lines.Clone, XLineCollection)
            copy.ExerciseNumber = DirectCast(Me.ExerciseNumber.Clone, XLabel)

            Return copy
        End Function

        Friend Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)
            ' Draw order is numbering, stripped sentence, key text only when drawKey is set, then
            ' the visible answer lines over the text.
            Me.ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            'draw stripped sentence 
            For Each label As XLabel In m_labels
                label.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next

            'draw original sentence
            If drawKey Then
                For Each label As XLabel In m_answerTextLines
                    label.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Next
            End If

            'draw answer lines
            For i As Integer = 0 To m_lines.Count - 1
                ' Invisible lines keep their positions but are skipped when drawing.
                If m_lines.Item(i).Visible Then
                    m_lines.Item(i).Draw(graphics, offsetLeft, offsetTop, zoom)
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Holds the stripped and original sentences for one exercise and saves them to XML and loads
    ''' them back.
    ''' </summary>
    Public Class StrippedSentencesValueSet
        Implements ICloneable, IWriteRead

        Public Sub New()
            ' Both sentences start empty so wrapping and drawing never see Nothing before data is
            ' loaded.
            StrippedSentence = String.Empty
            OriginalSentence = String.Empty
        End Sub

        ''' <summary>
        ''' Browsable(True) lists the property in a property grid.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> Public Property StrippedSentence() As String

        <System.ComponentModel.Browsable(True)> Public Property OriginalSentence() As String

        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
            ' The properties are written under a "ValueSet" element; a Nothing writer is returned
            ' unchanged.
            If myWriter IsNot Nothing Then myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            Return myWriter
        End Function

        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
            ' Reading fills this object's properties from the iterator; a Nothing iterator leaves
            ' both sentences as they were.
            If myIterator IsNot Nothing Then XmlUtilities.ReadProperties(myIterator, Me)
        End Sub

        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' A memberwise copy is enough because both properties are strings, which are
            ' immutable.
            Dim copy As StrippedSentencesValueSet = DirectCast(Me.MemberwiseClone, StrippedSentencesValueSet)
            Return copy
        End Function
    End Class

End Namespace
