Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Enumerations

''' <summary>
''' The document's edit rules as the main window's Edit buttons use them (move, cut, paste,
''' delete, undo, redo), the answer-key view, and printing: which sheets a print job gives and
''' the evaluation notice on printed pages.
''' </summary>
Public Class DocumentRulesTests

#Region "Helpers"

    ''' <summary>A new document with a word-list activity followed by a sentence activity (selected).</summary>
    Private Shared Function TwoActivities(ByRef first As Element, ByRef second As Element) As UDocument
        Dim doc As UDocument = TestDocument.NewDocument()
        first = TestDocument.AddActivity(doc, "Wordlists.Matching")
        second = TestDocument.AddActivity(doc, "Sentences.ScrambledSentences")
        Assert.Equal(New Element() {first, second}, TestDocument.Elements(doc).ToArray())
        Return doc
    End Function

    ''' <summary>The keys of the document's elements in order.</summary>
    Private Shared Function Keys(ByVal doc As UDocument) As String()
        Return TestDocument.Elements(doc).Select(Function(element) element.Key).ToArray()
    End Function

    ''' <summary>The pixels of a drawing as text, to tell drawings apart quickly.</summary>
    Private Shared Function Fingerprint(ByVal image As Image) As String
        Dim bmp As Bitmap = DirectCast(image, Bitmap)
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Try
            Dim bytes(data.Stride * data.Height - 1) As Byte
            Marshal.Copy(data.Scan0, bytes, 0, bytes.Length)
            Using sha As Security.Cryptography.SHA1 = Security.Cryptography.SHA1.Create()
                Return Convert.ToBase64String(sha.ComputeHash(bytes))
            End Using
        Finally
            bmp.UnlockBits(data)
        End Try
    End Function

    Private Shared Function NewSheet(ByVal doc As UDocument) As Bitmap
        Dim bmp As New Bitmap(doc.DocumentPages.PageWidth, doc.DocumentPages.PageHeight)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
        End Using
        Return bmp
    End Function

    ''' <summary>Runs the prepared print job to its end; the drawn sheets in order.</summary>
    Private Shared Function PrintSheets(ByVal doc As UDocument) As List(Of Bitmap)
        Dim sheets As New List(Of Bitmap)
        Dim more As Boolean = True
        While more AndAlso sheets.Count < 20
            Dim sheet As Bitmap = NewSheet(doc)
            Using g As Graphics = Graphics.FromImage(sheet)
                more = doc.PrintNextSheet(g, 0, 0)
            End Using
            sheets.Add(sheet)
        End While
        Return sheets
    End Function

#End Region

    ''' <summary>
    ''' Move up puts the selected element before the other, and move down puts it back: the order
    ''' and the drawn page are as before. At the top (or bottom) of the document it stays put.
    ''' </summary>
    <Fact>
    Public Sub MoveUpThenDownRestoresTheOrder()
        Dim first As Element = Nothing, second As Element = Nothing
        Dim doc As UDocument = TwoActivities(first, second)
        Dim sheet As String = Fingerprint(TestDocument.DrawPage(doc, 0, False))

        doc.MoveObjectUp()
        Assert.Equal(New Element() {second, first}, TestDocument.Elements(doc).ToArray())
        Assert.Same(second, doc.DocumentData.SelectedObject)
        Assert.NotEqual(sheet, Fingerprint(TestDocument.DrawPage(doc, 0, False)))
        doc.MoveObjectUp()
        Assert.Equal(New Element() {second, first}, TestDocument.Elements(doc).ToArray())

        doc.MoveObjectDown()
        Assert.Equal(New Element() {first, second}, TestDocument.Elements(doc).ToArray())
        Assert.Equal(sheet, Fingerprint(TestDocument.DrawPage(doc, 0, False)))
        doc.MoveObjectDown()
        Assert.Equal(New Element() {first, second}, TestDocument.Elements(doc).ToArray())
    End Sub

    ''' <summary>
    ''' Cut (into the main window's clipboard item) removes the selected element and selects the
    ''' one before; paste after puts a copy back after the selection, so the page is as before;
    ''' paste before puts another copy, with a key of its own, before the selection.
    ''' </summary>
    <Fact>
    Public Sub CutThenPasteAfterAndBefore()
        Dim first As Element = Nothing, second As Element = Nothing
        Dim doc As UDocument = TwoActivities(first, second)
        Dim sheet As String = Fingerprint(TestDocument.DrawPage(doc, 0, False))

        TestDocument.Workspace.ClipboardItem = doc.CutSelectedObject()
        Assert.Equal(New Element() {first}, TestDocument.Elements(doc).ToArray())
        Assert.Same(first, doc.DocumentData.SelectedObject)

        doc.PasteObject(TestDocument.Workspace.ClipboardItem, PastePositionEnumeration.PasteAfter)
        Dim elements As List(Of Element) = TestDocument.Elements(doc)
        Assert.Equal(2, elements.Count)
        Assert.Same(first, elements(0))
        Assert.Equal(second.ElementName, elements(1).ElementName)
        Assert.Equal(second.Key, elements(1).Key)
        Assert.Same(elements(1), doc.DocumentData.SelectedObject)
        Assert.Equal(sheet, Fingerprint(TestDocument.DrawPage(doc, 0, False)))

        doc.PasteObject(TestDocument.Workspace.ClipboardItem, PastePositionEnumeration.PasteBefore)
        Dim again As List(Of Element) = TestDocument.Elements(doc)
        Assert.Equal(3, again.Count)
        Assert.Same(first, again(0))
        Assert.Same(elements(1), again(2))
        Assert.Equal(second.ElementName, again(1).ElementName)
        Assert.Same(again(1), doc.DocumentData.SelectedObject)
        Assert.Equal(3, Keys(doc).Distinct().Count())
    End Sub

    ''' <summary>
    ''' Undo after a delete brings the element back where it was (the page as before), and redo
    ''' removes it again.
    ''' </summary>
    <Fact>
    Public Sub UndoBringsBackADeletedElementAndRedoRemovesIt()
        Dim first As Element = Nothing, second As Element = Nothing
        Dim doc As UDocument = TwoActivities(first, second)
        Dim sheet As String = Fingerprint(TestDocument.DrawPage(doc, 0, False))

        doc.DeleteObject()
        Assert.Equal(New String() {first.Key}, Keys(doc))
        doc.Undo()
        Assert.Equal(New String() {first.Key, second.Key}, Keys(doc))
        Assert.Equal(sheet, Fingerprint(TestDocument.DrawPage(doc, 0, False)))
        doc.Redo()
        Assert.Equal(New String() {first.Key}, Keys(doc))
    End Sub

    ''' <summary>ShowKey switches the drawn page to the answer key and back.</summary>
    <Fact>
    Public Sub ShowKeySwitchesTheDrawnPageToTheKeyAndBack()
        Dim first As Element = Nothing, second As Element = Nothing
        Dim doc As UDocument = TwoActivities(first, second)
        Dim sheet As String = Fingerprint(doc.PictureBoxDocument.Image)

        doc.ShowKey()
        Assert.NotEqual(sheet, Fingerprint(doc.PictureBoxDocument.Image))
        Assert.True(doc.AnswerKeyToolStripMenuItem.Checked)
        doc.ShowKey()
        Assert.Equal(sheet, Fingerprint(doc.PictureBoxDocument.Image))
    End Sub

    ''' <summary>
    ''' A print job of a two-page document gives the worksheets and then the answer keys: collated
    ''' copies as whole sets, uncollated ones page by page, a page range only those pages; the
    ''' last sheet says no more follow.
    ''' </summary>
    <Fact>
    Public Sub PrintJobGivesWorksheetsThenKeysAsCopiesAndCollationAsk()
        Dim doc As UDocument = TestDocument.NewDocument()
        For count As Integer = 1 To 10
            TestDocument.AddActivity(doc, "Wordlists.Matching")
            If doc.DocumentPages.Pages.Count >= 2 Then Exit For
        Next
        Assert.Equal(2, doc.DocumentPages.Pages.Count)

        ' every page, worksheet and key, as printed straight from the page
        Dim names As New Dictionary(Of String, String)
        For pageIndex As Integer = 0 To 1
            For Each key As Boolean In {False, True}
                Dim sheet As Bitmap = NewSheet(doc)
                Using g As Graphics = Graphics.FromImage(sheet)
                    doc.DocumentPages.Pages(pageIndex).Draw(g, 0, 0, 1.0F, key, True)
                End Using
                names.Add(Fingerprint(sheet), If(key, "K", "S") & (pageIndex + 1))
            Next
        Next
        Dim printed As Func(Of String) = Function() String.Join(" ", PrintSheets(doc).Select(Function(sheet) names(Fingerprint(sheet))))

        Assert.True(doc.PreparePrintJob(2, 1, True, False, 1, 0, False))
        Assert.Equal("S1 S2 S1 S2 K1 K2", printed())
        Assert.True(doc.PreparePrintJob(2, 1, False, False, 1, 0, False))
        Assert.Equal("S1 S1 S2 S2 K1 K2", printed())
        Assert.True(doc.PreparePrintJob(1, 2, True, False, 2, 2, False))
        Assert.Equal("S2 K2 K2", printed())
    End Sub

    ''' <summary>
    ''' With Evaluation set, a printed page carries the evaluation notice; the screen drawing and
    ''' a page printed without Evaluation do not.
    ''' </summary>
    <Fact>
    Public Sub PrintedPagesCarryTheEvaluationNotice()
        Dim doc As UDocument = TestDocument.NewDocument()
        TestDocument.AddActivity(doc, "Wordlists.Matching")
        Dim bannerColor As Integer = Color.FromArgb(212, 178, 178).ToArgb
        Dim bannerPixels As Func(Of Bitmap, Integer) =
            Function(bmp)
                Dim count As Integer
                For y As Integer = 0 To bmp.Height - 1 Step 2
                    For x As Integer = 0 To bmp.Width - 1 Step 2
                        If bmp.GetPixel(x, y).ToArgb = bannerColor Then count += 1
                    Next
                Next
                Return count
            End Function
        Dim wasEvaluation As Boolean = MyGlobalVariables.Evaluation
        Try
            MyGlobalVariables.Evaluation = False
            doc.PreparePrintJob(1, 0, True, False, 1, 0, False)
            Assert.Equal(0, bannerPixels(PrintSheets(doc).Single()))

            MyGlobalVariables.Evaluation = True
            doc.PreparePrintJob(1, 0, True, False, 1, 0, False)
            Dim banner As Integer = bannerPixels(PrintSheets(doc).Single())
            Assert.True(banner > 200, "banner pixels " & banner)
            Assert.Equal(0, bannerPixels(TestDocument.DrawPage(doc, 0, False)))
        Finally
            MyGlobalVariables.Evaluation = wasEvaluation
        End Try
    End Sub

End Class
