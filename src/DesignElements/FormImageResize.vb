Namespace DesignElements
    ''' <summary>
    ''' The new width and height of a picture, in pixels; with the proportions kept, the picture fits inside them.
    ''' </summary>
    Public Class FormImageResize

        Public Sub New()
            ' This call is required by the designer.
            InitializeComponent()
        End Sub

    End Class
End Namespace
