' Handles the file, undo/redo, print, symbol and recent-file commands of the sentence form. The
' grid is the editing surface and m_sentences is the model behind it. GridToCollection copies grid
' edits into m_sentences before a save or an undo snapshot. CollectionToGrid pushes a collection
' back after an import, undo or redo. Recent-file menu buttons carry their file path in Tag, and
' the shared click handlers read it back from there.
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Printing
Imports Keyoti.RapidSpell
Imports System.Xml
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Sentences
Partial Public Class FormSentences
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Target of InsertSymbol; while it is Nothing, symbol insertion does nothing.
    ''' </summary>
    Private WithEvents m_currentTextBox As System.Windows.Forms.TextBox

#Region "File"

    ''' <summary>
    ''' Writes m_sentences as indented XML: a Sentences root in the given namespace, then one Item
    ''' per sentence holding IsActive and Text. Returns True only after a full write. Returns False
    ''' when the stream cannot be opened or an IOException occurs. Other exceptions propagate, but
    ''' Finally still closes the stream.
    ''' </summary>
    Private Function SaveCollection(ByVal filePath As String) As Boolean
        Dim fstream As FileStream = Nothing
        Try
            ' Syncs pending grid edits into m_sentences so the file matches what the user sees.
            GridToCollection()
            Dim xmlSettings As XmlWriterSettings = New XmlWriterSettings
            xmlSettings.NewLineOnAttributes = True
            xmlSettings.Indent = True
            fstream = FileUtilities.OpenFileStreamWrite(filePath, True)
            ' Returning here still runs the Finally block.
            If fstream Is Nothing Then Return False
            Using writer As XmlWriter = XmlWriter.Create(fstream, xmlSettings)
                writer.WriteStartDocument()
                XmlUtilities.WriteComments(writer)
                writer.WriteStartElement("Sentences", "http://www.zallalor.com")
                Dim cleanString As String = String.Empty
                For Each sent As Sentence In m_sentences
                    writer.WriteStartElement("Item")
                    writer.WriteElementString("IsActive", sent.IsActive)
                    ' XmlWriter rejects characters that XML does not allow, so each text is passed
                    ' through this helper before it is written.
                    cleanString = XmlUtilities.ToValidXmlCharactersString(sent.OriginalText, 0)
                    writer.WriteElementString("Text", cleanString)
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement()
                writer.WriteEndDocument()
                writer.Flush()
            End Using
            ' Save is disabled only on success, so a failed save leaves it available for a retry.
            ButtonItemSave.Enabled = False
            Return True
        Catch ioEx As IOException
            Utilities.ShowWarningMessage("File could not be saved. Reason: " & ioEx.Message)
            Return False
        Finally
            ' XmlWriter.Create leaves a passed-in stream open by default, so this dispose is what
            ' closes the file. Errors while disposing are ignored.
            Try
                If fstream IsNot Nothing Then
                    fstream.Dispose()
                    fstream = Nothing
                End If
            Catch ex As Exception
            End Try
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Returns True if any row has a non-empty third cell. A null cell converts to an empty string
    ''' and so counts as empty. An empty grid and a grid of blank rows produce the same message.
    ''' </summary>
    Private Function CheckForData() As Boolean
        If DataGridView1.Rows.Count < 1 Then
            Utilities.ShowInfoMessage("There are no items to save.")
            Return False
        End If
        Dim hasData As Boolean
        For Each row As DataGridViewRow In DataGridView1.Rows
            If Not Convert.ToString(row.Cells(2).Value) = String.Empty Then
                hasData = True
                Exit For
            End If
        Next
        If hasData Then
            Return True
        Else
            Utilities.ShowInfoMessage("There are no items to save.")
            Return False
        End If
    End Function

    Private Sub ImportTextFile()
        Dim appendCollection As Boolean
        ' Asks only when the grid has more than one row. Otherwise appendCollection stays False
        ' and the import replaces the grid. Yes replaces, No appends, and Cancel aborts.
        If DataGridView1.Rows.Count > 1 Then
            Select Case Utilities.ShowQuestionMessageYesNoCancel(Me, "Close the current sentence collection?" & vbCrLf & vbCrLf & vbCrLf & "(Select No to append imported collection to current collection.)")
                Case DialogResult.Yes
                Case DialogResult.No
                    appendCollection = True
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        ' Replacing must pass OkToClose first; appending keeps the current data, so that check is
        ' skipped.
        If appendCollection = False AndAlso Not OkToClose() Then Exit Sub
        Dim importFilePath As String = String.Empty
        Using openDialog As New OpenFileDialog
            openDialog.ValidateNames = True
            openDialog.InitialDirectory = FileUtilities.AcquireImportFolderSentences()
            openDialog.Filter = "Text (*.txt)|*.txt"
            If openDialog.ShowDialog = DialogResult.OK Then
                importFilePath = openDialog.FileName
                If importFilePath Is Nothing Then Exit Sub
            Else
                Exit Sub
            End If
        End Using
        ' Remembers the chosen folder as the next dialog's starting directory, even if the import
        ' later yields nothing.
        FormWorkspace.AppSettings.ImportFolderSentences = Path.GetDirectoryName(importFilePath)
        Utilities.PauseForEvents(100)
        Dim sentCollection As TCollection(Of Sentence) = FileUtilities.ImportSentences(importFilePath)
        ' A Nothing result leaves the grid and file info untouched; only the cursor is reset.
        If Not sentCollection Is Nothing Then
            CollectionToGrid(sentCollection, appendCollection)
            UpdateFileInfo("Imported")
            ' Imported data is not on disk yet, so the document is marked changed and saving is
            ' enabled.
            m_documentChanged = True
            EnableSaveMenu(True)
            EnableGeneralMenu(True)
        End If
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Undo/Redo"

    ''' <summary>
    ''' Snapshots the grid. If UndoRedo has no current state yet, the snapshot becomes the current
    ''' state instead of being pushed, so the first call creates no undo step.
    ''' </summary>
    Private Sub AddUndo()
        GridToCollection()
        If UndoRedo.CurrentData IsNot Nothing Then
            UndoRedo.AddToStack(m_sentences)
        Else : UndoRedo.SetCurrent(m_sentences)
        End If
        UpdateUndoButtons()
    End Sub

    ''' <summary>
    ''' Clears the history, then records the present collection as its starting point.
    ''' </summary>
    Private Sub ResetUndoRedo()
        UndoRedo.Clear()
        AddUndo()
        UpdateUndoButtons()
    End Sub

    ''' <summary>
    ''' Does not check the stack itself; it relies on UpdateUndoButtons disabling Undo when the
    ''' stack is empty. The pulled collection replaces m_sentences and the grid, since append is
    ''' False.
    ''' </summary>
    Private Sub Undo()
        m_sentences = UndoRedo.UndoPull()
        CollectionToGrid(m_sentences, False)
        UpdateUndoButtons()
    End Sub

    Private Sub Redo()
        m_sentences = UndoRedo.RedoPull()
        CollectionToGrid(m_sentences, False)
        UpdateUndoButtons()
    End Sub

    ''' <summary>
    ''' Each button's enabled state mirrors whether its stack has entries.
    ''' </summary>
    Private Sub UpdateUndoButtons()
        If UndoRedo.RedoStack.Count = 0 Then
            ButtonItemRedo.Enabled = False
        Else
            ButtonItemRedo.Enabled = True
        End If
        If UndoRedo.UndoStack.Count = 0 Then
            ButtonItemUndo.Enabled = False
        Else
            ButtonItemUndo.Enabled = True
        End If
    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' The dialog is bound to PrintGrid's document so the printer and settings chosen apply to that
    ''' print job. A Win32Exception raised while printing is discarded silently.
    ''' </summary>
    Private Sub Print()
        Using pd As New PrintDialog
            Using prtGrid As New PrintGrid(DataGridView1, FilePath)
                pd.Document = prtGrid.PrintDocument1
                If pd.ShowDialog() = DialogResult.OK Then
                    Try
                        prtGrid.PrintDocument1.Print()
                    Catch ex As System.ComponentModel.Win32Exception
                    End Try
                End If
            End Using
        End Using
    End Sub

    Private Sub PrintPreview()
        ' Preview is only attempted when a printer is installed; otherwise a warning is shown.
        If PrintUtilities.PrinterInstalled() Then
            Using pPreview As New PrintPreviewDialog
                Using prtGrid As New PrintGrid(DataGridView1, FilePath)
                    pPreview.Height = 460
                    pPreview.Width = 600
                    pPreview.ShowIcon = False
                    pPreview.Document = prtGrid.PrintDocument1
                    pPreview.ShowDialog()
                End Using
            End Using
        Else
            Utilities.ShowWarningMessage("Print preview requires at least one printer be installed and available.")
        End If
    End Sub

#End Region

#Region "Misc Dialogs"

    ''' <summary>
    ''' Inserts the chosen symbols through the clipboard. This replaces whatever the clipboard held,
    ''' and Paste replaces the current selection in the target text box.
    ''' </summary>
    Private Sub InsertSymbol()
        If m_currentTextBox Is Nothing Then Exit Sub
        Dim symbol As String = String.Empty
        Using symbolForm As New FormSymbols
            symbolForm.ShowDialog(Me)
            symbol = symbolForm.Symbols
        End Using
        Clipboard.SetDataObject(symbol)
        m_currentTextBox.Paste()
    End Sub

    ''' <summary>
    ''' Starting a program that cannot be found raises Win32Exception, which is reported as an info
    ''' message.
    ''' </summary>
    Private Shared Sub LaunchCharacterMap()
        Try
            Process.Start("charmap.exe")
        Catch ex As System.ComponentModel.Win32Exception
            Utilities.ShowInfoMessage("Character Map utility could not be found on system.")
        End Try
    End Sub

#End Region

#Region "Recent List"

    ''' <summary>
    ''' Refreshes the recent-files menu from settings. Entries whose file no longer exists are
    ''' skipped. Existing menu items are never removed, and a path already present is not added
    ''' again. Here newItem being True means the path was found in the menu.
    ''' </summary>
    Private Sub ShowRecentSentenceCollections()
        RecentSentenceCollectionUtilities.CheckRecentSentenceCollections()
        Dim newItem As Boolean
        If Me.ItemContainerRecent.SubItems.Count > 0 Then
            For Each recent As RecentSentenceCollection In FormWorkspace.AppSettings.RecentSentenceCollections
                If Not File.Exists(recent.FilePath) Then Continue For
                newItem = False
                For i As Integer = 0 To Me.ItemContainerRecent.SubItems.Count - 1
                    ' Tag holds the full path; the comparison is an exact, case-sensitive string
                    ' match.
                    If Me.ItemContainerRecent.SubItems(i).Tag.ToString = recent.FilePath Then
                        newItem = True
                        Exit For
                    End If
                Next
                If newItem = False Then
                    Me.ItemContainerRecent.SubItems.Add(CreateRecentSentenceCollection(recent, False))
                End If
            Next
        Else
            For Each recent As RecentSentenceCollection In FormWorkspace.AppSettings.RecentSentenceCollections
                If Not File.Exists(recent.FilePath) Then Continue For
                Me.ItemContainerRecent.SubItems.Add(CreateRecentSentenceCollection(recent, False))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirrors ShowRecentSentenceCollections but fills the append container, so its buttons open
    ''' files with append set to True.
    ''' </summary>
    Private Sub ShowRecentSentenceCollectionsForAppend()
        RecentSentenceCollectionUtilities.CheckRecentSentenceCollections()
        Dim newItem As Boolean
        If Me.ItemContainerRecentAppend.SubItems.Count > 0 Then
            For Each recent As RecentSentenceCollection In FormWorkspace.AppSettings.RecentSentenceCollections
                If Not File.Exists(recent.FilePath) Then Continue For
                newItem = False
                For i As Integer = 0 To Me.ItemContainerRecentAppend.SubItems.Count - 1
                    If Me.ItemContainerRecentAppend.SubItems(i).Tag.ToString = recent.FilePath Then
                        newItem = True
                        Exit For
                    End If
                Next
                If newItem = False Then
                    Me.ItemContainerRecentAppend.SubItems.Add(CreateRecentSentenceCollection(recent, True))
                End If
            Next
        Else
            For Each recent As RecentSentenceCollection In FormWorkspace.AppSettings.RecentSentenceCollections
                If Not File.Exists(recent.FilePath) Then Continue For
                Me.ItemContainerRecentAppend.SubItems.Add(CreateRecentSentenceCollection(recent, True))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds a text-only button showing the file name, with the full path as tooltip and Tag, and
    ''' wires the open or append handler. The clone is returned, and the original is disposed in
    ''' Finally even when Clone fails.
    ''' </summary>
    Private Function CreateRecentSentenceCollection(ByVal recentList As RecentSentenceCollection, ByVal append As Boolean) As DevComponents.DotNetBar.ButtonItem
        Dim theButtonItem As DevComponents.DotNetBar.ButtonItem = Nothing
        Dim strFont As String = Me.Font.Name
        Try
            theButtonItem = New DevComponents.DotNetBar.ButtonItem
            theButtonItem.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.TextOnlyAlways
            theButtonItem.Text = recentList.FileName
            theButtonItem.Tooltip = recentList.FilePath
            theButtonItem.Tag = recentList.FilePath
            theButtonItem.Stretch = True
            If append = True Then
                AddHandler theButtonItem.Click, AddressOf Me.buttonRecentListAppend_Click
            Else
                AddHandler theButtonItem.Click, AddressOf Me.buttonRecentList_Click
            End If
            Return DirectCast(theButtonItem.Clone, DevComponents.DotNetBar.ButtonItem)
        Finally
            If theButtonItem IsNot Nothing Then theButtonItem.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The file is checked again at click time because it may have gone since the menu was built. A
    ''' missing file is reported and removed from the recent settings, but the menu item itself
    ''' stays.
    ''' </summary>
    Private Sub buttonRecentList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim BI As DevComponents.DotNetBar.ButtonItem = CType(sender, DevComponents.DotNetBar.ButtonItem)
        If File.Exists(CStr(BI.Tag)) Then
            OpenSentenceCollection(CStr(BI.Tag), False)
        Else
            Utilities.ShowWarningMessage("Sentence collection file could not be found.")
            RecentSentenceCollectionUtilities.RemoveFromRecentSentenceCollections(CStr(BI.Tag))
        End If
    End Sub

    ''' <summary>
    ''' Same as buttonRecentList_Click, except that it appends to the current collection instead of
    ''' replacing it.
    ''' </summary>
    Private Sub buttonRecentListAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim BI As DevComponents.DotNetBar.ButtonItem = CType(sender, DevComponents.DotNetBar.ButtonItem)
        If File.Exists(CStr(BI.Tag)) Then
            OpenSentenceCollection(CStr(BI.Tag), True)
        Else
            Utilities.ShowWarningMessage("Sentence collection file could not be found.")
            RecentSentenceCollectionUtilities.RemoveFromRecentSentenceCollections(CStr(BI.Tag))
        End If
    End Sub

#End Region

End Class
End Namespace
