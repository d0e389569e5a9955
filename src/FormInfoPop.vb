''' <summary>
''' Enter or OK closes the dialog with DialogResult.OK.
''' </summary>
Public Class FormInfoPop

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
