' Holds the endpoints and styling of one connection and paints it either as a capsule outline or
' as a single center line, chosen by Style; the outline is two parallel sides closed by a Bezier
' cap at each end. Draw is the entry point. It makes a pen scaled by zoom, then calls
' GetCapsuleDimensions or GetLineDimensions, which turn X1..Y2, CellWidth and Direction into
' screen coordinates. Those methods write the results into the LineL, LineR, BezierStart,
' BezierEnd or LineC objects, which Draw then paints, so those objects hold the geometry of the
' most recent Draw rather than model values. WriteProperties and ReadProperties hand the whole
' instance to XmlUtilities under the name "Capsule", and Clone makes a shallow copy.
Option Strict On

Imports System.Drawing.Drawing2D

Namespace Components

#Region " Capsule "

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' A capsule graphic object.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' ----------------------------------------------------------------------------
    Public Class Capsule
        Implements ICloneable

#Region "Member variables"
        ' styling
        Private _visible As Boolean = True ' whether the object is visible or not
        ''' <summary>
        ''' Read only by Draw: Capsules selects the outline, Lines selects the single center line,
        ''' and any other value makes Draw paint nothing.
        ''' </summary>
        Private _capsuleStyle As ZallaLor.VocabularyWF5.Enumerations.KeyStyleEnumeration
        ' geometry
        Private _x1 As Integer
        ''' <summary>
        ''' With _x1, _y1 and _y2 this gives the start point (_x1, _y1) and the end point (_x2, _y2)
        ''' in unzoomed drawing units. Both geometry methods multiply them by zoom and subtract the
        ''' scroll offsets before use.
        ''' </summary>
        Private _x2 As Integer
        Private _y1 As Integer
        Private _y2 As Integer
        Private _cellStart As Integer ' box starting number
        Private _cellEnd As Integer ' box ending number
        ''' <summary>
        ''' Picks one of the eight Select Case branches (0 to 7) in both geometry methods. Neither
        ''' method has a Case Else, so any other value leaves the lines and curves holding whatever
        ''' the previous Draw wrote, or their initial state on a new object.
        ''' </summary>
        Private _direction As Integer ' direction of the connection
        ''' <summary>
        ''' These five objects are outputs, not inputs. Each Draw overwrites the ones its style
        ''' needs with screen coordinates, so coordinates set on them from outside last only until
        ''' the next Draw recomputes them.
        ''' </summary>
        Private _lineL As New XLine ' left hand side of the capsule
        Private _lineR As New XLine ' right hand side of the capsule
        Private _lineC As New XLine ' the center line
        Private _bezierStart As New BezierCurve
        Private _bezierEnd As New BezierCurve
        ' appearance
        Private _objColor As Color = Color.Black  'color of the connecting lines
        ''' <summary>
        ''' Thickness in model units; Draw multiplies it by zoom, so 1 at zoom 2 makes a pen 2 units
        ''' wide.
        ''' </summary>
        Private _lineWidth As Single = 1  ' width of the line representing the connection
        ''' <summary>
        ''' Sets the spacing of the shape: both geometry methods use distance = CInt(CellWidth * 0.3
        ''' * zoom). That distance is the half-gap between the capsule sides and the amount the
        ''' center line is lengthened at each end; with the default 1 at zoom 1 it is CInt(0.3) = 0.
        ''' </summary>
        Private _cellWidth As Single = 1  ' width of the cells the objects rests in
#End Region

#Region " Properties "

        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                _visible = Value
            End Set
        End Property

        Public Property Style() As ZallaLor.VocabularyWF5.Enumerations.KeyStyleEnumeration
            Get
                Return _capsuleStyle
            End Get
            Set(ByVal Value As ZallaLor.VocabularyWF5.Enumerations.KeyStyleEnumeration)
                _capsuleStyle = Value
            End Set
        End Property

#Region " Geometry "

        <System.ComponentModel.Browsable(True)> _
        Public Property X1() As Integer
            Get
                Return _x1
            End Get
            Set(ByVal Value As Integer)
                _x1 = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property X2() As Integer
            Get
                Return _x2
            End Get
            Set(ByVal Value As Integer)
                _x2 = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property Y1() As Integer
            Get
                Return _y1
            End Get
            Set(ByVal Value As Integer)
                _y1 = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property Y2() As Integer
            Get
                Return _y2
            End Get
            Set(ByVal Value As Integer)
                _y2 = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property CellStart() As Integer
            Get
                Return _cellStart
            End Get
            Set(ByVal Value As Integer)
                _cellStart = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property CellEnd() As Integer
            Get
                Return _cellEnd
            End Get
            Set(ByVal Value As Integer)
                _cellEnd = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property Direction() As Integer
            Get
                Return _direction
            End Get
            Set(ByVal Value As Integer)
                _direction = Value
            End Set
        End Property

        Public Property LineL() As XLine
            Get
                Return _lineL
            End Get
            Set(ByVal Value As XLine)
                _lineL = Value
            End Set
        End Property

        Public Property LineR() As XLine
            Get
                Return _lineR
            End Get
            Set(ByVal Value As XLine)
                _lineR = Value
            End Set
        End Property

        Public Property LineC() As XLine
            Get
                Return _lineC
            End Get
            Set(ByVal Value As XLine)
                _lineC = Value
            End Set
        End Property

        Public Property BezierStart() As BezierCurve
            Get
                Return Me._bezierStart
            End Get
            Set(ByVal Value As BezierCurve)
                Me._bezierStart = Value
            End Set
        End Property

        Public Property BezierEnd() As BezierCurve
            Get
                Return Me._bezierEnd
            End Get
            Set(ByVal Value As BezierCurve)
                Me._bezierEnd = Value
            End Set
        End Property


#End Region ' Geometry

#Region " Appearance "

        Public Property Color() As Color
            Get
                Return _objColor
            End Get
            Set(ByVal Value As Color)
                _objColor = Value
            End Set
        End Property

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Thickness of this object's shape.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Property LineWidth() As Single
            Get
                Return _lineWidth
            End Get
            Set(ByVal Value As Single)
                _lineWidth = Value
            End Set
        End Property ' LineWidth


        Public Property CellWidth() As Single
            Get
                Return _cellWidth
            End Get
            Set(ByVal Value As Single)
                _cellWidth = Value
            End Set
        End Property ' CellWidth

#End Region ' Appearance

#End Region ' Properties

#Region " Methods "

        ''' <summary>
        ''' Fills LineC for the Lines style. The endpoints are converted to screen coordinates and
        ''' each end is pushed outward by distance along the connection's axis, so the line runs
        ''' past both points. With CellWidth 20 and zoom 1.5, distance = CInt(20 * 0.3 * 1.5) = 9;
        ''' for Direction 0, LineC.X1 lies 9 left of the start and LineC.X2 lies 9 right of the end,
        ''' with the y values unchanged.
        ''' </summary>
        Private Sub GetLineDimensions(ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer)

            ' the x and y dimensions based on the whole drawing
            Dim startX As Integer = CInt(Me.X1 * zoom - leftOffset)
            ' Each coordinate is scaled first and the offset subtracted after, then CInt rounds to
            ' the nearest integer with ties going to the even value. For example, X1 = 100, zoom
            ' 1.5 and leftOffset 10 give CInt(150 - 10) = 140, while a result of 12.5 would round
            ' to 12.
            Dim startY As Integer = CInt(Me.Y1 * zoom - topOffset)
            Dim endX As Integer = CInt(Me.X2 * zoom - leftOffset)
            Dim endY As Integer = CInt(Me.Y2 * zoom - topOffset)

            ' the dimensions for the lines
            Dim distance As Integer = CInt((CellWidth * 0.3) * zoom)

            ' get the line dimensions based on the direction of the connection
            Select Case Direction
                ' Even directions move one axis only (0 and 4 along x, 2 and 6 along y), and odd
                ' directions move both axes by the same distance, giving diagonals. Direction n +
                ' 4 uses the signs of direction n reversed, so 4 pushes the start right where 0
                ' pushes it left. GetCapsuleDimensions bulges its start cap the same way this
                ' branch extends the start of LineC.
                Case 0
                    ' coming together directly with the center lines
                    LineC.X1 = startX - distance
                    LineC.Y1 = startY
                    LineC.X2 = endX + distance
                    LineC.Y2 = endY
                Case 1
                    ' coming together directly with the center lines
                    LineC.X1 = startX - distance
                    LineC.Y1 = startY - distance
                    LineC.X2 = endX + distance
                    LineC.Y2 = endY + distance

                Case 2
                    ' coming together directly with the center lines
                    LineC.X1 = startX
                    LineC.Y1 = startY - distance
                    LineC.X2 = endX
                    LineC.Y2 = endY + distance

                Case 3
                    ' coming together directly with the center lines
                    LineC.X1 = startX + distance
                    LineC.Y1 = startY - distance
                    LineC.X2 = endX - distance
                    LineC.Y2 = endY + distance

                Case 4
                    ' coming together directly with the center lines
                    LineC.X1 = startX + distance
                    LineC.Y1 = startY
                    LineC.X2 = endX - distance
                    LineC.Y2 = endY

                Case 5
                    ' coming together directly with the center lines
                    LineC.X1 = startX + distance
                    LineC.Y1 = startY + distance
                    LineC.X2 = endX - distance
                    LineC.Y2 = endY - distance

                Case 6
                    ' coming together directly with the center lines
                    LineC.X1 = startX
                    LineC.Y1 = startY + distance
                    LineC.X2 = endX
                    LineC.Y2 = endY - distance

                Case 7
                    ' coming together directly with the center lines
                    LineC.X1 = startX - distance
                    LineC.Y1 = startY + distance
                    LineC.X2 = endX + distance
                    LineC.Y2 = endY - distance

            End Select
        End Sub

        ''' <summary>
        ''' Fills LineL, LineR, BezierStart and BezierEnd for the Capsules style. The two sides are
        ''' copies of the start-to-end segment shifted to either side of it. Each end is closed by a
        ''' cubic Bezier whose end points are the matching ends of the two sides and whose two
        ''' control points are those ends pushed outward by indentIn, so the curve bulges past the
        ''' connection's endpoint into a rounded cap.
        ''' </summary>
        Private Sub GetCapsuleDimensions(ByVal zoom As Single, ByVal leftOffset As Integer, ByVal topOffset As Integer)
            ' the x and y dimensions based on the whole drawing
            Dim startX As Integer = CInt(Me.X1 * zoom - leftOffset)
            Dim startY As Integer = CInt(Me.Y1 * zoom - topOffset)
            Dim endX As Integer = CInt(Me.X2 * zoom - leftOffset)
            Dim endY As Integer = CInt(Me.Y2 * zoom - topOffset)

            ' the dimensions for the lines
            Dim distance As Integer = CInt((CellWidth * 0.3) * zoom)
            ' indentOut is used for the diagonal directions, where the sides shift on both axes at
            ' once. With distance 9, indentOut = CInt(6.3) = 6, and the shift (6, 6) is about 8.5
            ' long, close to the 9 used on the straight directions. indentIn = CInt(11.7) = 12
            ' sets how far the cap control points reach.
            Dim indentOut As Integer = CInt(distance * 0.7)
            Dim indentIn As Integer = CInt(distance * 1.3)

            ' get the line dimensions based on the direction of the connection
            Select Case Direction
                ' In every branch the sides must be assigned before the curves, because the Bezier
                ' points read back from LineL and LineR. Here the sides sit distance above and
                ' below the connection; the start cap's controls are pushed left by indentIn and
                ' the end cap's pushed right. With start (140, 70) and distance 9, LineL starts at
                ' (140, 61), LineR at (140, 79), and the start controls sit at x = 128.
                Case 0
                    ' coming together directly with the center lines
                    LineL.X1 = startX
                    LineL.Y1 = startY - distance
                    LineL.X2 = endX
                    LineL.Y2 = endY - distance
                    LineR.X1 = startX
                    LineR.Y1 = startY + distance
                    LineR.X2 = endX
                    LineR.Y2 = endY + distance
                    BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
                    BezierStart.Point2 = New PointF(LineL.X1 - indentIn, LineL.Y1)
                    BezierStart.Point3 = New PointF(LineR.X1 - indentIn, LineR.Y1)
                    BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
                    BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
                    BezierEnd.Point2 = New PointF(LineL.X2 + indentIn, LineL.Y2)
                    BezierEnd.Point3 = New PointF(LineR.X2 + indentIn, LineR.Y2)
                    BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)

                ' Diagonal case: each side is shifted by indentOut on both axes, LineL by (+, -)
                ' and LineR by (-, +). The start cap is pushed by (-indentIn, -indentIn) and the
                ' end cap by (+indentIn, +indentIn); case 5 uses the same sides with both pushes
                ' reversed.
                Case 1
                    ' coming together from top right corner to bottom left corner
                    LineL.X1 = startX + indentOut
                    LineL.Y1 = startY - indentOut
                    LineL.X2 = endX + indentOut
                    LineL.Y2 = endY - indentOut
                    LineR.X1 = startX - indentOut
                    LineR.Y1 = startY + indentOut
                    LineR.X2 = endX - indentOut
                    LineR.Y2 = endY + indentOut

                    BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
                    BezierStart.Point2 = New PointF(LineL.X1 - indentIn, LineL.Y1 - indentIn)
                    BezierStart.Point3 = New PointF(LineR.X1 - indentIn, LineR.Y1 - indentIn)
                    BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
                    BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
                    BezierEnd.Point2 = New PointF(LineL.X2 + indentIn, LineL.Y2 + indentIn)
                    BezierEnd.Point3 = New PointF(LineR.X2 + indentIn, LineR.Y2 + indentIn)
                    BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)


                ' Vertical case: the sides sit distance to the right (LineL) and left (LineR) of
                ' the connection. The start cap reaches toward smaller y by indentIn and the end
                ' cap toward larger y; case 6 reverses the caps.
                Case 2
                    ' coming together from right to left
                    LineL.X1 = startX + distance
                    LineL.Y1 = startY
                    LineL.X2 = endX + distance
                    LineL.Y2 = endY
                    LineR.X1 = startX - distance
                    LineR.Y1 = startY
                    LineR.X2 = endX - distance
                    LineR.Y2 = endY
                    BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
                    BezierStart.Point2 = New PointF(LineL.X1, LineL.Y1 - indentIn)
                    BezierStart.Point3 = New PointF(LineR.X1, LineR.Y1 - indentIn)
                    BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
                    BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
                    BezierEnd.Point2 = New PointF(LineL.X2, LineL.Y2 + indentIn)
                    BezierEnd.Point3 = New PointF(LineR.X2, LineR.Y2 + indentIn)
                    BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)

                ' Diagonal case along the other axis: LineL is shifted by (+indentOut, +indentOut)
                ' and LineR by the negative of that. The start cap is pushed by (+indentIn,
                ' -indentIn) and the end cap by the reverse; case 7 keeps these sides and reverses
                ' both cap pushes.
                Case 3
                    ' coming together from bottom right corner to top left corner
                    LineL.X1 = startX + indentOut
                    LineL.Y1 = startY + indentOut
                    LineL.X2 = endX + indentOut
                    LineL.Y2 = endY + indentOut
                    LineR.X1 = startX - indentOut
                    LineR.Y1 = startY - indentOut
                    LineR.X2 = endX - indentOut
                    LineR.Y2 = endY - indentOut

                    BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
                    BezierStart.Point2 = New PointF(LineL.X1 + indentIn, LineL.Y1 - indentIn)
                    BezierStart.Point3 = New PointF(LineR.X1 + indentIn, LineR.Y1 - indentIn)
                    BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
                    BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
                    BezierEnd.Point2 = New PointF(LineL.X2 - indentIn, LineL.Y2 + indentIn)
                    BezierEnd.Point3 = New PointF(LineR.X2 - indentIn, LineR.Y2 + indentIn)
                    BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)

                ' Mirror of case 0: the sides are the same, but the start cap bulges right and the
                ' end cap left, matching how GetLineDimensions extends LineC for direction 4.
                Case 4
                    ' coming together directly with the center lines
                    LineL.X1 = startX
                    LineL.Y1 = startY - distance
                    LineL.X2 = endX
                    LineL.Y2 = endY - distance
                    LineR.X1 = startX
                    LineR.Y1 = startY + distance
                    LineR.X2 = endX
                    LineR.Y2 = endY + distance
                    BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
                    BezierStart.Point2 = New PointF(LineL.X1 + indentIn, LineL.Y1)
                    BezierStart.Point3 = New PointF(LineR.X1 + indentIn, LineR.Y1)
                    BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
                    BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
                    BezierEnd.Point2 = New PointF(LineL.X2 - indentIn, LineL.Y2)
                    BezierEnd.Point3 = New PointF(LineR.X2 - indentIn, LineR.Y2)
                    BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)

                ' Same side offsets as case 1, with the start cap pushed by (+indentIn, +indentIn)
                ' and the end cap by (-indentIn, -indentIn).
                Case 5
                    ' coming together from top left corner to bottom right corner
                    LineL.X1 = startX + indentOut
                    LineL.Y1 = startY - indentOut
                    LineL.X2 = endX + indentOut
                    LineL.Y2 = endY - indentOut
                    LineR.X1 = startX - indentOut
                    LineR.Y1 = startY + indentOut
                    LineR.X2 = endX - indentOut
                    LineR.Y2 = endY + indentOut

                    BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
                    BezierStart.Point2 = New PointF(LineL.X1 + indentIn, LineL.Y1 + indentIn)
                    BezierStart.Point3 = New PointF(LineR.X1 + indentIn, LineR.Y1 + indentIn)
                    BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
                    BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
                    BezierEnd.Point2 = New PointF(LineL.X2 - indentIn, LineL.Y2 - indentIn)
                    BezierEnd.Point3 = New PointF(LineR.X2 - indentIn, LineR.Y2 - indentIn)
                    BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)


                ' Same sides as case 2, with the start cap reaching toward larger y and the end
                ' cap toward smaller y.
                Case 6
                    ' coming together from right to left
                    LineL.X1 = startX + distance
                    LineL.Y1 = startY
                    LineL.X2 = endX + distance
                    LineL.Y2 = endY
                    LineR.X1 = startX - distance
                    LineR.Y1 = startY
                    LineR.X2 = endX - distance
                    LineR.Y2 = endY
                    BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
                    BezierStart.Point2 = New PointF(LineL.X1, LineL.Y1 + indentIn)
                    BezierStart.Point3 = New PointF(LineR.X1, LineR.Y1 + indentIn)
                    BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
                    BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
                    BezierEnd.Point2 = New PointF(LineL.X2, LineL.Y2 - indentIn)
                    BezierEnd.Point3 = New PointF(LineR.X2, LineR.Y2 - indentIn)
                    BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)
                ' Same sides as case 3, with the start cap pushed by (-indentIn, +indentIn) and
                ' the end cap by (+indentIn, -indentIn).
                Case 7
                    ' coming together from bottom right corner to top left corner
                    LineL.X1 = startX + indentOut
                    LineL.Y1 = startY + indentOut
                    LineL.X2 = endX + indentOut
                    LineL.Y2 = endY + indentOut
                    LineR.X1 = startX - indentOut
                    LineR.Y1 = startY - indentOut
                    LineR.X2 = endX - indentOut
                    LineR.Y2 = endY - indentOut

                    BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
                    BezierStart.Point2 = New PointF(LineL.X1 - indentIn, LineL.Y1 + indentIn)
                    BezierStart.Point3 = New PointF(LineR.X1 - indentIn, LineR.Y1 + indentIn)
                    BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
                    BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
                    BezierEnd.Point2 = New PointF(LineL.X2 + indentIn, LineL.Y2 - indentIn)
                    BezierEnd.Point3 = New PointF(LineR.X2 + indentIn, LineR.Y2 - indentIn)
                    BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)

            End Select
        End Sub

        ''' <summary>
        ''' Paints the connection at the given zoom and scroll offsets. The geometry is recomputed
        ''' on every call, so changes to X1..Y2, Direction or CellWidth show on the next draw with
        ''' no further calls. The pen is created inside Try so the Finally block disposes it even
        ''' when a drawing call throws; if the Pen constructor itself fails, linePen is still
        ''' Nothing and nothing is disposed.
        ''' </summary>
        Friend Sub Draw(ByVal graphics As Graphics, _
                        ByVal leftOffset As Integer, _
                        ByVal topOffset As Integer, _
                        ByVal zoom As Single)
            Dim linePen As Pen = Nothing
            Try
                ' scaling based on the zoom factor
                Dim scaledLineWidth As Single = Me.LineWidth * zoom
                linePen = New Pen(Me.Color, scaledLineWidth)

                ' The two sides are drawn first, then the start and end caps, all with the same
                ' pen. Each cap's first and last points coincide with the side ends, so the four
                ' strokes form one closed outline.
                If (Me.Style = ZallaLor.VocabularyWF5.Enumerations.KeyStyleEnumeration.Capsules) Then

                    Me.GetCapsuleDimensions(zoom, leftOffset, topOffset)
                    graphics.DrawLine(linePen, LineL.X1, LineL.Y1, LineL.X2, LineL.Y2)
                    graphics.DrawLine(linePen, LineR.X1, LineR.Y1, LineR.X2, LineR.Y2)

                    graphics.DrawBezier(linePen, BezierStart.Point1, BezierStart.Point2, BezierStart.Point3, BezierStart.Point4)
                    graphics.DrawBezier(linePen, BezierEnd.Point1, BezierEnd.Point2, BezierEnd.Point3, BezierEnd.Point4)
                End If

                ' Draws a single stroke from LineC's start to its end. The capsule objects are not
                ' touched, so they keep whatever an earlier Capsules draw left in them.
                If (Me.Style = ZallaLor.VocabularyWF5.Enumerations.KeyStyleEnumeration.Lines) Then

                    Me.GetLineDimensions(zoom, leftOffset, topOffset)
                    Dim startX As Integer = LineC.X1
                    Dim startY As Integer = LineC.Y1
                    Dim endX As Integer = LineC.X2
                    Dim endY As Integer = LineC.Y2
                    graphics.DrawLine(linePen, startX, startY, endX, endY)

                End If
            Finally
                If Not (linePen Is Nothing) Then
                    linePen.Dispose()
                End If
            End Try
        End Sub

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Serialize properties to Xml
        ''' </summary>
        ''' <param name="writer"></param>
        ''' <returns>Xml text writer instance</returns>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            ' A Nothing writer is returned as Nothing without writing anything. Otherwise the
            ' result is whatever writer XmlUtilities.WriteProperties returns, so callers should
            ' keep using the returned instance.
            If (Not (writer Is Nothing)) Then
                writer = XmlUtilities.WriteProperties(writer, Me, "Capsule")
            End If
            Return writer
        End Function

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Deserialize xmlnode properties to this instance
        ''' </summary>
        ''' <param name="myIterator">Navigator</param>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            ' A Nothing iterator is ignored and the instance keeps its current values. Otherwise
            ' XmlUtilities.ReadProperties fills this object, given the same "Capsule" name that
            ' WriteProperties uses.
            If (Not (myIterator Is Nothing)) Then
                XmlUtilities.ReadProperties(myIterator, Me, "Capsule")
            End If
        End Sub



#End Region ' Methods

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Clones this object
        ''' </summary>
        ''' <returns>New instance of this object</returns>
        ''' <remarks>
        ''' </remarks>
        ''' ----------------------------------------------------------------------------
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' MemberwiseClone copies field values, so the copy shares the original's XLine and
            ' BezierCurve objects. Because the geometry methods write into those objects, drawing
            ' either instance also rewrites the other's LineL, LineR, LineC and curve coordinates.
            Dim copy As Capsule = CType(MemberwiseClone(), Capsule)
            Return copy
        End Function


    End Class ' Capsule
#End Region


End Namespace
