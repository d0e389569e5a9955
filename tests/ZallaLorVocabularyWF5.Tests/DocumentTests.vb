Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData

''' <summary>
''' A document from creation to a drawn page: new, add a design element and an activity,
''' generate, save, reopen and draw (with and without the answer key).
''' </summary>
Public Class DocumentTests

    <Fact>
    Public Sub NewAddGenerateSaveOpenDraw()
        Dim doc As UDocument = TestDocument.NewDocument()
        doc.AddElement(New DesignElements.TitleElement)
        TestDocument.AddActivity(doc, "Wordlists.Matching")
        Assert.Equal(2, TestDocument.Elements(doc).Count)
        Assert.True(doc.DocumentPages.Pages.Count >= 1, "pages " & doc.DocumentPages.Pages.Count)

        Dim sheet As Bitmap = TestDocument.DrawPage(doc, 0, False)
        Dim key As Bitmap = TestDocument.DrawPage(doc, 0, True)
        Dim ink As Integer = TestDocument.InkCount(sheet)
        Assert.True(ink > 500, "ink " & ink)
        Dim keyDifference As Integer = TestDocument.DifferenceCount(sheet, key)
        Assert.True(keyDifference > 0, "key difference " & keyDifference)

        Dim reopened As UDocument = TestDocument.SaveAndReopen(doc)
        Dim names As New List(Of String)
        For Each element As Element In TestDocument.Elements(reopened)
            names.Add(element.Name)
        Next
        Assert.Equal(2, names.Count)
        Assert.Equal(doc.DocumentPages.Pages.Count, reopened.DocumentPages.Pages.Count)
        Assert.Equal(0, TestDocument.DifferenceCount(sheet, TestDocument.DrawPage(reopened, 0, False)))
    End Sub

    ''' <summary>
    ''' An element named after a class of the program that is no element, or that can't be made,
    ''' is left out when the file is opened.
    ''' </summary>
    <Fact>
    Public Sub OpenLeavesOutAnElementThatCantBeMade()
        Dim doc As UDocument = TestDocument.NewDocument()
        TestDocument.AddActivity(doc, "Wordlists.Matching")
        Dim path As String = TestDocument.SaveAndReopen(doc).FilePath
        Dim text As String = IO.File.ReadAllText(path)
        For Each className As String In {"DocData.WordBank", "Utilities", "DocData.Element"}
            IO.File.WriteAllText(path, text.Replace("Wordlists.Matching>", className & ">"))
            Dim reopened As New UDocument
            reopened.FormSetup()
            Assert.True(reopened.Open(path, False), className)
            Assert.Empty(TestDocument.Elements(reopened))
        Next
    End Sub

End Class
