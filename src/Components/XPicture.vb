Namespace Components

    ''' <summary>
    ''' A picture placed on the page at Left/Top with Width/Height in page units.
    ''' </summary>
    Public Class XPicture
        Implements ICloneable

        Public Property Image() As Image
        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Property Width() As Integer
        Public Property Height() As Integer

        ''' <summary>Draws the picture scaled by zoom and moved by the (zoomed) offsets.</summary>
        Public Sub Draw(ByVal graphics As Graphics, ByVal zoom As Single, ByVal offsetLeft As Integer, ByVal offsetTop As Integer)
            If graphics Is Nothing Then Throw New ArgumentNullException("graphics")
            If Image Is Nothing OrElse Width <= 0 OrElse Height <= 0 Then Return
            Dim destination As New RectangleF(Left * zoom - offsetLeft, Top * zoom - offsetTop, Width * zoom, Height * zoom)
            graphics.DrawImage(Image, destination)
        End Sub

        ''' <summary>A copy with its own copy of the image.</summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim copy As XPicture = CType(MemberwiseClone(), XPicture)
            If Image IsNot Nothing Then copy.Image = CType(Image.Clone(), Image)
            Return copy
        End Function

    End Class

End Namespace
