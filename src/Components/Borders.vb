Namespace Components

    ''' <summary>
    ''' The lines around a label or a table cell. Each side is drawn only when it is set; Visible
    ''' switches all of them off at once and starts True. Width is in page units (hundredths of an
    ''' inch) and grows with the zoom.
    ''' </summary>
    Public Class Borders
        Implements ICloneable

        Public Property Left() As Boolean
        Public Property Right() As Boolean
        Public Property Top() As Boolean
        Public Property Bottom() As Boolean
        Public Property Visible() As Boolean = True
        Public Property Color() As Color = Color.Black
        Public Property Width() As Single = 1.0F

        ''' <summary>Sets all four sides on or off.</summary>
        Public Sub ShowAll(ByVal show As Boolean)
            Left = show
            Right = show
            Top = show
            Bottom = show
        End Sub

        ''' <summary>
        ''' Draws the set sides on the rectangle, which is already zoomed and moved by the offsets;
        ''' zoom only scales the pen.
        ''' </summary>
        Public Sub Draw(ByVal graphics As Graphics, ByVal zoom As Single, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single)
            If graphics Is Nothing Then Throw New ArgumentNullException("graphics")
            If Not Visible Then Return
            If Not (Me.Left OrElse Me.Right OrElse Me.Top OrElse Me.Bottom) Then Return
            Dim penWidth As Single = Math.Max(Me.Width * zoom, 1.0F)
            Dim right As Single = left + width
            Dim bottom As Single = top + height
            Using pen As New Pen(Me.Color, penWidth)
                If Me.Top Then graphics.DrawLine(pen, left, top, right, top)
                If Me.Bottom Then graphics.DrawLine(pen, left, bottom, right, bottom)
                If Me.Left Then graphics.DrawLine(pen, left, top, left, bottom)
                If Me.Right Then graphics.DrawLine(pen, right, top, right, bottom)
            End Using
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

    End Class

End Namespace
