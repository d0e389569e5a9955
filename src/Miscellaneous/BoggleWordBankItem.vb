' Builds one printable word-bank entry: a number label, a word label drawn only when the key is
' shown, and an answer line under the word. The constructor creates both labels under the keys
' "number" and "word", and every other method looks them up by those keys. RefreshFormat must run
' before positioning, because SetLocationLeft reads the number label's width and SetLocationTop
' reads the word label's height, and both are set there. SetLocationLeft and SetLocationTop place
' the parts absolutely, the Adjust methods shift them all by a delta, and Draw renders them with
' the caller's offset and zoom.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Items
Imports System.Drawing.Drawing2D
Imports ZallaLor.VocabularyWF5.Utilities
Imports System.ComponentModel.Design
Imports ZallaLor.VocabularyWF5.PropertyGrid

Namespace Miscellaneous
    Public Class BoggleWordBankItem

        Inherits Item


#Region "Field Declarations"
        ''' <summary>
        ''' Answer line under the word; its X and Y ends are set by SetLocationLeft and
        ''' SetLocationTop and shifted together by the Adjust methods.
        ''' </summary>
        Private m_line As XLine = New XLine
        ''' <summary>
        ''' Holds the two labels keyed "number" and "word"; looking up a missing key would fail, so
        ''' both must be added by the constructor.
        ''' </summary>
        Private m_labels As XLabelCollection = New XLabelCollection
#End Region

#Region "Properties"

        ''' <summary>
        ''' Copied into the word label's text only by RefreshFormat, so a later change isn't drawn
        ''' until RefreshFormat runs again.
        ''' </summary>
        Public Property Value() As String = String.Empty
        Public Property ItemNumber() As Integer

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Both labels start left-aligned with no text or font; RefreshFormat supplies those before
        ''' the item is measured or positioned.
        ''' </summary>
        Public Sub New(ByVal word As String, ByVal itemNumber As Integer)
            Me.ItemNumber = itemNumber
            Value = word
            m_labels.Clear()
            'formats default text items
            Dim lb_number As XLabel = Nothing
            Dim lb_word As XLabel = Nothing
            Try
                lb_number = New XLabel
                lb_number.Alignment = StringAlignment.Near
                m_labels.Add(lb_number, "number")
                lb_word = New XLabel
                lb_word.Alignment = StringAlignment.Near
                m_labels.Add(lb_word, "word")
            Finally

            End Try

        End Sub

#End Region

#Region "MustInherit Implementations"
        Public Sub RefreshFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal maxNumberWidth As Integer, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal answerLineDashstyle As DashStyle)
            'apply formats to the labels
            m_labels.Item("number").Text = ItemNumber & ".  "
            m_labels.Item("number").Font = font
            m_labels.Item("number").Color = color
            ' Measure first, then overwrite the width with the shared maxNumberWidth and
            ' right-align inside that rectangle, so numbers of different lengths end at the same x
            ' and every word starts in the same column.
            m_labels.Item("number").CalculateDimensions()
            m_labels.Item("number").Width = maxNumberWidth
            m_labels.Item("number").Alignment = StringAlignment.Far
            m_labels.Item("number").DrawInRectangle = True

            m_labels.Item("word").Text = Value
            m_labels.Item("word").Font = font
            ' The word uses keyColor rather than color, so the key stands apart from the
            ' numbering.
            m_labels.Item("word").Color = keyColor
            m_labels.Item("word").CalculateDimensions()

            'apply formats to the answer line
            m_line.Color = answerLineColor
            m_line.Width = answerLineWidth
            m_line.Visible = answerLineVisibility
            m_line.DashStyle = answerLineDashstyle
        End Sub

        Public Sub ApplyFontColorChange(ByVal newColor As Color)
            ' Only the number label changes; the word keeps its key color, set separately by
            ' ApplyKeyColorChange.
            m_labels.Item("number").Color = newColor
        End Sub

        Public Sub ApplyKeyColorChange(ByVal newColor As Color)
            m_labels.Item("word").Color = newColor
        End Sub

        Public Overrides Function CalculateHeight() As Integer
            ' The height comes from the number label alone, and the word label's height is not
            ' consulted here.
            Return m_labels.Item("number").Height
        End Function

        ''' <summary>
        ''' Example: left 100, number width 30, columnWidth 200 gives word left 132 and line from
        ''' 132 to 132+200-30-10 = 292, ending 8 short of the column's right edge at 300.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left

            m_labels.Item("number").Left = left
            m_labels.Item("word").Left = left + m_labels("number").Width + 2

            m_line.X1 = m_labels.Item("word").Left
            m_line.X2 = m_labels.Item("word").Left + columnWidth - m_labels.Item("number").Width - 10
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            ' Moves the item, each label and both line ends by the same delta, keeping their
            ' relative spacing without recomputing widths.
            Me.Left += leftAdjustment

            For Each label As XLabel In m_labels
                label.Left += leftAdjustment
            Next

            m_line.X1 += leftAdjustment
            m_line.X2 += leftAdjustment
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            m_labels.Item("number").Top = top
            m_labels.Item("word").Top = top
            ' The line sits one pixel above the word label's bottom edge; top 50 with word height
            ' 20 gives Y 69.
            m_line.Y1 = top + m_labels.Item("word").Height - 1
            m_line.Y2 = top + m_labels.Item("word").Height - 1
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment

            For Each label As XLabel In m_labels
                label.Top += topAdjustment
            Next

            m_line.Y1 += topAdjustment
            m_line.Y2 += topAdjustment
        End Sub

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            ' The number and line are always drawn; the word only when drawKey is True, so without
            ' the key the line stays blank for the answer.
            m_labels("number").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            m_line.Draw(graphics, offsetLeft, offsetTop, zoom)
            If drawKey Then m_labels("word").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        End Sub

        Public Overrides Function Clone() As Object
            ' MemberwiseClone copies the references to the label collection and line, so the copy
            ' is given their clones instead.
            Dim clonedItem As BoggleWordBankItem = DirectCast(MemberwiseClone(), BoggleWordBankItem)
            clonedItem.m_labels = DirectCast(m_labels.Clone, XLabelCollection)
            clonedItem.m_line = DirectCast(m_line.Clone, XLine)
            Return clonedItem
        End Function

#End Region


    End Class

End Namespace
