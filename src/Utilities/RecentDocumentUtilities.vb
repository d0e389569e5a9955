Imports System.IO

''' <summary>
''' Keeps the recent-file lists of the settings: the newest file first, each file once, at most
''' MaximumCount entries.
''' </summary>
Public Module RecentDocumentUtilities

    Public Const MaximumCount As Integer = 10

    ''' <summary>Puts the file at the top of the list (moving it there if it is listed already).</summary>
    Friend Sub AddToRecent(Of T As {RecentDocument, New})(ByVal list As TCollection(Of T), ByVal filePath As String)
        If list Is Nothing OrElse String.IsNullOrEmpty(filePath) Then Return
        ' The folders are built with backslashes, which stand for the separator where it is another.
        filePath = filePath.Replace("\"c, Path.DirectorySeparatorChar)
        RemoveFromRecent(list, filePath)
        Dim entry As New T
        entry.FilePath = filePath
        entry.FileName = Path.GetFileName(filePath)
        entry.FileFolder = Path.GetDirectoryName(filePath)
        list.Insert(0, entry)
        While list.Count > MaximumCount
            list.RemoveAt(list.Count - 1)
        End While
    End Sub

    ''' <summary>Takes every entry for the file out of the list.</summary>
    Friend Sub RemoveFromRecent(Of T As RecentDocument)(ByVal list As TCollection(Of T), ByVal filePath As String)
        If list Is Nothing OrElse String.IsNullOrEmpty(filePath) Then Return
        filePath = filePath.Replace("\"c, Path.DirectorySeparatorChar)
        For i As Integer = list.Count - 1 To 0 Step -1
            If list(i) Is Nothing OrElse String.Equals(list(i).FilePath, filePath, StringComparison.OrdinalIgnoreCase) Then
                list.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>Takes the entries whose file no longer exists out of the list.</summary>
    Friend Sub CheckRecent(Of T As RecentDocument)(ByVal list As TCollection(Of T))
        If list Is Nothing Then Return
        For i As Integer = list.Count - 1 To 0 Step -1
            If list(i) Is Nothing OrElse Not File.Exists(list(i).FilePath) Then list.RemoveAt(i)
        Next
    End Sub

    Public Sub AddToRecentDocuments(ByVal filePath As String)
        AddToRecent(FormWorkspace.AppSettings.RecentDocuments, filePath)
    End Sub

    Public Sub RemoveFromRecentDocuments(ByVal filePath As String)
        RemoveFromRecent(FormWorkspace.AppSettings.RecentDocuments, filePath)
    End Sub

    Public Sub CheckRecentDocuments()
        CheckRecent(FormWorkspace.AppSettings.RecentDocuments)
    End Sub

End Module

''' <summary>The recent word lists of the settings.</summary>
Public Module RecentWordListUtilities

    Public Sub AddToRecentWordLists(ByVal filePath As String)
        RecentDocumentUtilities.AddToRecent(FormWorkspace.AppSettings.RecentWordLists, filePath)
    End Sub

    Public Sub RemoveFromRecentWordLists(ByVal filePath As String)
        RecentDocumentUtilities.RemoveFromRecent(FormWorkspace.AppSettings.RecentWordLists, filePath)
    End Sub

    Public Sub CheckRecentWordLists()
        RecentDocumentUtilities.CheckRecent(FormWorkspace.AppSettings.RecentWordLists)
    End Sub

End Module

''' <summary>The recent sentence collections of the settings.</summary>
Public Module RecentSentenceCollectionUtilities

    Public Sub AddToRecentSentenceCollections(ByVal filePath As String)
        RecentDocumentUtilities.AddToRecent(FormWorkspace.AppSettings.RecentSentenceCollections, filePath)
    End Sub

    Public Sub RemoveFromRecentSentenceCollections(ByVal filePath As String)
        RecentDocumentUtilities.RemoveFromRecent(FormWorkspace.AppSettings.RecentSentenceCollections, filePath)
    End Sub

    Public Sub CheckRecentSentenceCollections()
        RecentDocumentUtilities.CheckRecent(FormWorkspace.AppSettings.RecentSentenceCollections)
    End Sub

End Module

''' <summary>The recent text files of the settings.</summary>
Public Module RecentTextFileUtilities

    Public Sub AddToRecentTextFiles(ByVal filePath As String)
        RecentDocumentUtilities.AddToRecent(FormWorkspace.AppSettings.RecentTextFiles, filePath)
    End Sub

    Public Sub RemoveFromRecentTextFiles(ByVal filePath As String)
        RecentDocumentUtilities.RemoveFromRecent(FormWorkspace.AppSettings.RecentTextFiles, filePath)
    End Sub

    Public Sub CheckRecentTextFiles()
        RecentDocumentUtilities.CheckRecent(FormWorkspace.AppSettings.RecentTextFiles)
    End Sub

End Module
