' Draws a straight rule as a worksheet item. Positioning turns the box into endpoints: X1 and X2
' span Left to Left plus Width, Y1 and Y2 both sit at Top, and the Adjust methods shift all four
' together. Draw scales the endpoints by zoom and lowers the line by half its width, so a thick
' line lies within the box rather than centred on its top edge. It then strokes the line with a
' pen built from Color, LineWidth and DashStyle.
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace Items

    Public Class LineItem
        Inherits Item

#Region " Properties "
        Private _x1 As Integer
        Public Property X1() As Integer
            Get
                Return _x1
            End Get
            Set(ByVal Value As Integer)
                _x1 = Value
            End Set
        End Property

        Private _x2 As Integer
        Public Property X2() As Integer
            Get
                Return _x2
            End Get
            Set(ByVal Value As Integer)
                _x2 = Value
            End Set
        End Property

        Private _y1 As Integer
        Public Property Y1() As Integer
            Get
                Return _y1
            End Get
            Set(ByVal Value As Integer)
                _y1 = Value
            End Set
        End Property

        Private _y2 As Integer
        Public Property Y2() As Integer
            Get
                Return _y2
            End Get
            Set(ByVal Value As Integer)
                _y2 = Value
            End Set
        End Property

        Private _color As Color = Color.Black
        Public Property Color() As Color
            Get
                Return _color
            End Get
            Set(ByVal Value As Color)
                _color = Value
            End Set
        End Property

        Private _lineWidth As Integer = 1
        Public Property LineWidth() As Integer
            Get
                Return _lineWidth
            End Get
            Set(ByVal Value As Integer)
                _lineWidth = Value
            End Set
        End Property

        Private _dashstyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
        Public Property DashStyle() As Drawing2D.DashStyle
            Get
                Return _dashstyle
            End Get
            Set(ByVal Value As Drawing2D.DashStyle)
                _dashstyle = Value
            End Set
        End Property

#End Region

        Public Sub New()
            ' This constructor leaves Width and Height at 0, so SetLocationLeft gives a
            ' zero-length line unless Width is assigned first.
            Me.ItemType = ItemTypeEnumeration.Line
        End Sub

        Public Sub New(ByVal color As Color, ByVal width As Integer, ByVal lineWidth As Integer)
            ItemType = ItemTypeEnumeration.Line
            Me.Color = color
            Me.Width = width
            Me.LineWidth = lineWidth
            ' Height equals the stroke width, so vertical layout reserves room for the line's
            ' thickness.
            Me.Height = lineWidth
        End Sub

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.Left = left
            X1 = MyBase.Left
            ' X2 uses Width as it is at this call; changing Width afterwards does not move X2
            ' until SetLocationLeft runs again.
            X2 = MyBase.Left + MyBase.Width
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.Left += leftAdjustment
            X1 += leftAdjustment
            X2 += leftAdjustment
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.Top = top
            Y1 = MyBase.Top
            ' Both ends are set to Top, so positioning always yields a horizontal line.
            Y2 = MyBase.Top
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.Top += topAdjustment
            Y1 += topAdjustment
            Y2 += topAdjustment
        End Sub

        Public Overrides Function Clone() As Object
            Dim thisClone As LineItem
            ' MemberwiseClone is enough here because every field is a value type: integers, a
            ' Color and a DashStyle.
            thisClone = CType(Me.MemberwiseClone, LineItem)
            Return thisClone
        End Function

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                            ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            Dim myPen As Pen = Nothing
            Try
                Dim scaledWidth As Single, scaledX1 As Single, scaledX2 As Single, scaledY1 As Single, scaledY2 As Single
                Dim halfWidth As Integer
                scaledWidth = LineWidth * zoom
                ' CInt rounds halves to even: LineWidth 1 gives 0, LineWidth 3 gives 2 and
                ' LineWidth 5 gives 2, so the downward shift is not always exactly half the width.
                halfWidth = CInt(LineWidth / 2)
                scaledX1 = X1 * zoom - offsetLeft
                scaledX2 = X2 * zoom - offsetLeft
                ' The half-width shift is added in layout units before scaling, and the offset is
                ' subtracted afterwards: Y1 100, halfWidth 1, zoom 2 and offsetTop 50 give 152.
                scaledY1 = (Y1 + halfWidth) * zoom - offsetTop
                scaledY2 = (Y2 + halfWidth) * zoom - offsetTop
                ' The pen width scales with zoom so the thickness matches the magnification; the
                ' Finally block disposes the pen even if DrawLine throws.
                myPen = New Pen(Me.Color, scaledWidth)
                myPen.DashStyle = DashStyle
                graphics.DrawLine(myPen, scaledX1, scaledY1, scaledX2, scaledY2)
            Finally
                If Not myPen Is Nothing Then myPen.Dispose()
            End Try
        End Sub

        Public Overrides Function Edit() As Boolean
            Return False
        End Function
    End Class

End Namespace
