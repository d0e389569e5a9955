' Draws one line of text in a box of fixed width, mapping its horizontal alignment from
' AlignmentEnumeration to StringAlignment. Positioning only moves the inherited box. Draw builds a
' zoomed font and a brush on each call, scales the box, and writes the alignment into the caller's
' StringFormat before drawing the text in that box.
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace Items

    Public Class TextLineItem
        Inherits Item

#Region " Properties "
        Private _text As String = String.Empty
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal Value As String)
                _text = Value
            End Set
        End Property

        ''' <summary>
        ''' Draw reads Font.Name and Font.Size, so Font must not be Nothing by the time the item is
        ''' drawn.
        ''' </summary>
        Private _font As Font
        Public Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal Value As Font)
                _font = Value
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

        Private _alignment As StringAlignment
        Public Property Alignment() As StringAlignment
            Get
                Return _alignment
            End Get
            Set(ByVal Value As StringAlignment)
                _alignment = Value
            End Set
        End Property

        ''' <summary>
        ''' LineAlignment is stored but Draw always uses Near, whatever value is set here.
        ''' </summary>
        Private _lineAlignment As StringAlignment
        Public Property LineAlignment() As StringAlignment
            Get
                Return _lineAlignment
            End Get
            Set(ByVal Value As StringAlignment)
                _lineAlignment = Value
            End Set
        End Property
#End Region

        Public Sub New(ByVal text As String, ByVal font As Font, ByVal color As Color, ByVal width As Integer, _
                        ByVal textAlignment As Enumerations.AlignmentEnumeration)
            ItemType = ItemTypeEnumeration.TextLine
            Me.Text = text
            Me.Font = font
            Me.Color = color
            ' Height is not set here, so it stays 0 until a caller assigns it, and Draw then lays
            ' the text out in a zero-height rectangle.
            Me.Width = width
            ' Any other alignment value leaves Alignment at its default, Near.
            Select Case textAlignment
                Case AlignmentEnumeration.Left
                    Me.Alignment = StringAlignment.Near
                Case AlignmentEnumeration.Center
                    Me.Alignment = StringAlignment.Center
                Case AlignmentEnumeration.Right
                    Me.Alignment = StringAlignment.Far
            End Select
        End Sub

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
            Dim thisClone As TextLineItem
            ' The copy shares the same Font object as the original; Text is an immutable string,
            ' and the remaining fields are value types.
            thisClone = CType(Me.MemberwiseClone, TextLineItem)
            Return thisClone
        End Function

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                            ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            Dim myBrush As SolidBrush = Nothing
            Dim myFont As Font = Nothing
            Try
                'Here, we define the scaled drawing "tools" for use in this method.
                myBrush = New SolidBrush(Color)
                ' The font size is scaled by zoom, so 12 points at zoom 1.5 becomes 18; this
                ' temporary font is disposed below, while the Font property's own object is left
                ' alone.
                myFont = New Font(Font.Name, Font.Size * zoom, Font.Style)

                'Here, we define the drawing area for the DrawString method as scaled
                'versions of the unscaled label width and height.
                Dim scaledLeft As Single, scaledTop As Single, scaledWidth As Single, scaledHeight As Single
                scaledLeft = Left * zoom - offsetLeft
                scaledTop = Top * zoom - offsetTop
                scaledWidth = Width * zoom
                scaledHeight = Height * zoom
                Dim labelRectangle As New RectangleF(scaledLeft, scaledTop, scaledWidth, scaledHeight)

                'Here, we align the text within the calculated area.
                myStringFormat.Alignment = Alignment
                ' The caller's StringFormat is changed in place, so its Alignment and
                ' LineAlignment keep these values for whatever draws with it next.
                myStringFormat.LineAlignment = StringAlignment.Near
                graphics.DrawString(Text, myFont, myBrush, labelRectangle, myStringFormat)
            Finally
                If Not myBrush Is Nothing Then myBrush.Dispose()
                ' The brush and the zoomed font are disposed even if DrawString throws.
                If Not myFont Is Nothing Then myFont.Dispose()
            End Try
        End Sub

        Public Overrides Function Edit() As Boolean
            Return False
        End Function
    End Class

End Namespace
