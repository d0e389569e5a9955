''' <summary>
''' Asks for the name under which the active document is saved as a template, and shows its
''' first page as a thumbnail. OK needs a name that can be a file name.
''' </summary>
Public Class FormAddQuickDocument

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub TextBoxName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxName.TextChanged
        ButtonOk.Enabled = TextBoxName.Text.Trim <> String.Empty AndAlso TextBoxName.Text.IndexOfAny(System.IO.Path.GetInvalidFileNameChars) < 0
    End Sub

End Class
