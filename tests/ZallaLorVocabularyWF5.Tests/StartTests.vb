Imports Xunit
Imports ZallaLor.VocabularyWF5

''' <summary>
''' The program's start: the main window is the default instance the other parts reach, with the
''' settings and the activity catalogue it owns.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOwnsSettingsAndCatalogue()
        Dim workspace As FormWorkspace = Global.ZallaLor.VocabularyWF5.My.MyProject.Forms.FormWorkspace
        Assert.NotNull(workspace.AppSettings)
        Assert.Equal(39, workspace.SetReferences.Items.Count)
        Assert.Same(workspace, Global.ZallaLor.VocabularyWF5.My.MyProject.Forms.FormWorkspace)
    End Sub

End Class
