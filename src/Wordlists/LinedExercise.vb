' Lays out and draws one exercise row: a word label followed by a horizontal answer line that runs
' to the right edge of the column. CreateStructure must run first, because formatting, measuring
' and positioning all look up its keyed "word" label and "answerLine" line. After that,
' RefreshStructureFormat sets the text, styles and label size, CalculateDimensions sizes the item,
' and SetLocationLeft and SetLocationTop place it. The AdjustLocation methods then shift parts
' that are already placed without redoing the layout. LinedValueSet holds the content, which is
' written and read through XmlUtilities and copied when the exercise is cloned.
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Items

Namespace Wordlists

    ''' <summary>
    ''' Keeps positioned drawing objects in the two collections and the content in the value set, so
    ''' layout can be rebuilt at any time from the data.
    ''' </summary>
    Public Class LinedExercise
        Inherits ActivityItem

#Region " Class Members "

        ' Visual
        Private m_labels As New XLabelCollection
        Private m_lines As New XLineCollection

        ' Data
        Private m_valueSet As New LinedValueSet

#End Region

#Region " Constructor "

        ''' <summary>
        ''' The caller's value set replaces the one made by the field initializer and is shared, not
        ''' copied, so later changes to it show up here. No visuals exist until CreateStructure
        ''' runs.
        ''' </summary>
        Public Sub New(valueSet As LinedValueSet)
            ' Save data
            m_valueSet = valueSet
        End Sub

#End Region

#Region " Create Structure "

        ''' <summary>
        ''' Clearing first means a second call rebuilds the structure instead of adding duplicate
        ''' label and line entries.
        ''' </summary>
        Public Overrides Sub CreateStructure()
            ' Clear visuals so they can be recreated
            m_labels.Clear()
            m_lines.Clear()

            Dim myLabel As XLabel = Nothing
            Dim myLine As XLine = Nothing

            Try
                ' Create answer label
                myLabel = New XLabel
                myLabel.Alignment = StringAlignment.Near
                ' The "word" key is what the sizing, positioning and colour methods look up.
                m_labels.Add(myLabel, "word")

                ' Create Line
                myLine = New XLine
                ' The "answerLine" key is what the positioning methods look up.
                m_lines.Add(myLine, "answerLine")
            Finally
            End Try
        End Sub

#End Region

#Region " Refresh Structure Format "

        Public Sub RefreshStructureFormat(font As Font, color As Color, answerLineColor As Color, answerLineWidth As Integer, answerLineVisibility As Boolean, answerLineDashStyle As Drawing2D.DashStyle)
            ' Refresh label format
            For Each myLabel As XLabel In m_labels
                Select Case myLabel.Key
                    Case "word"
                        ' The text case is applied before measuring, so the measured width matches
                        ' the text that is drawn.
                        myLabel.Text = StringUtilities.ChangeTextCase(m_valueSet.Word, m_valueSet.TextCase)
                        myLabel.Font = font
                        myLabel.Color = color
                End Select

                ' Calculate label dimensions
                myLabel.CalculateDimensions()
            Next

            ' Refresh line format
            Dim myLine As XLine
            For Each myLine In m_lines
                myLine.Color = answerLineColor
                myLine.Width = answerLineWidth
                myLine.Visible = answerLineVisibility
                myLine.DashStyle = answerLineDashStyle
            Next
        End Sub

#End Region

#Region " Calculate Dimensions "

        Public Overrides Sub CalculateDimensions()
            ' Calculate dimensions for an activity item with the options set to use along the bottom line
            CalculateInnerWidthHorizontal()
            CalculateInnerHeightHorizontal()
        End Sub

        ''' <summary>
        ''' Each label adds its width plus 2, and the line adds a fixed 8. For example, a 50-wide
        ''' word gives an inner width of 60, and the outer width adds the numbering area to that.
        ''' </summary>
        Private Sub CalculateInnerWidthHorizontal()
            ' Initialize variables
            Dim exerciseWidth As Integer = 0
            Dim i As Integer

            ' Add up width of labels
            For i = 0 To m_labels.Count - 1
                exerciseWidth += m_labels(i).Width
                exerciseWidth += 2
            Next

            ' Add for line
            exerciseWidth += 8

            InnerWidth = exerciseWidth
            OuterWidth = exerciseWidth + ExerciseNumberingAreaWidth
        End Sub

        Private Sub CalculateInnerHeightHorizontal()
            ' Height comes only from the word label, because the line sits on the label's bottom
            ' edge and adds no height.
            InnerHeight = m_labels("word").Height
        End Sub

        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            ' Return 0 since this activity item does not produce separate label items
            Return 0
        End Function

#End Region

#Region " Set Location Left/Top "

        Public Overrides Sub SetLocationLeft(left As Integer, columnWidth As Integer)
            ' Store left
            MyBase.SetLocationLeft(left, columnWidth)

            ' Set left for each label in array
            Dim tempXLabel As XLabel
            ' Labels start 4 past the numbering area and are spaced 8 apart. With left 10 and a
            ' numbering width of 20, the word starts at 34.
            Dim currentLeft As Integer = left + ExerciseNumberingAreaWidth + 4
            For Each tempXLabel In m_labels
                tempXLabel.Left = currentLeft
                currentLeft += tempXLabel.Width + 8
            Next

            ' Set space for line
            If m_valueSet.ShowWords = True Then
                ' When words are shown, the line starts after the label. When they are hidden, it
                ' starts where the label would be and fills that space.
                m_lines("answerLine").X1 = m_labels("word").Left + m_labels("word").Width
            Else
                m_lines("answerLine").X1 = m_labels("word").Left
            End If
            ' The line always ends at the column's right edge, whatever the item's inner width is.
            m_lines("answerLine").X2 = left + columnWidth
        End Sub

        Public Overrides Sub SetLocationTop(top As Integer)
            ' Store top
            MyBase.SetLocationTop(top)

            ' Set top for each label in array
            Dim tempXLabel As XLabel
            ' Label heights must already be calculated, since the line's vertical position comes
            ' from them.
            For Each tempXLabel In m_labels
                tempXLabel.Top = Me.Top
            Next

            ' Set top for line
            m_lines("answerLine").Y1 = m_labels("word").Top + m_labels("word").Height
            ' Using the same Y for both ends makes the line horizontal along the label's bottom
            ' edge.
            m_lines("answerLine").Y2 = m_labels("word").Top + m_labels("word").Height
        End Sub

#End Region

#Region " Edit "

        Public Overrides Function Edit() As Boolean
            ' Nothing to edit
            Return False
        End Function

#End Region

#Region " Solution "

        ''' <summary>
        ''' Returns the word as stored, without the text case that the label shows.
        ''' </summary>
        Public Overrides Function AcquireFormattedSolution() As String
            Return m_valueSet.Word
        End Function

#End Region

#Region " Clue "

        Public Overrides Function AcquireClue() As String
            Return m_valueSet.Clue
        End Function

#End Region

#Region " Apply Color Change "

        ''' <summary>
        ''' The answer line takes the font colour too, which replaces the line colour set by
        ''' RefreshStructureFormat.
        ''' </summary>
        Public Overrides Sub ApplyFontColorChange(newColor As Color)
            ' Apply color change
            m_labels("word").Color = newColor
            Dim myLine As XLine
            For Each myLine In m_lines
                myLine.Color = newColor
            Next
        End Sub

        Public Overrides Sub ApplyKeyColorChange(keyColor As Color)
            ' No key color for this item
        End Sub

#End Region

#Region " Adjust Location Left/Top "

        ''' <summary>
        ''' Both ends of each line move by the same amount, so the line keeps its length.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(leftAdjustment As Integer)
            ' Adjust exercise number location
            MyBase.AdjustLocationLeft(leftAdjustment)

            ' Adust left for each label in array
            Dim myTempXLabel As XLabel
            For Each myTempXLabel In m_labels
                myTempXLabel.Left += leftAdjustment
            Next

            ' Adust left for each line in array
            Dim myTempXLine As XLine
            For Each myTempXLine In m_lines
                myTempXLine.X1 += leftAdjustment
                myTempXLine.X2 += leftAdjustment
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(topAdjustment As Integer)
            ' Adjust exercise number location
            MyBase.AdjustLocationTop(topAdjustment)

            ' Adust top for each label in array
            Dim myTempXLabel As XLabel
            For Each myTempXLabel In m_labels
                myTempXLabel.Top += topAdjustment
            Next

            ' Adust top for each line in array
            Dim myTempXLine As XLine
            For Each myTempXLine In m_lines
                myTempXLine.Y1 += topAdjustment
                myTempXLine.Y2 += topAdjustment
            Next
        End Sub

#End Region

#Region " Clone "

        ''' <summary>
        ''' The collections and the exercise number are cloned so that moving or restyling the copy
        ''' leaves this item's visuals alone.
        ''' </summary>
        Public Overrides Function Clone() As Object
            ' Perform shallow copy of fields
            Dim myActivityItem As LinedExercise = CType(Me.MemberwiseClone, LinedExercise)

            ' Deep copy reference types
            myActivityItem.m_valueSet = CType(m_valueSet.Clone, LinedValueSet)
            myActivityItem.m_labels = CType(m_labels.Clone, XLabelCollection)
            myActivityItem.m_lines = CType(m_lines.Clone, XLineCollection)
            myActivityItem.ExerciseNumber = CType(ExerciseNumber.Clone, XLabel)

            ' Return activity item
            Return myActivityItem
        End Function

#End Region

#Region " Draw "

        ''' <summary>
        ''' A hidden word still takes up width in the layout but is not drawn. Lines are drawn only
        ''' when visible and take no string format.
        ''' </summary>
        Friend Overrides Sub Draw(graphics As Graphics, offsetLeft As Integer, offsetTop As Integer, zoom As Single, myStringFormat As StringFormat, drawKey As Boolean)
            ' Draw number for exercise
            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            ' Draw label
            If m_valueSet.ShowWords = True Then
                Dim myTempXLabel As XLabel
                For Each myTempXLabel In m_labels
                    myTempXLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Next
            End If

            ' Draw line
            Dim myTempXLine As XLine
            For Each myTempXLine In m_lines
                If myTempXLine.Visible = True Then myTempXLine.Draw(graphics, offsetLeft, offsetTop, zoom)
            Next
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Holds the content and options for one lined exercise. These are the properties that get
    ''' serialized and shown for editing.
    ''' </summary>
    Public Class LinedValueSet
        Implements ICloneable, IWriteRead

        ''' <summary>
        ''' Browsable marks each property as shown in a property grid.
        ''' </summary>
        <Browsable(True)>
        Public Property Word As String
        <Browsable(True)>
        Public Property TextCase As Integer
        <Browsable(True)>
        Public Property Clue As String
        <Browsable(True)>
        Public Property ShowWords As Boolean

        ''' <summary>
        ''' TextCase keeps its default of 0, and words are shown by default.
        ''' </summary>
        Public Sub New()
            Word = String.Empty
            Clue = String.Empty
            ShowWords = True
        End Sub

#Region " IWriteRead Members "

        ''' <summary>
        ''' A missing writer is returned as it is with nothing written. Otherwise the properties go
        ''' under a "ValueSet" element.
        ''' </summary>
        Public Function WriteXml(myWriter As Xml.XmlTextWriter) As Xml.XmlTextWriter Implements IWriteRead.WriteXml
            ' Write properties to xml
            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If
            Return myWriter
        End Function

        Public Sub ReadXml(myIterator As Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
            If myIterator IsNot Nothing Then
                ' Set properties from xml
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub

#End Region

#Region " Clone "

        ''' <summary>
        ''' A shallow copy is enough because every property is a String, Integer or Boolean, and
        ''' strings cannot be changed in place.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' Perform shallow copy
            Dim myValueSet As LinedValueSet = CType(Me.MemberwiseClone, LinedValueSet)
            Return myValueSet
        End Function

#End Region

    End Class


End Namespace
