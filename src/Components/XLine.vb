' A line segment stored in unscaled document coordinates, with its own color, pen width and dash
' style. Callers move it by shifting both endpoints together. Draw converts the endpoints to
' screen positions only at paint time, so zooming or scrolling never changes the stored values.
' Every field is a value type or an immutable string, so the shallow copy made by Clone can be
' changed without affecting the original.
Imports System.Drawing.Drawing2D

Namespace Components
Public Class XLine
    Implements ICloneable

#Region "Fields"

    Private _key As String = String.Empty
    Private _visible As Boolean = True
    Private _active As Boolean = True
    Private _x1 As Integer
    Private _x2 As Integer
    Private _y1 As Integer
    Private _y2 As Integer
    Private _color As Color = Color.Black
    Private _keyColor As Color = Color.Red
    Private _width As Integer = 1
    Private _style As String = "normal"
    Private _armHeight As Integer
    Private _armDepth As Integer
    Private _dashstyle As DashStyle = DashStyle.Solid

#End Region

#Region "Properties"

    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal value As String)
            _key = value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            _active = value
        End Set
    End Property

    Public Property X1() As Integer
        Get
            Return _x1
        End Get
        Set(ByVal value As Integer)
            _x1 = value
        End Set
    End Property

    Public Property X2() As Integer
        Get
            Return _x2
        End Get
        Set(ByVal value As Integer)
            _x2 = value
        End Set
    End Property

    Public Property Y1() As Integer
        Get
            Return _y1
        End Get
        Set(ByVal value As Integer)
            _y1 = value
        End Set
    End Property

    Public Property Y2() As Integer
        Get
            Return _y2
        End Get
        Set(ByVal value As Integer)
            _y2 = value
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            _color = value
        End Set
    End Property

    Public Property KeyColor() As Color
        Get
            Return _keyColor
        End Get
        Set(ByVal value As Color)
            _keyColor = value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property

    Public Property Style() As String
        Get
            Return _style
        End Get
        Set(ByVal value As String)
            _style = value
        End Set
    End Property

    Public Property ArmHeight() As Integer
        Get
            Return _armHeight
        End Get
        Set(ByVal value As Integer)
            _armHeight = value
        End Set
    End Property

    Public Property ArmDepth() As Integer
        Get
            Return _armDepth
        End Get
        Set(ByVal value As Integer)
            _armDepth = value
        End Set
    End Property

    Public Property DashStyle() As DashStyle
        Get
            Return _dashstyle
        End Get
        Set(ByVal value As DashStyle)
            _dashstyle = value
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only the color is set here; width 1, solid dashes, visible and active keep their field
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal color As Color)
        _color = color
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Both endpoints move by the same amount, so length and slope are unchanged; a negative value
    ''' moves the line left.
    ''' </summary>
    Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
        X1 += leftAdjustment
        X2 += leftAdjustment
    End Sub

    ''' <summary>
    ''' Same rule as AdjustLocationLeft, applied vertically; a negative value moves the line up.
    ''' </summary>
    Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
        Y1 += topAdjustment
        Y2 += topAdjustment
    End Sub

    ''' <summary>
    ''' Each endpoint maps as document value times zoom minus offset, rounded by CInt. For example,
    ''' X1=100 with zoom 1.5 and offsetLeft 20 gives 150-20=130. Pen width scales the same way:
    ''' Width 2 at zoom 1.5 gives 3.0. A null graphics throws even when the line is hidden.
    ''' </summary>
    Public Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
        If graphics Is Nothing Then
            Throw New ArgumentNullException("graphics")
        End If

        If Visible = True Then
            Dim linePen As Pen = Nothing
            ' Pattern entries are in multiples of pen width: Dash is 3 on, 2 off and Dot is 1 on,
            ' 2 off. Assigning DashPattern switches the pen to a custom dash style.
            Dim dashStyle1Pattern() As Single = New Single() {3, 2, 3, 2}
            Dim dashStyle2Pattern() As Single = New Single() {1, 2, 1, 2}
            Try
                Dim w As Single = Width * zoom
                Dim topX As Integer = CInt(X1 * zoom - offsetLeft)
                Dim bottomX As Integer = CInt(X2 * zoom - offsetLeft)
                Dim topY As Integer = CInt(Y1 * zoom - offsetTop)
                Dim bottomY As Integer = CInt(Y2 * zoom - offsetTop)
                linePen = New Pen(Color, w)

                ' Dot and Dash get the patterns above instead of the GDI+ built-ins; any other
                ' style is copied to the pen unchanged.
                If Me.DashStyle = DashStyle.Dot Then
                    linePen.DashPattern = dashStyle2Pattern
                ElseIf Me.DashStyle = DashStyle.Dash Then
                    linePen.DashPattern = dashStyle1Pattern
                ElseIf Me.DashStyle = DashStyle.Solid Then
                    linePen.DashStyle = DashStyle.Solid
                Else
                    linePen.DashStyle = Me.DashStyle
                End If

                graphics.DrawLine(linePen, topX, topY, bottomX, bottomY)
            Finally
                If linePen IsNot Nothing Then
                    linePen.Dispose()
                End If
            End Try
        End If
    End Sub

#End Region

#Region "ICloneable Implementation"

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim item As XLine = CType(MemberwiseClone(), XLine)
        Return item
    End Function

#End Region

End Class
End Namespace
