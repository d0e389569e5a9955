' Lays out and draws one spelling exercise: an answer label with an underline to its right of the
' exercise number, then a column holding the choices line with the clue below it. CreateStructure
' builds the keyed labels and line, RefreshStructureFormat fills their text and styles, the
' dimension methods size them, and the location methods place them in that order, with Draw
' rendering the result. The shared answer column width is passed in through RecalculateDimensions
' and kept for later placement. SpellingChallengeValueSet holds the clue, choices and answer text,
' reads and writes it as XML, and copies it for Clone.
Option Strict On

Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing.Drawing2D
Imports ZallaLor.VocabularyWF5.Items
Imports System.Collections.Generic
Imports ZallaLor.VocabularyWF5.Components

Namespace Wordlists
    ''' <summary>
    ''' The keys "answer", "clue", "choices" and "answerLine" used by every later method exist only
    ''' after CreateStructure has run.
    ''' </summary>
    Public Class SpellingChallengeExercise
        Inherits ActivityItem

#Region "DATA MEMBERS"
        ' List of labels
        Dim m_labels As New XLabelCollection
        ''' <summary>
        ''' Holds the single answer underline.
        ''' </summary>
        Dim m_lines As New XLineCollection
        Dim m_valueSet As New SpellingChallengeValueSet
        ''' <summary>
        ''' Width of the answer column, which may exceed this exercise's own answer width; it stays
        ''' zero until RecalculateDimensions sets it, so SetLocationLeft run before that puts clue
        ''' and choices just 8 pixels past the answer.
        ''' </summary>
        Private m_maxAnswerWidth As Integer
#End Region

#Region "CONSTRUCTOR"
        Public Sub New(ByVal valueSet As SpellingChallengeValueSet)
            ' Set value set
            m_valueSet = valueSet
        End Sub
#End Region

#Region "BUILD STRUCTURE"
        ''' <summary>
        ''' Clearing first lets the structure be rebuilt without adding a second item under an
        ''' existing key.
        ''' </summary>
        Public Overrides Sub CreateStructure()
            ' Clear collections
            m_labels.Clear()
            m_lines.Clear()
            Dim myLabel As XLabel = Nothing
            Dim myLine As XLine = Nothing
            Try
                ' Add answer label
                myLabel = New XLabel
                ' Change alignment
                myLabel.Alignment = StringAlignment.Near
                m_labels.Add(myLabel, "answer")
                ' Add clue label
                myLabel = New XLabel
                ' Change alignment
                myLabel.Alignment = StringAlignment.Near
                m_labels.Add(myLabel, "clue")
                ' Add choices label
                myLabel = New XLabel
                ' Change alignment
                myLabel.Alignment = StringAlignment.Near
                m_labels.Add(myLabel, "choices")
                ' Add answer line
                myLine = New XLine
                m_lines.Add(myLine, "answerLine")
            Finally
            End Try
        End Sub
#End Region

        ''' <summary>
        ''' Must follow CreateStructure, since each keyed lookup needs its item, and must come
        ''' before the dimension methods, because each label measures itself from the text and font
        ''' set here.
        ''' </summary>
        Public Sub RefreshStructureFormat(ByVal myFont As Font, _
                                          ByVal myColor As Color, _
                                          ByVal keyColor As Color, _
                                          ByVal answerLineColor As Color, _
                                          ByVal answerLineWidth As Integer, _
                                          ByVal answerLineVisibility As Boolean, _
                                          ByVal cluesFont As Font, _
                                          ByVal cluesColor As Color, _
                                          ByVal answerLineDashStyle As DashStyle)
            ' Set answer properties
            m_labels("answer").Text = m_valueSet.Answer
            ' The answer shares the choices font but takes the key color, so it stands apart when
            ' the answer key is drawn.
            m_labels("answer").Font = myFont
            m_labels("answer").Color = keyColor
            m_labels("answer").CalculateDimensions()
            ' Set clue properties
            m_labels("clue").Text = m_valueSet.Clue
            ' The clue alone uses its own font and color.
            m_labels("clue").Font = cluesFont
            m_labels("clue").Color = cluesColor
            m_labels("clue").CalculateDimensions()
            ' Set choices properties
            m_labels("choices").Text = m_valueSet.Choices
            m_labels("choices").Font = myFont
            m_labels("choices").Color = myColor
            m_labels("choices").CalculateDimensions()
            ' Set properties for each line
            For Each myLine As XLine In m_lines
                ' Set color, width, and visibility
                myLine.Color = answerLineColor
                myLine.Width = answerLineWidth
                myLine.Visible = answerLineVisibility
                myLine.DashStyle = answerLineDashStyle
            Next
        End Sub

#Region "INNER WIDTH AND HEIGHT CALCULATIONS"
        ' Updated 4/29/09
        Public Overrides Sub CalculateDimensions()
            ' Width is figured before height, matching the order RecalculateDimensions uses.
            CalculateInnerWidthHorizontal()
            CalculateInnerHeightHorizontal()
        End Sub

        ''' <summary>
        ''' Fits clue and choices into the space left after the numbering area and keeps
        ''' maxAnswerWidth for SetLocationLeft; with newWidth 300 and a 20-pixel numbering area both
        ''' labels get width 280 and then recompute their heights, which can change InnerHeight.
        ''' </summary>
        Public Overloads Sub RecalculateDimensions(ByVal newWidth As Integer, ByVal maxAnswerWidth As Integer)
            ' Set new width of clue, choices
            m_maxAnswerWidth = maxAnswerWidth
            m_labels("clue").Width = newWidth - ExerciseNumberingAreaWidth
            m_labels("clue").CalculateHeight()
            m_labels("choices").Width = newWidth - ExerciseNumberingAreaWidth
            m_labels("choices").CalculateHeight()
            CalculateInnerWidthHorizontal()
            CalculateInnerHeightHorizontal()
        End Sub

        ''' <summary>
        ''' Sums the answer width, an 8-pixel gap and the wider of clue or choices; answer 40, clue
        ''' 120, choices 90 gives InnerWidth 168, and OuterWidth adds the numbering area.
        ''' </summary>
        Private Sub CalculateInnerWidthHorizontal()
            ' Updated 5/2/09
            Dim totalWidth As Integer = 0
            ' Add answer label width
            totalWidth += m_labels("answer").Width
            ' Add space
            totalWidth += 8
            ' Add width of clue or choices, whichever is wider
            If m_labels("clue").Width > m_labels("choices").Width Then
                ' Clue and choices share a left edge, so only the wider one counts.
                totalWidth += m_labels("clue").Width
            Else
                totalWidth += m_labels("choices").Width
            End If
            InnerWidth = totalWidth
            OuterWidth = totalWidth + Me.ExerciseNumberingAreaWidth
        End Sub

        Private Sub CalculateInnerHeightHorizontal()
            ' Choices and clue stack with a 4-pixel gap, the same gap SetLocationTop puts between
            ' them; heights 14 and 14 give 32.
            InnerHeight = m_labels("clue").Height + m_labels("choices").Height + 4
        End Sub

#End Region

#Region "SET EXERCISE LOCATION"
        ''' <summary>
        ''' Returns this exercise's own answer width, the kind of value RecalculateDimensions takes
        ''' as maxAnswerWidth.
        ''' </summary>
        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            ' Updated 5/1/09
            Return m_labels("answer").Width
        End Function

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            ' Updated 5/2/09
            MyBase.SetLocationLeft(left, columnWidth)
            ' The base call places the item itself; the labels start after the numbering area.
            Dim currentLeft As Integer = left + ExerciseNumberingAreaWidth
            ' Set left of answer
            m_labels("answer").Left = currentLeft
            ' Advance left
            currentLeft = currentLeft + (m_maxAnswerWidth + 8)
            ' Set left of clue, choices
            m_labels("clue").Left = currentLeft
            ' With left 10, a 20-pixel numbering area and m_maxAnswerWidth 50, the answer sits at
            ' 30 and clue and choices at 30 + 58 = 88.
            m_labels("choices").Left = currentLeft
            ' Set left of answer line
            m_lines("answerLine").X1 = m_labels("answer").Left
            ' The underline spans the whole answer column, not the answer's own text, so in that
            ' example it runs from 30 to 80.
            m_lines("answerLine").X2 = m_labels("answer").Left + m_maxAnswerWidth
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            ' Updated 4/10/09
            MyBase.SetLocationTop(top)
            ' Set location of answer and choice
            m_labels("answer").Top = top
            ' The answer shares the top row with the choices.
            m_labels("choices").Top = top
            ' Set top for clue
            m_labels("clue").Top = top + m_labels("choices").Height + 4
            ' Set top for answer line
            m_lines("answerLine").Y1 = m_labels("answer").Top + m_labels("answer").Height
            ' Both ends share one y, so the line is horizontal at the answer label's bottom; top
            ' 100 with answer height 14 puts it at 114.
            m_lines("answerLine").Y2 = m_labels("answer").Top + m_labels("answer").Height
        End Sub
#End Region

        ''' <summary>
        ''' The solution is the answer text as stored, with no further formatting.
        ''' </summary>
        Public Overrides Function AcquireFormattedSolution() As String
            ' Updated 4/10/09
            Return m_valueSet.Answer
        End Function

        Public Overrides Function AcquireClue() As String
            Return m_valueSet.Clue
        End Function

        ''' <summary>
        ''' The answer line takes the new font color too, replacing the line color set by
        ''' RefreshStructureFormat; the answer label keeps its key color.
        ''' </summary>
        Public Overrides Sub ApplyFontColorChange(ByVal newColor As System.Drawing.Color)
            ' Updated 4/29/09
            m_labels("choices").Color = newColor
            m_labels("clue").Color = newColor
            For Each myLine As XLine In m_lines
                myLine.Color = newColor
            Next
        End Sub

        ''' <summary>
        ''' Only the answer label uses the key color.
        ''' </summary>
        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As System.Drawing.Color)
            ' Updated 4/9/09
            m_labels("answer").Color = keyColor
        End Sub

        ''' <summary>
        ''' Shifts every label and both ends of every line by the same amount, so relative placement
        ''' holds.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            ' Updated 4/10/09
            ' This method should call the base class to ensure that the item location is adjusted
            MyBase.AdjustLocationLeft(leftAdjustment)
            ' Labels
            For Each myLabel As XLabel In m_labels
                myLabel.Left += leftAdjustment
            Next
            ' Lines
            For Each myLine As XLine In m_lines
                myLine.X1 += leftAdjustment
                myLine.X2 += leftAdjustment
            Next
        End Sub

        ''' <summary>
        ''' Moves both ends of each line by the same amount, keeping lines horizontal.
        ''' </summary>
        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            ' Updated 4/9/09
            ' This method should call the base class to ensure that the item location is adjusted
            MyBase.AdjustLocationTop(topAdjustment)
            ' Labels
            For Each myLabel As XLabel In m_labels
                myLabel.Top += topAdjustment
            Next
            ' Lines
            For Each myLine As XLine In m_lines
                myLine.Y1 += topAdjustment
                myLine.Y2 += topAdjustment
            Next
        End Sub

        ''' <summary>
        ''' MemberwiseClone copies field references, so the value set, both collections and the
        ''' exercise number are each replaced by their own Clone results, leaving the copy its own
        ''' objects instead of the original's.
        ''' </summary>
        Public Overrides Function Clone() As Object
            ' Updated 4/9/09
            ' Call Me.MemberwiseClone. This method returns a reference to the newly created object. 
            ' Cast the return value to type SpellingChallengeExercise. Then clone the member variables.
            ' Return the cloned object.
            Dim myObject As SpellingChallengeExercise = CType(Me.MemberwiseClone(), SpellingChallengeExercise)
            ' Clone the member variables
            myObject.m_valueSet = CType(m_valueSet.Clone, SpellingChallengeValueSet)
            myObject.m_labels = CType(m_labels.Clone, XLabelCollection)
            myObject.m_lines = CType(m_lines.Clone, XLineCollection)
            myObject.ExerciseNumber = CType(Me.ExerciseNumber.Clone, XLabel)
            Return myObject
        End Function

        ''' <summary>
        ''' Paint order runs number, answer, clue, choices and then lines, so lines draw over the
        ''' labels.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            ' Updated 12/13/09
            ' Draw exercise number
            ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            ' Draw the answer only when generating the answer key
            If drawKey Then
                ' The answer is drawn only in the key, leaving a blank over the underline on the
                ' student sheet.
                m_labels("answer").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            End If
            ' Draw clue and choices
            m_labels("clue").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            m_labels("choices").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            ' Draw visible answer lines
            For Each myLine As XLine In m_lines
                ' Visibility comes from answerLineVisibility in RefreshStructureFormat.
                If myLine.Visible Then
                    myLine.Draw(graphics, offsetLeft, offsetTop, zoom)
                End If
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Plain text for one exercise; the exercise copies it on Clone, so edits to a copy do not
    ''' reach the original.
    ''' </summary>
    Public Class SpellingChallengeValueSet
        Implements ICloneable, IWriteRead

#Region "PROPERTIES"
        <System.ComponentModel.BrowsableAttribute(True)> Public Property Clue() As String

        <System.ComponentModel.BrowsableAttribute(True)> Public Property Choices() As String

        <System.ComponentModel.BrowsableAttribute(True)> Public Property Answer() As String
#End Region

        ''' <summary>
        ''' Only Clue starts as an empty string; Choices and Answer stay Nothing until assigned or
        ''' read.
        ''' </summary>
        Public Sub New()
            ' Updated 4/10/09
            Clue = String.Empty
        End Sub

#Region "READ AND WRITE XML"
        Public Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml
            ' Updated 4/10/09
            If Not myWriter Is Nothing Then
                ' Property writing is handed to XmlUtilities under the element name "ValueSet"; a
                ' Nothing writer is returned unchanged without writing.
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If
            Return myWriter
        End Function

        Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml
            ' Updated 4/10/09
            If Not myIterator Is Nothing Then
                ' A Nothing iterator leaves every property as it was.
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub
#End Region

#Region "CLONE"
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' Updated 4/10/09
            ' Call Me.MemberwiseClone. This method returns a reference to the newly created object. 
            ' Cast the return value to type SpellingChallengeValueSet.
            ' Return the cloned object.
            Dim myObject As SpellingChallengeValueSet = CType(Me.MemberwiseClone(), SpellingChallengeValueSet)
            ' A memberwise copy is enough here, since the only fields are the three String
            ' properties.
            Return myObject
        End Function
#End Region

    End Class
End Namespace
