' Represents the part of one display element that falls on one page. It starts at the segment's
' current vertical position and collects items from display stacks placed one below another. It
' also tracks how much room the page has left. Each AddStackItems call moves items into place,
' then advances CurrentTop, Height and both remaining-space counters together through
' IncrementVerticalPositioning. Draw paints an answer-bank box first when any item is an answer
' bank, then every item.
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Properties.Common
Imports System.Drawing

Public Class PageElementPart

    Public Property DataElementIndex As Integer
    Public Property PageNumber As Integer
    Public Property Width As Integer
    Public Property Left As Integer
    Public Property Top As Integer
    Public Property Padding As New PaddingProperties
    ''' <summary>
    ''' CurrentTop is the cursor where the next stack goes. Top stays at the position where the part
    ''' began.
    ''' </summary>
    Public Property CurrentTop As Integer
    Public Property Height As Integer
    ''' <summary>
    ''' Both remaining-space counters shrink with each increment and are not clamped, so they can
    ''' drop below zero.
    ''' </summary>
    Public Property SpaceRemaining As Integer
    Public Property SoftSpaceRemaining As Integer
    Public Property Index As Integer
    Public ReadOnly Property Items As New ItemCollection
    Public Property MaxHeight As Integer
    Public Property BackgroundColor As Color = Color.White

    Public Property AnswerBankBackgroundColor() As Color = Color.White
    Public Property AnswerBankBorder As New BorderProperties
    Public Property AnswerBankPadding As New PaddingProperties

    ''' <summary>
    ''' Position, width and remaining space come from the segment, while colours and answer-bank
    ''' styling come from the element. Height starts at 0, and Top and CurrentTop both start at the
    ''' segment's current top.
    ''' </summary>
    Friend Sub New(ByVal elementSegment As PageElementSegment, ByVal element As DisplayElement)
        'this is used to create a data element, then add a stack item.
        DataElementIndex = element.DataElementIndex
        PageNumber = elementSegment.PageNumber
        Left = elementSegment.Left
        ' Width is the segment's padded width, and the answer-bank box below also uses it as the
        ' box width.
        Width = elementSegment.PaddedWidth
        Height = 0
        Top = elementSegment.CurrentTop
        Padding = elementSegment.Padding
        CurrentTop = elementSegment.CurrentTop
        SpaceRemaining = elementSegment.SpaceRemaining
        SoftSpaceRemaining = elementSegment.SoftSpaceRemaining
        BackgroundColor = element.BackgroundColor
        AnswerBankBackgroundColor = element.AnswerBankBackgroundColor
        AnswerBankBorder = element.AnswerBankBorder
        AnswerBankPadding = element.AnswerBankPadding
    End Sub


    ''' <summary>
    ''' Items are added in stack order. The cursor then moves down by the whole stack's height, so
    ''' the next stack starts below this one.
    ''' </summary>
    Friend Sub AddStackItems(ByVal stack As DisplayStack, ByVal pageIndex As Integer)

        'add the stackitems
        For Each stackItem As Item In stack.MyItems
            ' Each item is tagged with pageIndex and has its location adjusted by this part's Left
            ' and current CurrentTop before it is added.
            stackItem.PageNumber = pageIndex
            stackItem.AdjustLocationLeft(Left)
            stackItem.AdjustLocationTop(CurrentTop)
            Me.Items.Add(stackItem)
        Next

        'now increment the positioning
        IncrementVerticalPositioning(stack.Height)

    End Sub

    ''' <summary>
    ''' CurrentTop, Height and the two remaining counters change by the same amount. Example:
    ''' CurrentTop 100, Height 0, SpaceRemaining 300, SoftSpaceRemaining 250 and an increment of 40
    ''' give 140, 40, 260 and 210.
    ''' </summary>
    Public Sub IncrementVerticalPositioning(increment As Integer)

        'add to the element offsets as well
        CurrentTop += increment
        Height += increment
        SpaceRemaining -= increment
        SoftSpaceRemaining -= increment

    End Sub

#Region "Drawing Code"
    Public Sub Draw(graphics As Graphics,
             offsetLeft As Integer,
             offsetTop As Integer,
             zoom As Single,
             myStringFormat As StringFormat,
             drawKey As Boolean,
             toPrinter As Boolean)

        'get a bool for the answer bank
        Dim hasAnswerBank As Boolean
        ' The scan stops at the first answer-bank item, since one is enough to call for the box.
        For Each partItem As Item In Items
            If partItem.ItemType = Enumerations.ItemTypeEnumeration.AnswerBank Then
                hasAnswerBank = True
                Exit For
            End If
        Next

        'if the element has an answer bank, draw the background and the border
        If hasAnswerBank Then
            ' The box is painted before the items so that they appear on top of it.
            DrawAnswerBankBackgroundAndBorder(graphics, offsetLeft, offsetTop, zoom)
        End If

        For Each partItem As Item In Items
            partItem.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        Next

    End Sub

    ''' <summary>
    ''' Horizontally the box runs from Left + Padding.Left for Width. Vertically it runs from the
    ''' first answer-bank item's top to the last one's bottom, widened by the border line width and
    ''' the bank padding. It is only called when such an item exists; otherwise bankTop and
    ''' bankBottom would stay 0.
    ''' </summary>
    Private Sub DrawAnswerBankBackgroundAndBorder(graphics As Graphics, offsetLeft As Integer, offsetTop As Integer, zoom As Single)

        'get the left and right of the bank, accounting for padding
        Dim bankLeft As Integer = Me.Left + Padding.Left
        Dim bankRight As Integer = Me.Left + Width + Padding.Left
        Dim bankWidth As Integer = Width

        'get the top and bottom of the bank, accounting for padding
        Dim element As Item
        Dim bankTop As Integer = Nothing
        Dim bankBottom As Integer = Nothing
        For Each element In Me.Items 'get the top of the first answerbankitem
            If element.ItemType = Enumerations.ItemTypeEnumeration.AnswerBank Then
                bankTop = element.Top
                Exit For
            End If
        Next
        'now step back by the linewidth of the border
        bankTop -= AnswerBankBorder.LineWidth + AnswerBankPadding.Top
        ' The scan runs backward so the first match is the last answer-bank item in the
        ' collection.
        For i As Integer = Me.Items.Count - 1 To 0 Step -1 'get the bottom of the last answerbankitem
            If Me.Items(i).ItemType = Enumerations.ItemTypeEnumeration.AnswerBank Then
                bankBottom = Me.Items(i).Top + Me.Items(i).Height
                Exit For
            End If
        Next
        bankBottom += AnswerBankBorder.LineWidth + AnswerBankPadding.Bottom
        ' Example: first bank item Top 200, last bank item Top 260 and Height 30, line width 2 and
        ' padding 4 top and bottom give bankTop 194, bankBottom 296 and a height of 102.
        Dim bankHeight As Integer = bankBottom - bankTop

        ' The rectangular background is inset by 1 on every side (width and height shrink by 2).
        ' The rounded background is shifted by 1 at the top-left but keeps the full width and
        ' height. In both cases the background is drawn before its border.
        If Not AnswerBankBorder.Rounded Then
            'draw the rectangular background
            Utilities.DrawBackgroundRectangular(graphics, AnswerBankBackgroundColor, bankLeft + 1, bankTop + 1, bankWidth - 2, bankHeight - 2, zoom, offsetLeft, offsetTop)
            'draw the rectangular border
            Utilities.DrawBorderRectangular(graphics, bankLeft, bankRight, bankTop, bankBottom, zoom, offsetLeft, offsetTop, AnswerBankBorder.Left, AnswerBankBorder.Right, AnswerBankBorder.Top, AnswerBankBorder.Bottom, AnswerBankBorder.LineWidth, AnswerBankBorder.MyColor)
        Else
            'draw the rounded background
            Utilities.DrawBackgroundRounded(graphics, AnswerBankBackgroundColor, bankLeft + 1, bankTop + 1, bankWidth, bankHeight, AnswerBankBorder.LineWidth, zoom, offsetLeft, offsetTop)
            'draw the rounded border
            Utilities.DrawBorderRounded(graphics, bankLeft, bankRight, bankTop, bankBottom, bankHeight, zoom, offsetLeft, offsetTop, AnswerBankBorder.Left, AnswerBankBorder.Right, AnswerBankBorder.Top, AnswerBankBorder.Bottom, AnswerBankBorder.LineWidth, AnswerBankBorder.MyColor)
        End If

    End Sub

#End Region

End Class
