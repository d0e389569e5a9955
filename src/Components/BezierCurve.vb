Namespace Components

    ''' <summary>The four points of a cubic Bezier curve (start, two control points, end).</summary>
    Public Class BezierCurve
        Implements ICloneable

        Public Property Point1() As PointF
        Public Property Point2() As PointF
        Public Property Point3() As PointF
        Public Property Point4() As PointF

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

    End Class

End Namespace
