Imports System.IO
Imports Xunit
Imports ZallaLor.VocabularyWF5

''' <summary>
''' The main window's document commands: a new document in its own tab, closed and opened again
''' from its file, with the tab, the recent list and the open check following.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub NewCloseAndOpenAgainInATab()
        Dim workspace As FormWorkspace = TestDocument.Workspace
        Dim tabsBefore As Integer = workspace.TabControlDocuments.Tabs.Count
        workspace.NewDocument()
        Dim doc As UDocument = workspace.ActiveDocument()
        Assert.Equal(tabsBefore + 1, workspace.TabControlDocuments.Tabs.Count)
        doc.AddActivity("Wordlists.Alphabetical")
        Assert.True(workspace.ButtonItemSave.Enabled)

        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, "Spelling Week " & Guid.NewGuid.ToString("N").Substring(0, 6) & ".vws")
        doc.FilePath = path
        Assert.True(doc.Save())
        workspace.CloseActiveDocument()
        Assert.Equal(tabsBefore, workspace.TabControlDocuments.Tabs.Count)
        Assert.False(workspace.IsOpen(path))

        workspace.OpenDocument(path, False)
        Dim reopened As UDocument = workspace.ActiveDocument()
        Assert.Equal(System.IO.Path.GetFileName(path), workspace.TabControlDocuments.SelectedTab.Text)
        Assert.True(workspace.IsOpen(path))
        Assert.Equal("Wordlists.Alphabetical", TestDocument.Elements(reopened)(0).ElementName)
        Assert.Contains(workspace.AppSettings.RecentDocuments, Function(recent) recent.FilePath = path)
        workspace.CloseActiveDocument()
    End Sub

End Class
