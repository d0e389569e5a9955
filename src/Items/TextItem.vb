' Wraps an XLabel as a worksheet item. The constructor configures the label and takes the item's
' size from the label's measured width and height. Positioning moves the item's box and the label
' together, and Draw hands all the drawing to the label.
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace Items

    Public Class TextItem
        Inherits Item

#Region " Properties "

        Private _textLabel As New XLabel
        Public Property TextLabel() As XLabel
            Get
                Return _textLabel
            End Get
            Set(ByVal Value As XLabel)
                _textLabel = Value
            End Set
        End Property

#End Region

        Public Sub New(ByVal text As String, ByVal font As Font, ByVal color As Color, ByVal drawInCircle As Boolean, _
                        ByVal alignment As StringAlignment)
            ItemType = ItemTypeEnumeration.Text
            TextLabel.Text = text
            TextLabel.Font = font
            TextLabel.Color = color
            TextLabel.DrawInCircle = drawInCircle
            TextLabel.Alignment = alignment

            ' The size is measured once, after text and font are set; later changes to TextLabel
            ' do not update the item's Width or Height.
            Me.Width = TextLabel.CalculateWidth()
            Me.Height = TextLabel.CalculateHeight()
        End Sub

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.Left = left
            TextLabel.Left = MyBase.Left
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.Left += leftAdjustment
            TextLabel.Left += leftAdjustment
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.Top = top
            TextLabel.Top = MyBase.Top
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.Top += topAdjustment
            TextLabel.Top += topAdjustment
        End Sub

        Public Overrides Function Clone() As Object
            Dim thisClone As TextItem
            thisClone = CType(Me.MemberwiseClone, TextItem)
            Dim clonedLabel As XLabel
            ' The label is cloned so that moving the copy does not move the original's label.
            clonedLabel = CType(TextLabel.Clone, XLabel)
            thisClone.TextLabel = clonedLabel
            Return thisClone
        End Function

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                            ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            ' The label receives the offsets before zoom, unlike the XPicture.Draw call in
            ' ImageItem.
            TextLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        End Sub

        Public Overrides Function Edit() As Boolean
            Return False
        End Function
    End Class

End Namespace
