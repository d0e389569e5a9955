' Represents one piece of positioned text that measures itself through Utilities and paints itself
' onto a Graphics at a zoom factor and scroll offset. The text-and-font constructors size the
' label on creation. CalculateWidth and CalculateHeight store their results in Width and Height,
' and the height wraps the text to the current Width, so the width must be settled first. Draw
' decides from Visible, Font, TextOnKeyOnly, IsHint and its drawKey argument whether to paint and
' in which color, handing circled labels to DrawInEllipse; DrawBorders paints the border
' separately from the same zoomed rectangle. Left, Top, Width and Height are model units that
' every paint multiplies by zoom before subtracting the offsets.
Option Strict On

Imports System.Drawing.Drawing2D

Namespace Components

#Region " XLabel "

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Text graphic object
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' ----------------------------------------------------------------------------
    Public Class XLabel
        Implements ICloneable

#Region "Member variables"

        ' key values used for data lookup
        Private _index As Integer
        Private _key As String = String.Empty
        Private _labelType As String = String.Empty
        Private _visible As Boolean = True ' whether the object is visible or not

        ' geometry
        Private _width As Integer
        Private _height As Integer
        Private _left As Integer        ' starting point of new base symbol line
        Private _top As Integer         ' y-dimension of new base symbol line

        ' appearance
        Private _text As String = String.Empty ' the actual text to be displayed
        Private _tag1 As String = String.Empty
        ''' <summary>
        ''' Starts as Nothing. Draw skips the label entirely until a font is set, but DrawInEllipse
        ''' and ChangeFontToUnderlineStyle read its members directly and throw a
        ''' NullReferenceException when called on a label without one.
        ''' </summary>
        Private _font As Font
        ''' <summary>
        ''' _color paints normal text, hint text and the circle outline, while _keyColor paints
        ''' key-only text and the answer ellipse. Both are Color.Empty until set.
        ''' </summary>
        Private _color As Color
        Private _keyColor As Color
        ''' <summary>
        ''' Draw copies both into a clone of the caller's StringFormat; DrawInEllipse ignores them
        ''' and always centers.
        ''' </summary>
        Private _alignment As StringAlignment = StringAlignment.Near
        Private _lineAlignment As StringAlignment = StringAlignment.Near
        ''' <summary>
        ''' True by default, so text is laid out in the zoomed Width by Height rectangle. When
        ''' False, Draw passes only the top-left point, so the label's size does not bound the text.
        ''' </summary>
        Private _drawInRectangle As Boolean = True
        ''' <summary>
        ''' When set, Draw hands the whole label to DrawInEllipse, and none of the key, hint or
        ''' answer-ellipse rules apply.
        ''' </summary>
        Private _drawInCircle As Boolean
        ''' <summary>
        ''' Adds an ellipse outline in KeyColor around the text rectangle, drawn only when Draw's
        ''' drawKey argument is True.
        ''' </summary>
        Private _drawInAnswerEllipse As Boolean
        Private _parentSetIndex As Integer
        Private _columnIndex As Integer
        ''' <summary>
        ''' Hint text is painted in Color on every Draw of a visible, uncircled label, whether or
        ''' not the key is drawn or TextOnKeyOnly is set.
        ''' </summary>
        Private _isHint As Boolean
        Private _borders As New Borders
        ''' <summary>
        ''' When set, non-hint text is painted only if drawKey is True, and in KeyColor instead of
        ''' Color.
        ''' </summary>
        Private _textOnKeyOnly As Boolean
        Private _vertical As Boolean
        Private _horizontal As Boolean
        Private _originalTextCase As String = String.Empty
        ' behavior
        Private _hint As Boolean
#End Region

#Region " Properties "

        Public Property Index() As Integer
            Get
                Return Me._index
            End Get
            Set(ByVal Value As Integer)
                Me._index = Value
            End Set
        End Property

        Public Property Key() As String
            Get
                Return Me._key
            End Get
            Set(ByVal Value As String)
                Me._key = Value
            End Set
        End Property ' Key

        Public Property LabelType() As String
            Get
                Return _labelType
            End Get
            Set(ByVal Value As String)
                _labelType = Value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                _visible = Value
            End Set
        End Property

#Region " Geometry "

        Public Property Width() As Integer
            Get
                Return _width
            End Get
            Set(ByVal Value As Integer)
                _width = Value
            End Set
        End Property

        Public Property Height() As Integer
            Get
                Return _height
            End Get
            Set(ByVal Value As Integer)
                _height = Value
            End Set
        End Property

        Public Property Left() As Integer
            Get
                Return _left
            End Get
            Set(ByVal Value As Integer)
                _left = Value
            End Set
        End Property

        Public Property Top() As Integer
            Get
                Return _top
            End Get
            Set(ByVal Value As Integer)
                _top = Value
            End Set
        End Property

#End Region ' Geometry

#Region " Appearance "

        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal Value As String)
                _text = Value
            End Set
        End Property

        Public Property Tag1() As String
            Get
                Return _tag1
            End Get
            Set(ByVal Value As String)
                _tag1 = Value
            End Set
        End Property

        Public Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal Value As Font)
                _font = Value
            End Set
        End Property

        Public Property Color() As Color
            Get
                Return _color
            End Get
            Set(ByVal Value As Color)
                _color = Value
            End Set
        End Property

        Public Property KeyColor() As Color
            Get
                Return _keyColor
            End Get
            Set(ByVal Value As Color)
                _keyColor = Value
            End Set
        End Property

        Public Property Alignment() As StringAlignment
            Get
                Return _alignment
            End Get
            Set(ByVal Value As StringAlignment)
                _alignment = Value
            End Set
        End Property ' StringAlignment

        Public Property LineAlignment() As StringAlignment
            Get
                Return _lineAlignment
            End Get
            Set(ByVal Value As StringAlignment)
                _lineAlignment = Value
            End Set
        End Property ' StringAlignment

        Public Property DrawInRectangle() As Boolean
            Get
                Return _drawInRectangle
            End Get
            Set(ByVal Value As Boolean)
                _drawInRectangle = Value
            End Set
        End Property

        Public Property DrawInCircle() As Boolean
            Get
                Return _drawInCircle
            End Get
            Set(ByVal Value As Boolean)
                _drawInCircle = Value
            End Set
        End Property

        Public Property DrawInAnswerEllipse() As Boolean
            Get
                Return _drawInAnswerEllipse
            End Get
            Set(ByVal Value As Boolean)
                _drawInAnswerEllipse = Value
            End Set
        End Property

        Public Property ParentSetIndex() As Integer
            Get
                Return _parentSetIndex
            End Get
            Set(ByVal Value As Integer)
                _parentSetIndex = Value
            End Set
        End Property

        Public Property ColumnIndex() As Integer
            Get
                Return _columnIndex
            End Get
            Set(ByVal Value As Integer)
                _columnIndex = Value
            End Set
        End Property ' ColumnIndex

        Public Property IsHint() As Boolean
            Get
                Return _isHint
            End Get
            Set(ByVal Value As Boolean)
                _isHint = Value
            End Set
        End Property

        Public Property Borders() As Borders
            Get
                Return Me._borders
            End Get
            Set(ByVal Value As Borders)
                Me._borders = Value
            End Set
        End Property

        Public Property TextOnKeyOnly() As Boolean
            Get
                Return Me._textOnKeyOnly
            End Get
            Set(ByVal Value As Boolean)
                Me._textOnKeyOnly = Value
            End Set
        End Property

        Public Property Vertical() As Boolean
            Get
                Return Me._vertical
            End Get
            Set(ByVal Value As Boolean)
                Me._vertical = Value
            End Set
        End Property

        Public Property Horizontal() As Boolean
            Get
                Return Me._horizontal
            End Get
            Set(ByVal Value As Boolean)
                Me._horizontal = Value
            End Set
        End Property

        Public Property OriginalTextCase() As String
            Get
                Return Me._originalTextCase
            End Get
            Set(ByVal Value As String)
                Me._originalTextCase = Value
            End Set
        End Property

#End Region ' Appearance

#Region " Behavior "

        Public Property Hint() As Boolean
            Get
                Return Me._hint
            End Get
            Set(ByVal Value As Boolean)
                Me._hint = Value
            End Set
        End Property
#End Region ' Behavior

#End Region ' Properties

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Standard constructor
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Only the key is set; Text stays empty, Font stays Nothing, and Width and Height stay 0
        ''' until assigned or calculated.
        ''' </summary>
        Public Sub New(ByVal key As String)
            Me.New()
            Me.Key = key
        End Sub

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Standard constructor
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Sub New(ByVal text As String, ByVal font As Font, ByVal color As Color)
            Me.New()

            Me._text = text
            Me._font = font
            Me._color = color

            ' Width is computed before Height because CalculateHeight wraps the text to the
            ' current Width. CalculateWidth already stores its value, so this assignment only
            ' repeats it.
            Me.Width = Me.CalculateWidth()
            Me.Height = Me.CalculateHeight()
        End Sub

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' XLabel
        ''' </summary>
        ''' <param name="text"></param>
        ''' <param name="font"></param>
        ''' <param name="color"></param>
        ''' <param name="width"></param>
        ''' <remarks>
        ''' Word-wrap of text is permitted
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Sub New(ByVal text As String, ByVal font As Font, ByVal color As Color, ByVal width As Integer)
            Me.New()

            Me._text = text
            Me._font = font
            Me._color = color
            Me._width = width
            ' The given width is kept as the wrap width and only Height is measured, so long text
            ' becomes several lines rather than a wider label.
            Me.Height = Me.CalculateHeight()
        End Sub

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Updates the color and font from the instance of the new data structure.
        ''' </summary>
        ''' <param name="font">Font</param>
        ''' <param name="color">Color</param>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Sub RefreshFormat(ByVal font As Font, ByVal color As Color)
            ' "translates" the data object properties into display object properties
            Me.Font = font
            ' Neither assignment remeasures the label: Width and Height keep the old font's
            ' measurements until CalculateDimensions is called.
            Me.Color = color
        End Sub ' RefreshFormat

        ''' <summary>
        ''' Keeps the current family, size and style flags and adds Underline, so Bold becomes Bold
        ''' Or Underline. A new Font object replaces the old reference, and Width and Height are not
        ''' recalculated.
        ''' </summary>
        Public Sub ChangeFontToUnderlineStyle()
            Dim newStyle As FontStyle = Me.Font.Style Or FontStyle.Underline
            Dim newfont As New Font(Me.Font.Name, Me.Font.Size, newStyle)
            Me.Font = newfont
        End Sub ' ChangeFontToUnderlineStyle


        ''' <summary>
        ''' Runs width before height because the height measurement wraps to Width. Both methods
        ''' store their results, so the returned values are not needed here.
        ''' </summary>
        Public Sub CalculateDimensions()
            CalculateWidth()
            CalculateHeight()
        End Sub ' CalculateDimensions

        ''' <summary>
        ''' Measures the text in the current font and stores the result in Width as well as
        ''' returning it.
        ''' </summary>
        Public Function CalculateWidth() As Integer
            Width = Utilities.GetStringWidth(Me._text, Me._font)
            Return Width
        End Function ' CalculateWidth

        ''' <summary>
        ''' Returns exact width, not taking into consideration truncation.  Use 
        ''' this method to determine whether the contents of the label fit within 
        ''' the label in certain cases (e.g. scaling to fit on the sheet).
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ExactWidth() As Integer
            ' Unlike CalculateWidth, this only returns the measurement and leaves Width unchanged,
            ' so the result can be compared with Width to test whether the text fits.
            Return Utilities.GetStringWidthExact(Me._text, Me._font)
        End Function

        ''' <summary>
        ''' Uses the current Width as the wrap limit, so calling it after Width changes gives the
        ''' height of the rewrapped text; the result is stored in Height and returned.
        ''' </summary>
        Public Function CalculateHeight() As Integer
            ' always returns integer dimensions
            Me.Height = Utilities.GetStringHeight(Me._text, Me._font, Me.Width)
            Return Me.Height
        End Function ' CalculateHeight

        ''' <summary>
        ''' Paints the text for one pass, drawing nothing when the label is hidden or has no font.
        ''' The rectangle and font are scaled by zoom: Left 40, Top 20, Width 100, Height 15, zoom
        ''' 1.5 and offsets 10 and 5 give the rectangle (50, 25, 150, 22.5), and a 10-point font
        ''' becomes 15 points.
        ''' </summary>
        Friend Sub Draw(ByVal myGraphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            ' drop out
            If Not Visible Then Exit Sub

            If Me.Font Is Nothing Then Exit Sub

            If Me.DrawInCircle Then
                DrawInEllipse(myGraphics, offsetLeft, offsetTop, zoom, myStringFormat)
            Else
                Dim myBrush As SolidBrush = Nothing
                Dim myKeyBrush As SolidBrush = Nothing
                Dim myPen As Pen = Nothing
                Dim keyPen As Pen = Nothing
                Dim scaledFont As Font = Nothing
                Dim labelFormat As StringFormat = Nothing

                Try
                    myBrush = New SolidBrush(Me.Color)
                    myPen = New Pen(Me.Color)
                    keyPen = New Pen(Me.KeyColor)
                    scaledFont = New Font(Me.Font.Name, Me.Font.Size * zoom, Me.Font.Style)

                    Dim csRectangle As System.Drawing.RectangleF

                    Dim zoomedWidth As Single = Me.Width * zoom
                    Dim zoomedHeight As Single = Me.Height * zoom
                    Dim zoomedLeft As Single = Me.Left * zoom - offsetLeft
                    Dim zoomedTop As Single = Me.Top * zoom - offsetTop

                    csRectangle = New System.Drawing.RectangleF(zoomedLeft, zoomedTop, zoomedWidth, zoomedHeight)

                    ' The caller's StringFormat is cloned so this label's alignment and the NoWrap
                    ' flag below stay out of the format shared with other labels; the clone is
                    ' disposed in Finally.
                    labelFormat = CType(myStringFormat.Clone(), StringFormat)
                    labelFormat.Alignment = Alignment
                    labelFormat.LineAlignment = LineAlignment
                    ' The box is the full-size width times the zoom, but under Mono the zoomed text is
                    ' not (its letters keep whole-pixel widths): text that fits on one line at full
                    ' size stays on one line, or it wraps and its end is hidden.
                    If Utilities.GetStringWidth(Me.Text, Me.Font) <= Me.Width Then labelFormat.FormatFlags = labelFormat.FormatFlags Or StringFormatFlags.NoWrap

                    ' Non-hint text with TextOnKeyOnly appears only on key drawings and in
                    ' KeyColor; otherwise it appears on every drawing in Color. Hint text skips
                    ' both branches and is painted by the block after them, so each label's text
                    ' is painted at most once per call.
                    If Me.TextOnKeyOnly Then
                        If (drawKey) Then
                            If Not Me.IsHint Then
                                myKeyBrush = New SolidBrush(Me.KeyColor)
                                If Not Me.DrawInRectangle Then
                                    myGraphics.DrawString(Me.Text, scaledFont, myKeyBrush, zoomedLeft, zoomedTop, labelFormat)
                                Else
                                    myGraphics.DrawString(Me.Text, scaledFont, myKeyBrush, csRectangle, labelFormat)
                                End If
                            End If
                        End If
                    Else
                        If Not Me.IsHint Then
                            If Me.DrawInRectangle Then
                                myGraphics.DrawString(Me.Text, scaledFont, myBrush, csRectangle, labelFormat)
                            Else
                                myGraphics.DrawString(Me.Text, scaledFont, myBrush, zoomedLeft, zoomedTop, labelFormat)
                            End If
                        End If
                    End If
                    If Me.IsHint Then
                        If Me.DrawInRectangle Then
                            myGraphics.DrawString(Me.Text, scaledFont, myBrush, csRectangle, labelFormat)
                        Else
                            myGraphics.DrawString(Me.Text, scaledFont, myBrush, zoomedLeft, zoomedTop, labelFormat)
                        End If
                    End If
                    ' The answer ellipse is inscribed in the same zoomed rectangle as the text and
                    ' drawn after it, only on key drawings, even when DrawInRectangle is False.
                    If drawKey Then
                        If Me.DrawInAnswerEllipse Then
                            myGraphics.DrawEllipse(keyPen, csRectangle)
                        End If
                    End If
                Finally
                    ' Each object is checked for Nothing because an exception can end the Try
                    ' block before all of them exist, and myKeyBrush is created only for key-only
                    ' text.
                    If Not (myBrush Is Nothing) Then
                        myBrush.Dispose()
                    End If
                    If Not (myKeyBrush Is Nothing) Then
                        myKeyBrush.Dispose()
                    End If
                    If Not (myPen Is Nothing) Then
                        myPen.Dispose()
                    End If
                    If Not (keyPen Is Nothing) Then
                        keyPen.Dispose()
                    End If
                    If Not (scaledFont Is Nothing) Then
                        scaledFont.Dispose()
                    End If
                    If Not (labelFormat Is Nothing) Then
                        labelFormat.Dispose()
                    End If
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Paints only the border, separately from Draw, so the caller chooses whether borders go
        ''' before or after the text. It uses the same zoomed rectangle as Draw and does nothing
        ''' when the label or its Borders are hidden; unlike Draw, it does not need a Font.
        ''' </summary>
        Friend Sub DrawBorders(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)

            If Not Me.Visible Then
                Exit Sub
            End If

            Dim csRectangle As RectangleF

            Dim zoomedLeft As Single = Me.Left * zoom - offsetLeft
            Dim zoomedTop As Single = Me.Top * zoom - offsetTop
            Dim zoomedWidth As Single = Me.Width * zoom
            Dim zoomedHeight As Single = Me.Height * zoom

            csRectangle = New RectangleF(zoomedLeft, zoomedTop, zoomedWidth, zoomedHeight)

            ' Draw Borders if shown
            If Me.Borders.Visible Then
                Me.Borders.Draw(graphics, zoom, zoomedLeft, zoomedTop, zoomedWidth, zoomedHeight)
            End If
        End Sub

        ''' <summary>
        ''' Draws a circle whose diameter is the label's Width and centers the text inside it.
        ''' Unlike Draw, it rejects a missing Graphics or StringFormat with ArgumentNullException,
        ''' but it still needs Font to be set.
        ''' </summary>
        Public Sub DrawInEllipse(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat)
            If (graphics Is Nothing) Then
                Throw New ArgumentNullException("graphics")
            End If
            If (myStringFormat Is Nothing) Then
                Throw New ArgumentNullException("myStringFormat")
            End If
            If Me.Visible Then
                Dim myBrush As SolidBrush = Nothing
                Dim myPen As Pen = Nothing
                Dim scaledFont As Font = Nothing
                Dim labelFormat As StringFormat = Nothing

                Dim csRectangle As RectangleF

                Try
                    myBrush = New SolidBrush(Me.Color)
                    myPen = New Pen(Me.Color)
                    ' scaledFont resizes fonts based on the zoom factor
                    scaledFont = New Font(Me.Font.Name, Me.Font.Size * zoom, Me.Font.Style)

                    Dim zoomedLeft As Single = Me.Left * zoom - offsetLeft
                    Dim zoomedTop As Single = Me.Top * zoom - offsetTop
                    Dim zoomedWidth As Single = Me.Width * zoom
                    ' Both sides use Width, so the ellipse is a circle whose diameter is Width
                    ' times zoom, whatever Height is.
                    Dim zoomedHeight As Single = Me.Width * zoom

                    csRectangle = New RectangleF(zoomedLeft, zoomedTop, zoomedWidth, zoomedHeight)
                    graphics.DrawEllipse(myPen, csRectangle)

                    ' top
                    zoomedLeft = Me.Left * zoom - offsetLeft
                    ' The text box keeps the label's Width and Height and is moved down by Width /
                    ' 2 - Height / 2 so its middle meets the circle's middle. With Top 20, Width
                    ' 30, Height 12, zoom 2 and offsetTop 5, the circle spans y 35 to 95 and the
                    ' text box y 53 to 77, both centered at 65. The division is floating-point, so
                    ' an odd width adds a half unit before scaling.
                    zoomedTop = CSng((Me.Top + Me.Width / 2 - Me.Height / 2) * zoom - offsetTop)
                    zoomedWidth = Me.Width * zoom
                    zoomedHeight = Me.Height * zoom

                    csRectangle = New RectangleF(zoomedLeft, zoomedTop, zoomedWidth, zoomedHeight)
                    labelFormat = CType(myStringFormat.Clone(), StringFormat)
                    ' Centering is forced on both axes regardless of the Alignment and
                    ' LineAlignment properties.
                    labelFormat.Alignment = StringAlignment.Center
                    labelFormat.LineAlignment = StringAlignment.Center
                    graphics.DrawString(Me.Text, scaledFont, myBrush, csRectangle, labelFormat)
                Finally

                    If Not (myBrush Is Nothing) Then
                        myBrush.Dispose()
                    End If
                    If Not (myPen Is Nothing) Then
                        myPen.Dispose()
                    End If
                    If Not (scaledFont Is Nothing) Then
                        scaledFont.Dispose()
                    End If
                    If Not (labelFormat Is Nothing) Then
                        labelFormat.Dispose()
                    End If
                End Try
            End If

        End Sub ' DrawInEllipse

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Clones this object
        ''' </summary>
        ''' <returns>New instance of this object</returns>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' MemberwiseClone copies field values, so the copy refers to the same Font object as
            ' the original, and disposing that font affects both labels. Assigning a new Font to
            ' one of them, as ChangeFontToUnderlineStyle does, leaves the other unchanged.
            Dim label As XLabel = CType(MemberwiseClone(), XLabel)
            Return label
        End Function

    End Class ' XLabel

#End Region

End Namespace
