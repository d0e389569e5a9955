Namespace DesignElements
    ''' <summary>
    ''' The picture editor options: the largest size to which an imported picture is scaled.
    ''' </summary>
    Public Class FormPictureEditorOptions

        Public Sub New()
            ' This call is required by the designer.
            InitializeComponent()
        End Sub

    End Class
End Namespace
