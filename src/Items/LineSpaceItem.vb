' Reserves a blank rectangle of a given height and width in the layout and paints it in
' BackgroundColor, which defaults to white. Positioning only moves the inherited box. Draw scales
' that box by zoom, subtracts the offsets and fills it.
Imports System.Drawing.Drawing2D

Namespace Items

    Public Class LineSpaceItem
        Inherits Item

        Public Sub New(ByVal height As Integer, ByVal width As Integer)
            ' ItemType is not set here, so it keeps the enumeration's default value.
            MyBase.Height = height
            MyBase.Width = width
        End Sub

#Region " Background Color Property "
        Private _backgroundColor As Color = Color.White
        Public Property BackgroundColor() As Color
            Get
                Return _backgroundColor
            End Get

            Set(ByVal Value As Color)
                _backgroundColor = Value
            End Set
        End Property
#End Region

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.Left = left
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.Left += leftAdjustment
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.Top = top
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.Top += topAdjustment
        End Sub

        Public Overrides Function Clone() As Object
            Dim thisClone As LineSpaceItem
            ' All fields are value types, so the memberwise copy is fully independent of the
            ' original.
            thisClone = CType(Me.MemberwiseClone, LineSpaceItem)
            Return thisClone
        End Function

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                            ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            Dim mybrush As SolidBrush = Nothing
            Try
                mybrush = New SolidBrush(BackgroundColor)
                Dim scaledLeft As Single, scaledTop As Single, scaledWidth As Single, scaledHeight As Single
                ' With Left 50, zoom 2 and offsetLeft 30, the fill starts at x = 70.
                scaledLeft = Left * zoom - offsetLeft
                scaledTop = Top * zoom - offsetTop
                scaledWidth = Width * zoom
                scaledHeight = Height * zoom
                Dim spaceRectangle As New RectangleF(scaledLeft, scaledTop, scaledWidth, scaledHeight)
                graphics.FillRectangle(mybrush, spaceRectangle)
            Finally
                ' The brush is created for each draw and disposed even if FillRectangle throws.
                If Not mybrush Is Nothing Then mybrush.Dispose()
            End Try
        End Sub

        Public Overrides Function Edit() As Boolean
            Return False
        End Function

    End Class

End Namespace
