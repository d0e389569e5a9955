Namespace Properties.Forms
    ''' <summary>
    ''' Edits the list of words that must not appear on a worksheet (AppSettings.BadWordlist),
    ''' one word a line. OK stores the list; the caller then re-checks or regenerates its activity.
    ''' </summary>
    Public Class FormBadWordOptions

        Public Sub New()
            ' This call is required by the designer.
            InitializeComponent()
        End Sub

        Private Sub FormBadWordOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
            Dim words As New List(Of String)
            For Each badWord As BadWord In FormWorkspace.AppSettings.BadWordlist
                words.Add(badWord.Text)
            Next
            TextBoxWords.Lines = words.ToArray
        End Sub

        Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
            FormWorkspace.AppSettings.BadWordlist.Clear()
            For Each line As String In TextBoxWords.Lines
                If line.Trim <> String.Empty Then
                    FormWorkspace.AppSettings.BadWordlist.Add(New BadWord With {.Text = line.Trim})
                End If
            Next
        End Sub

    End Class
End Namespace
