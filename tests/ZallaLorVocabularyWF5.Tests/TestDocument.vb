Imports System.IO
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData

''' <summary>
''' Builds, draws, saves and reopens documents the way the main window does.
''' </summary>
Friend Module TestDocument

    Friend ReadOnly Property Workspace As FormWorkspace
        Get
            Return Global.ZallaLor.VocabularyWF5.My.MyProject.Forms.FormWorkspace
        End Get
    End Property

    ''' <summary>A new, empty document, as the main window's New command makes it.</summary>
    Friend Function NewDocument() As UDocument
        Dim doc As New UDocument
        doc.FormSetup()
        doc.SetupNewDocument()
        Return doc
    End Function

    ''' <summary>Adds a catalogue activity and returns it (it is selected after adding).</summary>
    Friend Function AddActivity(ByVal doc As UDocument, ByVal className As String) As Element
        doc.AddActivity(className)
        Return DirectCast(doc.DocumentData.SelectedObject, Element)
    End Function

    ''' <summary>Draws a page (or its answer key) at full size into a white bitmap.</summary>
    Friend Function DrawPage(ByVal doc As UDocument, ByVal pageIndex As Integer, ByVal key As Boolean) As Bitmap
        Dim page As Page = doc.DocumentPages.Pages(pageIndex)
        Dim bmp As New Bitmap(doc.DocumentPages.PageWidth, doc.DocumentPages.PageHeight)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            page.Draw(g, 0, 0, 1.0F, key, False)
        End Using
        Return bmp
    End Function

    ''' <summary>The number of pixels that are not white: the ink on a drawn page.</summary>
    Friend Function InkCount(ByVal bmp As Bitmap) As Integer
        Dim count As Integer
        For y As Integer = 0 To bmp.Height - 1 Step 2
            For x As Integer = 0 To bmp.Width - 1 Step 2
                Dim c As Color = bmp.GetPixel(x, y)
                If c.R < 200 OrElse c.G < 200 OrElse c.B < 200 Then count += 1
            Next
        Next
        Return count
    End Function

    ''' <summary>The pixels that differ between two drawings of the same size.</summary>
    Friend Function DifferenceCount(ByVal first As Bitmap, ByVal second As Bitmap) As Integer
        Dim count As Integer
        For y As Integer = 0 To first.Height - 1 Step 2
            For x As Integer = 0 To first.Width - 1 Step 2
                If first.GetPixel(x, y).ToArgb <> second.GetPixel(x, y).ToArgb Then count += 1
            Next
        Next
        Return count
    End Function

    ''' <summary>Saves the document to a new file and opens that file as a new document.</summary>
    Friend Function SaveAndReopen(ByVal doc As UDocument) As UDocument
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, Guid.NewGuid.ToString("N") & ".vws")
        doc.FilePath = path
        If Not doc.Save() Then Throw New IOException("The document was not saved.")
        Dim reopened As New UDocument
        reopened.FormSetup()
        If Not reopened.Open(path, False) Then Throw New IOException("The document did not open.")
        reopened.FilePath = path
        reopened.SetupAfterOpenFromFile()
        Return reopened
    End Function

    ''' <summary>All elements of the document, section by section.</summary>
    Friend Function Elements(ByVal doc As UDocument) As List(Of Element)
        Dim all As New List(Of Element)
        For Each section As Section In doc.DocumentData.Sections
            For Each element As Element In section.DataElements
                all.Add(element)
            Next
        Next
        Return all
    End Function

End Module
