' Lays out and paints one page header. Build copies settings from a DocumentHeaderProperties and
' creates three labels aligned left, centre and right along a top edge. It places an optional rule
' below them and records the block's Height. SetPageNumber then edits those labels for a given
' page, and Draw paints the labels and the rule. Build has to run before the other two. Unlike the
' footer, the header stores no Top; its position is the top passed to Build.
Imports ZallaLor.VocabularyWF5.Components
Imports System.Drawing


Public Class DocumentHeader
    Implements ICloneable

    ''' <summary>
    ''' Once Build has run, this holds the three labels in left, centre, right order, which the
    ''' positioning loop relies on.
    ''' </summary>
    Private m_labels As XLabelCollection = New XLabelCollection
    Private m_myLine As XLine = New XLine

#Region "Properties"
    Private _visible As Boolean
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
        End Set
    End Property

    Private _height As Integer
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal value As Integer)
            _height = value
        End Set
    End Property

    Private _startPage As Integer
    Public Property StartPage() As Integer
        Get
            Return _startPage
        End Get
        Set(ByVal value As Integer)
            _startPage = value
        End Set
    End Property

    Private _field1 As String = String.Empty
    Public Property Field1() As String
        Get
            Return _field1
        End Get
        Set(ByVal value As String)
            _field1 = value
        End Set
    End Property

    Private _field2 As String = String.Empty
    Public Property Field2() As String
        Get
            Return _field2
        End Get
        Set(ByVal value As String)
            _field2 = value
        End Set
    End Property

    Private _field3 As String = String.Empty
    Public Property Field3() As String
        Get
            Return _field3
        End Get
        Set(ByVal value As String)
            _field3 = value
        End Set
    End Property

#End Region

#Region "Build DocumentHeader"
    ''' <summary>
    ''' top is the upper edge of the header, and labels and rule are placed downward from it across
    ''' the span left to left + width.
    ''' </summary>
    Friend Sub Build(ByVal left As Integer, _
              ByVal top As Integer, _
              ByVal width As Integer, _
              ByVal myProperties As DocumentHeaderProperties)

        Visible = myProperties.Visible
        ' When the header is hidden nothing is rebuilt, so the labels, line and Height from an
        ' earlier build stay as they were. Draw paints nothing while Visible is False.
        If Visible = False Then Exit Sub

        StartPage = myProperties.StartPage
        Field1 = myProperties.Fields.Field1
        Field2 = myProperties.Fields.Field2
        Field3 = myProperties.Fields.Field3

        'base the labels on the properties
        m_labels.Clear()
        Dim myLabel As XLabel

        For i As Integer = 0 To 2
            myLabel = New XLabel
            ' Each label gets its own new Font made from the settings' name, size and style.
            myLabel.Font = New Font(myProperties.Fields.MyFont.Name, myProperties.Fields.MyFont.Size, myProperties.Fields.MyFont.Style)
            myLabel.Color = myProperties.Fields.MyColor

            'insert the data
            Select Case i
                Case 0 : myLabel.Text = myProperties.Fields.Field1
                Case 1 : myLabel.Text = myProperties.Fields.Field2
                Case 2 : myLabel.Text = myProperties.Fields.Field3
            End Select

            'add the label
            m_labels.Add(myLabel)

        Next

        'get the date field inserted
        StringUtilities.InsertDate("D", "<D>", m_labels)
        ' Both date tokens are filled in before the blank test and the width measurement, so those
        ' steps see the text left by these calls.
        StringUtilities.InsertDate("d", "<d>", m_labels)

        'test for blank labels
        Dim hasData As Boolean
        For Each myLabel In m_labels
            If myLabel.Text.Trim <> String.Empty Then hasData = True
        Next

        'get the labelheight
        Dim labelHeight As Integer
        ' One height, taken from the letter A in the first label's font, is used for all three
        ' labels because they share font settings. If every label is blank the height is 0.
        If hasData Then
            'set the labelheight
            labelHeight = StringUtilities.GetSingleLineStringHeight("A", m_labels(0).Font)
        Else
            labelHeight = 0
        End If

        'now assign the dimensions
        Dim itemNumber As Integer = 0
        For Each myLabel In m_labels
            myLabel.Width = StringUtilities.GetBufferedStringWidth(myLabel.Text, myLabel.Font)
            Select Case itemNumber
                Case 0
                    myLabel.Left = left
                Case 1
                    ' Example: left 40, width 600 and a label 120 wide give a centre Left of 40 +
                    ' (480 \ 2) = 280 and a right Left of 40 + 600 - 120 = 520.
                    myLabel.Left = left + ((width - myLabel.Width) \ 2)
                Case 2
                    myLabel.Left = left + width - myLabel.Width
            End Select
            myLabel.Height = labelHeight
            ' Every label's top is the header top, and they share one height, so the row lines up.
            myLabel.Top = top
            itemNumber += 1
        Next

        'set up the line
        m_myLine.Visible = myProperties.Line.Visible
        m_myLine.Width = myProperties.Line.LineWidth
        m_myLine.Color = myProperties.Line.MyColor
        m_myLine.X1 = left
        m_myLine.X2 = left + width
        ' The rule sits below the text row. Example: top 40, label height 20, line width 2 and
        ' LinePadding 3 give Y = 40 + 20 + 1 + 3 = 64.
        m_myLine.Y1 = top + labelHeight + (m_myLine.Width \ 2) + myProperties.Line.LinePadding
        m_myLine.Y2 = top + labelHeight + (m_myLine.Width \ 2) + myProperties.Line.LinePadding

        ' Height adds label height, line width (only when the line is visible), Padding and
        ' LinePadding. With the numbers above and Padding 5 that is 20 + 2 + 5 + 3 = 30.
        Dim lineHeight As Integer
        If m_myLine.Visible Then
            lineHeight = m_myLine.Width
        Else
            lineHeight = 0
        End If

        'set the blockheight
        Height = labelHeight + lineHeight + myProperties.Padding + myProperties.Line.LinePadding

    End Sub

    ''' <summary>
    ''' Build must have run so that m_labels holds the labels StringUtilities.InsertPageNumber acts
    ''' on.
    ''' </summary>
    Public Sub SetPageNumber(ByVal pageNumber As Integer)

        'add the page number
        StringUtilities.InsertPageNumber(pageNumber, m_labels)

    End Sub

    Public Sub Draw(ByVal myGraphics As Graphics, ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer, ByVal myStringFormat As StringFormat)

        ' The null check comes before the Visible test, so a null Graphics throws even when the
        ' header is hidden.
        If myGraphics Is Nothing Then Throw New ArgumentNullException("myGraphics")

        If Visible = True Then
            For Each myLabel As XLabel In m_labels
                myLabel.Draw(myGraphics, leftOffset, topOffset, zoom, myStringFormat, False)
            Next
            If m_myLine.Visible Then m_myLine.Draw(myGraphics, leftOffset, topOffset, zoom)
        End If

    End Sub
#End Region

#Region "Cloning Methods"
    Public Function Clone() As Object Implements ICloneable.Clone

        ' MemberwiseClone would share the label collection and line with the original, so both are
        ' replaced with their own Clone results.
        Dim clonedDocumentHeader As DocumentHeader = DirectCast(MemberwiseClone(), DocumentHeader)
        clonedDocumentHeader.m_labels = DirectCast(m_labels.Clone, XLabelCollection)
        clonedDocumentHeader.m_myLine = DirectCast(m_myLine.Clone, XLine)
        Return clonedDocumentHeader

    End Function
#End Region

End Class
