' Places a picture on the worksheet as a layout item whose box, given by Width and Height, may
' differ in width from the picture itself. The constructor sizes the XPicture according to the
' size mode. Positioning keeps the picture's Left inside the box according to ImageAlignment,
' while its Top simply follows the item. Drawing is handed to the XPicture, and cloning gives the
' copy its own XPicture.
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Enumerations
Imports System.Drawing.Imaging

Namespace Items

    Public Class ImageItem
        Inherits Item

#Region " Properties "
        Private _picture As New XPicture
        Public Property Picture() As XPicture
            Get
                Return _picture
            End Get
            Set(ByVal Value As XPicture)
                _picture = Value
            End Set
        End Property

        Private _imageAlignment As AlignmentEnumeration
        Public Property ImageAlignment() As AlignmentEnumeration
            Get
                Return _imageAlignment
            End Get
            Set(ByVal Value As AlignmentEnumeration)
                _imageAlignment = Value
            End Set
        End Property
#End Region

        Public Sub New()
            MyBase.New()

            ItemType = ItemTypeEnumeration.Image
        End Sub

        Public Sub New(ByVal image As Image, ByVal width As Integer, ByVal height As Integer, ByVal sizeMode As PictureSizeModeEnumeration, _
                        ByVal imageAlignment As AlignmentEnumeration)
            MyBase.New()

            ItemType = ItemTypeEnumeration.Image

            ' A missing image is replaced by the BadImage resource, so the size arithmetic below
            ' always has an image to read.
            If image Is Nothing Then
                Picture.Image = My.Resources.Resources.BadImage
            Else
                Picture.Image = image
            End If
            Select Case sizeMode
                Case PictureSizeModeEnumeration.Normal
                    Picture.Height = height
                    ' Normal keeps the aspect ratio by scaling width to the given height: a
                    ' 400x200 image at height 100 becomes 200 wide, while the item box keeps the
                    ' passed width, so the picture can be narrower or wider than its box.
                    Picture.Width = CInt(Picture.Image.Width / Picture.Image.Height * height)
                    Me.Width = width
                    Me.Height = height
                ' Stretch fills the box exactly, distorting the aspect ratio if needed; any other
                ' size mode leaves both picture and item sizes unchanged.
                Case PictureSizeModeEnumeration.Stretch
                    Picture.Height = height
                    Picture.Width = width
                    Me.Width = width
                    Me.Height = height
            End Select
            Me.ImageAlignment = imageAlignment
        End Sub

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.Left = left
            ' Alignment is recomputed after every horizontal move because Picture.Left is derived
            ' from the item's Left.
            SetImageAlignment()
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            MyBase.Left += leftAdjustment
            SetImageAlignment()
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.Top = top
            Picture.Top = top
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.Top += topAdjustment
            Picture.Top += topAdjustment
        End Sub

        Private Sub SetImageAlignment()
            Select Case ImageAlignment
                Case AlignmentEnumeration.Left
                    Picture.Left = MyBase.Left
                Case AlignmentEnumeration.Right
                    Picture.Left = MyBase.Left + Width - Picture.Width
                Case AlignmentEnumeration.Center
                    ' Centring example: box width 300 and picture width 200 give an offset of 50;
                    ' the integer division drops the odd pixel when the difference is odd. Any
                    ' other alignment value leaves Picture.Left where it was.
                    Picture.Left = MyBase.Left + ((Width - Picture.Width) \ 2)
            End Select
        End Sub

        Public Overrides Function Clone() As Object
            Dim thisClone As ImageItem
            ' MemberwiseClone is followed by a separate XPicture so the copy can be placed on its own.
            thisClone = CType(Me.MemberwiseClone, ImageItem)
            ' Only the XPicture holder and its geometry are new; the Image object itself stays
            ' shared between the original and the clone.
            thisClone.Picture = New XPicture
            thisClone.Picture.Image = Picture.Image
            thisClone.Picture.Width = Picture.Width
            thisClone.Picture.Height = Picture.Height
            thisClone.Picture.Left = Picture.Left
            thisClone.Picture.Top = Picture.Top
            Return thisClone
        End Function

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                            ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            Picture.Draw(graphics, zoom, offsetLeft, offsetTop)
        End Sub

        ''' <summary>
        ''' Image items offer no editing, so this always reports False.
        ''' </summary>
        Public Overrides Function Edit() As Boolean
            Return False
        End Function
    End Class

End Namespace
