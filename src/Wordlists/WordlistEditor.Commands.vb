Imports System.IO
Imports System.Xml
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
Partial Public Class WordlistEditor
    Inherits System.Windows.Forms.Form

#Region "Constructor and Properties"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The working list, both filter lists and the undo history start empty here, before Load
        ' runs, so FilterLevels and FilterClassifications are never Nothing once the form exists;
        ' later code only clears them, never replaces them.
        m_words = New TCollection(Of WordItem)
        _filterLevels = New TCollection(Of FilterLevel)
        _filterClassifications = New TCollection(Of FilterClassification)
        _undoRedo = New WordlistUndoRedo
        myRandom = New Random
    End Sub

    ''' <summary>
    ''' The file the list came from; empty for an activity's pool, a new, imported or distilled list.
    ''' </summary>
    Public Property FilePath() As String
        Get
            ' The getter turns Nothing into an empty string, so Save can test for String.Empty to
            ' decide between writing to the known file and asking through SaveAs. The setter
            ' stores Nothing as given.
            If _filePath Is Nothing Then Return String.Empty
            Return _filePath
        End Get
        Set(ByVal value As String)
            _filePath = value
        End Set
    End Property

    ''' <summary>
    ''' In: the activity's words, shown when the editor opens unless FilePath names a file that is
    ''' there: that is opened instead, so Save keeps its unticked words. Out, after OK: the active
    ''' words (200 at most).
    ''' </summary>
    Public Property WordPool() As TCollection(Of WordItem)
        Get
            Return _wordPool
        End Get
        Set(ByVal value As TCollection(Of WordItem))
            ' Stored as given, without a copy. Load shows it only when FilePath does not name an
            ' existing file.
            _wordPool = value
        End Set
    End Property

    Friend ReadOnly Property FilterLevels() As TCollection(Of FilterLevel)
        Get
            Return _filterLevels
        End Get
    End Property

    Friend ReadOnly Property FilterClassifications() As TCollection(Of FilterClassification)
        Get
            Return _filterClassifications
        End Get
    End Property

#End Region

#Region "Form"

    Private Sub WordlistEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Mono leaves no room for the text of a cell with padding in a row of the usual height.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then DataGridView1.DefaultCellStyle.Padding = Padding.Empty
        ' A new Font is built from the name, size and style in the settings, so the grid gets its
        ' own Font object rather than the one held by the settings.
        DataGridView1.Font = New Font(FormWorkspace.AppSettings.DefaultEditorFont.Name, FormWorkspace.AppSettings.DefaultEditorFont.Size, FormWorkspace.AppSettings.DefaultEditorFont.Style)
        ' Mono's columns don't inherit the grid's cell style, and printing draws each heading in
        ' its column's font: the one the cells show.
        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.DefaultCellStyle.Font = DataGridView1.DefaultCellStyle.Font
        Next
        With FormWorkspace.AppSettings.WordlistEditorLocationSize
            ' A zero width or height means no bounds were saved. The form then keeps its designer
            ' start position; otherwise the saved rectangle, for example 100,80 at 900×600, is
            ' applied with a manual start position.
            If .Width > 0 AndAlso .Height > 0 Then
                StartPosition = FormStartPosition.Manual
                Bounds = New Rectangle(.Left, .Top, .Width, .Height)
            End If
        End With
        ' The setting is read once here. A later change in the settings does not reach an editor
        ' that is already open.
        m_autoDictionary = FormWorkspace.AppSettings.AutoDictionary
        GetNewContextMenuStrip()
        SpellingSetup()

        ' An existing file wins over the pool, even when the pool holds words. A pool without a
        ' path is labelled "Activity". A path whose file is gone falls back to the pool but keeps
        ' showing the path.
        If File.Exists(FilePath) Then
            OpenWordList(FilePath, False)
        ElseIf _wordPool IsNot Nothing AndAlso _wordPool.Count > 0 Then
            CollectionToGrid(_wordPool, False)
            UpdateFileInfo(If(FilePath = String.Empty, "Activity", FilePath))
        Else
            UpdateFileInfo("New")
        End If
        ' The undo history is reset after the grid is filled, so its base state is the loaded
        ' list. The changed flag is cleared only after that, so loading does not count as an edit.
        UpdateIndexing()
        ResetUndoRedo()
        m_documentChanged = False
        EnableSaveMenu(False)
        ' The grid always ends with its new-entry row, so more than one row means at least one
        ' word is present.
        EnableGeneralMenu(DataGridView1.Rows.Count > 1)
        EnableEditMenu(False)
    End Sub

#End Region

#Region "File"

    Private Sub NewCollection()
        ' When the user cancels the save question, or the save fails, nothing is cleared.
        If Not OkToClose() Then Return
        ' The flag is raised only for the grid clear and dropped straight after it; keep every
        ' programmatic row change inside such a pair.
        m_blockGridEvents = True
        DataGridView1.Rows.Clear()
        m_blockGridEvents = False
        FilterLevels.Clear()
        FilterClassifications.Clear()
        UpdateFileInfo("New")
        ResetUndoRedo()
        m_documentChanged = False
        EnableSaveMenu(False)
        EnableGeneralMenu(False)
    End Sub

    Private Sub Open(ByVal append As Boolean)
        ' Appending keeps the current list, so the save question is asked only when the list is
        ' being replaced.
        If Not append AndAlso Not OkToClose() Then Return
        Dim selectedPath As String
        Using fDialog As New OpenFileDialog
            fDialog.ValidateNames = True
            fDialog.InitialDirectory = FileUtilities.AcquireWordListsFolder
            ' Both extensions are accepted for opening, but SaveAs only ever writes .vwl.
            fDialog.Filter = "Word lists (*.vwl)|*.vwl;*.xml"
            If fDialog.ShowDialog <> DialogResult.OK Then Return
            selectedPath = fDialog.FileName
        End Using
        Utilities.PauseForEvents(100)
        OpenWordList(selectedPath, append)
    End Sub

    Private Sub OpenWordList(ByVal listPath As String, ByVal append As Boolean)
        Cursor.Current = Cursors.WaitCursor
        ' m_words is replaced by the file's words in both modes. On append, CollectionToGrid adds
        ' them to the rows already shown.
        m_words = WordListUtilities.OpenWordList(listPath, False)
        ' Filters are kept on append because the earlier words are still in the grid.
        If Not append Then
            FilterLevels.Clear()
            FilterClassifications.Clear()
        End If
        CollectionToGrid(m_words, append)
        UpdateIndexing()
        ' The history is reset on append too, so an append cannot be undone back to the list as it
        ' was before.
        ResetUndoRedo()
        ' An appended list exists only in the grid, so it counts as changed and Save is enabled. A
        ' plain open starts unchanged.
        m_documentChanged = append
        EnableSaveMenu(append)
        EnableGeneralMenu(DataGridView1.Rows.Count > 1)
        ' The file info keeps the old path on append, so Save writes the combined list to the list
        ' first opened.
        If Not append Then UpdateFileInfo(listPath)
        ' The folder and the recent list are updated in both modes.
        FormWorkspace.AppSettings.FolderWordlists = Path.GetDirectoryName(listPath)
        RecentWordListUtilities.AddToRecentWordLists(listPath)
        Cursor.Current = Cursors.Default
    End Sub

    Private Function OkToClose() As Boolean
        If Not m_documentChanged Then Return True
        ' Yes returns whatever Save returns, so a cancelled or failed save keeps the current list.
        ' Cancel, or any other answer, falls through to False.
        Select Case Utilities.ShowQuestionMessageYesNoCancel(Me, "Do you want to save your changes?")
            Case DialogResult.Yes
                Return Save()
            Case DialogResult.No
                Return True
        End Select
        Return False
    End Function

    Private Function Save() As Boolean
        ' When the path is empty, SaveAs runs its own data check.
        If Not CheckForData() Then Return False
        If FilePath = String.Empty Then Return SaveAs()
        If Not SaveWordList(FilePath) Then Return False
        ' The changed flag is cleared only after a successful write.
        m_documentChanged = False
        Return True
    End Function

    Private Function SaveAs() As Boolean
        ' A grid with no word text is refused before the dialog opens.
        If Not CheckForData() Then Return False
        Dim savePath As String
        Using fDialog As New SaveFileDialog
            fDialog.AddExtension = True
            fDialog.ValidateNames = True
            fDialog.OverwritePrompt = True
            fDialog.DefaultExt = ".vwl"
            fDialog.FileName = "word list 1"
            fDialog.Filter = "Word lists (*.vwl)|*.vwl"
            fDialog.InitialDirectory = FileUtilities.AcquireWordListsFolder
            If fDialog.ShowDialog <> DialogResult.OK Then Return False
            savePath = fDialog.FileName
        End Using
        Utilities.PauseForEvents(100)
        If Not SaveWordList(savePath) Then Return False
        m_documentChanged = False
        ' The list is now labelled with the new file; the folder and the recent list follow it.
        UpdateFileInfo(savePath)
        FormWorkspace.AppSettings.FolderWordlists = Path.GetDirectoryName(savePath)
        RecentWordListUtilities.AddToRecentWordLists(savePath)
        Return True
    End Function

    ''' <summary>
    ''' Writes the grid as a word list that WordListUtilities.OpenWordList reads back: a Wordlist
    ''' element with one WordItem element per row.
    ''' </summary>
    Private Function SaveWordList(ByVal listPath As String) As Boolean
        Dim fstream As FileStream = Nothing
        Try
            ' The grid is copied into m_words first, so the file holds exactly what the grid
            ' shows, unticked rows included; each row's IsActive is written with it.
            GridToCollection()
            fstream = FileUtilities.OpenFileStreamWrite(listPath, True)
            ' A stream that cannot be opened returns False here without a message of this method's
            ' own; Finally still runs with nothing to dispose.
            If fstream Is Nothing Then Return False
            Dim writer As New XmlTextWriter(fstream, System.Text.Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.WriteStartDocument()
            writer.WriteStartElement("Wordlist", "http://www.zallalor.com")
            For Each word As WordItem In m_words
                writer.WriteStartElement("WordItem", "http://www.zallalor.com")
                writer.WriteElementString("IsActive", "http://www.zallalor.com", word.IsActive.ToString)
                ' Every text field goes through ToValidXmlCharactersString, so characters that XML
                ' cannot hold do not make the writer fail.
                writer.WriteElementString("Word", "http://www.zallalor.com", XmlUtilities.ToValidXmlCharactersString(word.Word, 0))
                writer.WriteElementString("Level", "http://www.zallalor.com", XmlUtilities.ToValidXmlCharactersString(word.Level, 0))
                writer.WriteElementString("Classification", "http://www.zallalor.com", XmlUtilities.ToValidXmlCharactersString(word.Classification, 0))
                writer.WriteElementString("Clue1", "http://www.zallalor.com", XmlUtilities.ToValidXmlCharactersString(word.Clue1, 0))
                writer.WriteElementString("Clue2", "http://www.zallalor.com", XmlUtilities.ToValidXmlCharactersString(word.Clue2, 0))
                writer.WriteElementString("Clue3", "http://www.zallalor.com", XmlUtilities.ToValidXmlCharactersString(word.Clue3, 0))
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteEndDocument()
            ' The writer is never closed, so this Flush is what pushes the buffered XML into the
            ' stream before Finally disposes it.
            writer.Flush()
            ' Only the Save button is disabled here; the callers clear the changed flag.
            EnableSaveMenu(False)
            Return True
        Catch ioEx As IOException
            Utilities.ShowWarningMessage("File could not be saved. Reason: " & ioEx.Message)
            Return False
        Finally
            If fstream IsNot Nothing Then fstream.Dispose()
        End Try
    End Function

    Private Function CheckForData() As Boolean
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Column 2 holds the word. A list whose rows have only clues, or only blank or
            ' whitespace words, counts as having no data.
            If Not row.IsNewRow AndAlso Convert.ToString(row.Cells(2).Value).Trim <> String.Empty Then Return True
        Next
        Utilities.ShowInfoMessage("There are no items to save.")
        Return False
    End Function

    Private Sub Print()
        Using pd As New PrintDialog
            ' PrintGrid is given the grid and the path, and is disposed when the dialog closes,
            ' whether or not anything was printed.
            Using prtGrid As New PrintGrid(DataGridView1, FilePath)
                pd.Document = prtGrid.PrintDocument1
                If pd.ShowDialog() = DialogResult.OK Then prtGrid.PrintDocument1.Print()
            End Using
        End Using
    End Sub

    Private Sub PrintPreview()
        ' Preview checks for a printer first; Print leaves that to the print dialog.
        If Not PrintUtilities.PrinterInstalled() Then
            Utilities.ShowWarningMessage("Print preview requires at least one printer be installed and available.")
            Return
        End If
        Using pPreview As New PrintPreviewDialog
            Using prtGrid As New PrintGrid(DataGridView1, FilePath)
                pPreview.ShowIcon = False
                pPreview.Document = prtGrid.PrintDocument1
                pPreview.ShowDialog()
            End Using
        End Using
    End Sub

#End Region

#Region "Recent Lists"

    Private Sub ShowRecentWordLists()
        FillRecentWordLists(ItemContainerRecent, False)
    End Sub

    Private Sub ShowRecentWordListsForAppend()
        FillRecentWordLists(ItemContainerRecentAppend, True)
    End Sub

    ''' <summary>
    ''' Lists the recent word lists that still exist; a click opens (or appends) the list.
    ''' </summary>
    Private Sub FillRecentWordLists(ByVal container As DevComponents.DotNetBar.ItemContainer, ByVal append As Boolean)
        ' The menu is rebuilt each time it is shown. Entries whose file is gone are skipped here
        ' but stay in the settings list.
        container.SubItems.Clear()
        For Each recent As RecentWordList In FormWorkspace.AppSettings.RecentWordLists
            If Not File.Exists(recent.FilePath) Then Continue For
            Dim theButtonItem As New DevComponents.DotNetBar.ButtonItem
            theButtonItem.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.TextOnlyAlways
            theButtonItem.Text = recent.FileName
            theButtonItem.Tooltip = recent.FilePath
            ' The path is kept in Tag and read back from the clicked button, so each handler opens
            ' the entry it was built for.
            theButtonItem.Tag = recent.FilePath
            If append Then
                AddHandler theButtonItem.Click, Sub(s, a) OpenRecent(CStr(CType(s, DevComponents.DotNetBar.ButtonItem).Tag), True)
            Else
                AddHandler theButtonItem.Click, Sub(s, a) OpenRecent(CStr(CType(s, DevComponents.DotNetBar.ButtonItem).Tag), False)
            End If
            container.SubItems.Add(theButtonItem)
        Next
    End Sub

    Private Sub OpenRecent(ByVal listPath As String, ByVal append As Boolean)
        ' The file can disappear between building the menu and the click. It is then dropped from
        ' the recent list, and the user is not asked to save for nothing.
        If Not File.Exists(listPath) Then
            Utilities.ShowWarningMessage("Word list file could not be found.")
            RecentWordListUtilities.RemoveFromRecentWordLists(listPath)
            Return
        End If
        If Not append AndAlso Not OkToClose() Then Return
        OpenWordList(listPath, append)
    End Sub

#End Region

#Region "Edit"

    Private Sub TextEdit(ByVal edit As String)
        ' Edits work only on the text box of a cell being edited. With no cell in edit mode,
        ' nothing happens.
        If m_currentTextBox Is Nothing Then Return
        Select Case edit
            Case "Undo"
                m_currentTextBox.Undo()
            Case "Cut"
                m_currentTextBox.Cut()
            Case "Copy"
                m_currentTextBox.Copy()
            Case "Paste"
                m_currentTextBox.Paste()
        End Select
        ' An edit name that is not listed changes nothing, but the buttons are still refreshed.
        UpdateEditButtons()
    End Sub

    Private Sub UpdateEditButtons()
        Dim hasEditor As Boolean = m_currentTextBox IsNot Nothing
        ' A selection of zero characters disables Cut and Copy; Paste depends only on the
        ' clipboard holding text.
        Dim hasSelection As Boolean = hasEditor AndAlso m_currentTextBox.SelectionLength <> 0
        Dim canPaste As Boolean = hasEditor AndAlso ClipboardWrapper.ContainsAnyText
        m_undoMenuItem.Enabled = hasEditor AndAlso m_currentTextBox.CanUndo
        m_cutMenuItem.Enabled = hasSelection
        m_copyMenuItem.Enabled = hasSelection
        m_pasteMenuItem.Enabled = canPaste
        ButtonItemCut.Enabled = hasSelection
        ButtonItemCopy.Enabled = hasSelection
        ButtonItemPaste.Enabled = canPaste
        ButtonItemSymbols.Enabled = hasEditor
    End Sub

    Private Sub CurrentTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_currentTextBox.Enter
        ' The selection stays visible while focus is on a menu or toolbar button that acts on it.
        m_currentTextBox.HideSelection = False
        ' Mono's text box shows its own menu until ContextMenu is cleared.
        m_currentTextBox.ContextMenu = Nothing
        ' A fresh context menu strip is built each time a cell editor gets focus.
        m_currentTextBox.ContextMenuStrip = GetNewContextMenuStrip()
    End Sub

    Private Sub CurrentTextBox_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_currentTextBox.KeyUp, m_currentTextBox.MouseUp
        UpdateEditButtons()
    End Sub

    Private Sub InsertRow()
        If DataGridView1.CurrentRow Is Nothing Then Return
        m_blockGridEvents = True
        Dim newRow As New DataGridViewRow
        newRow.CreateCells(DataGridView1)
        ' The new row starts active. Its number cell is left empty and no undo snapshot is taken.
        newRow.Cells(1).Value = True
        ' Inserting at the current row's index puts the blank row above the current row.
        DataGridView1.Rows.Insert(DataGridView1.CurrentRow.Index, newRow)
        m_blockGridEvents = False
        m_documentChanged = True
        EnableSaveMenu(True)
    End Sub

    ''' <summary>
    ''' Removes the rows of the selected cells (never the new-entry row), from the bottom up.
    ''' </summary>
    Private Sub DeleteSelectedRows()
        If DataGridView1.CurrentRow Is Nothing Then Return
        If Utilities.ShowQuestionMessageYesNo(Me, "Are you sure you want to delete the selected rows?") <> DialogResult.Yes Then Return
        Cursor.Current = Cursors.WaitCursor
        Dim rows As New List(Of Integer)
        ' A row with several selected cells is listed once.
        For Each cell As DataGridViewCell In DataGridView1.SelectedCells
            If Not rows.Contains(cell.RowIndex) Then rows.Add(cell.RowIndex)
        Next
        ' With no selected cells, the current row is removed alone.
        If rows.Count = 0 Then rows.Add(DataGridView1.CurrentRow.Index)
        rows.Sort()
        m_blockGridEvents = True
        ' Rows go from the highest index down, so each removal leaves the indices still to come in
        ' place. For rows 2 and 5, 5 goes first; removing 2 first would move the second row to 4.
        For r As Integer = rows.Count - 1 To 0 Step -1
            If Not DataGridView1.Rows(rows(r)).IsNewRow Then DataGridView1.Rows.RemoveAt(rows(r))
        Next
        m_blockGridEvents = False
        m_documentChanged = True
        EnableSaveMenu(True)
        EnableGeneralMenu(DataGridView1.Rows.Count > 1)
    End Sub

    ''' <summary>
    ''' Copies the value of the topmost selected cell in the current cell's column into the cells
    ''' below it in the selection (or, with one cell selected, into every row below it).
    ''' </summary>
    Private Sub FillDown()
        Dim current As DataGridViewCell = DataGridView1.CurrentCell
        ' Column 0 holds the row numbers and is never filled down.
        If current Is Nothing OrElse current.ColumnIndex < 1 Then Return
        ' A value still being typed is committed first, so that value is the one copied.
        DataGridView1.EndEdit()
        ' By default the fill runs to the last word row, the one just above the new-entry row.
        Dim lastRow As Integer = DataGridView1.Rows.Count - 2
        If DataGridView1.SelectedCells.Count > 1 Then
            lastRow = current.RowIndex
            For Each cell As DataGridViewCell In DataGridView1.SelectedCells
                ' Only selected cells in the current column count: the lowest sets the end and the
                ' highest becomes the source. With the current cell at row 4 and rows 2 to 6
                ' selected in its column, row 2's value goes into rows 3 to 6.
                If cell.ColumnIndex = current.ColumnIndex AndAlso cell.RowIndex > lastRow Then lastRow = cell.RowIndex
                If cell.ColumnIndex = current.ColumnIndex AndAlso cell.RowIndex < current.RowIndex Then current = cell
            Next
        End If
        m_blockGridEvents = True
        For r As Integer = current.RowIndex + 1 To lastRow
            ' The new-entry row is skipped, so filling never creates a row.
            If Not DataGridView1.Rows(r).IsNewRow Then DataGridView1.Rows(r).Cells(current.ColumnIndex).Value = current.Value
        Next
        m_blockGridEvents = False
        m_documentChanged = True
        EnableSaveMenu(True)
    End Sub

    ''' <summary>
    ''' A row typed into the new-entry row gets its number and starts active.
    ''' </summary>
    Private Sub NewRowUpdate(ByVal rowIndex As Integer)
        ' Under Mono the index names the typed row itself, not the new-entry row after it.
        If rowIndex < DataGridView1.Rows.Count AndAlso Not DataGridView1.Rows(rowIndex).IsNewRow Then rowIndex += 1
        ' A row is numbered and ticked only while its number cell is empty, so later edits keep
        ' their numbers. The row at index 3 gets 4.
        If rowIndex > 0 AndAlso DataGridView1.Rows(rowIndex - 1).Cells(0).Value Is Nothing Then
            m_blockGridEvents = True
            DataGridView1.Rows(rowIndex - 1).Cells(0).Value = rowIndex
            DataGridView1.Rows(rowIndex - 1).Cells(1).Value = True
            m_blockGridEvents = False
        End If
        ' Typing is marked as a change, but no undo snapshot is taken here.
        m_documentChanged = True
        EnableGeneralMenu(True)
        EnableSaveMenu(True)
    End Sub

    Private Sub ItemActivation(ByVal active As Boolean)
        m_blockGridEvents = True
        ' The limit stops before the new-entry row, so only word rows are ticked or cleared.
        For r As Integer = 0 To DataGridView1.Rows.Count - 2
            DataGridView1.Rows(r).Cells(1).Value = active
        Next
        m_blockGridEvents = False
        m_documentChanged = True
        EnableSaveMenu(True)
        ' The change is taken as one undo snapshot after the rows are set.
        AddUndo()
    End Sub

    Private Sub InsertSymbol()
        If m_currentTextBox Is Nothing Then Return
        Using symbolForm As New FormSymbols
            symbolForm.ShowDialog(Me)
            ' An empty result from the symbol form leaves the text as it was; otherwise the
            ' symbols replace the current selection.
            If symbolForm.Symbols <> String.Empty Then m_currentTextBox.SelectedText = symbolForm.Symbols
        End Using
    End Sub

    Private Shared Sub LaunchCharacterMap()
        Try
            ' A missing program raises Win32Exception and is reported as a message; other failures
            ' are not caught.
            Process.Start("charmap.exe")
        Catch ex As System.ComponentModel.Win32Exception
            Utilities.ShowInfoMessage("Character Map utility could not be found on system.")
        End Try
    End Sub

#End Region

#Region "Proofing"

    Private Sub SpellingSetup()
        If FormWorkspace.AppSettings.AutoSpellchecker Then
            ' The setting is read when the form loads. The Load call returns the component that
            ' replaces the field.
            m_rapidSpellOn = True
            RapidSpellAsYouType1 = SpellingUtilities.LoadRapidSpellAsYouTypeDictionary(RapidSpellAsYouType1)
            RapidSpellAsYouType1.CheckAsYouType = True
        Else
            m_rapidSpellOn = False
            RapidSpellAsYouType1.RemoveAllTextComponents()
            RapidSpellAsYouType1.CheckAsYouType = False
        End If
    End Sub

    ''' <summary>
    ''' Checks the word and clue cells from the current row down, then from the top to it.
    ''' </summary>
    Private Sub CheckGridSpelling()
        ' Fewer than two rows means only the new-entry row, so there is nothing to check.
        If DataGridView1.Rows.Count < 2 Then Return
        RapidSpellDialog1 = SpellingUtilities.LoadRapidSpellDialogDictionary(RapidSpellDialog1)
        RapidSpellDialog1.Modal = True
        RapidSpellDialog1.ShowFinishedBoxAtEnd = False
        Dim startRow As Integer = If(DataGridView1.CurrentCell Is Nothing, 0, DataGridView1.CurrentCell.RowIndex)
        Dim order As New List(Of Integer)
        ' Rows run from the current row to the end, then wrap to the top, each once. With rows 0
        ' to 4 and row 3 current, the order is 3, 4, 0, 1, 2. When the new-entry row is current,
        ' the first loop is empty and the second takes every row.
        For r As Integer = startRow To DataGridView1.Rows.Count - 2
            order.Add(r)
        Next
        For r As Integer = 0 To startRow - 1
            order.Add(r)
        Next
        For Each r As Integer In order
            ' Column 2 is the word; columns 5 to 7 take the clues, including the first clue column
            ' that ShowDictionary fills.
            For Each c As Integer In New Integer() {2, 5, 6, 7}
                Dim cellText As String = Convert.ToString(DataGridView1.Rows(r).Cells(c).Value)
                If Not SpellingUtilities.PreSpellCheck(cellText) Then Continue For
                DataGridView1.CurrentCell = DataGridView1.Rows(r).Cells(c)
                ' The cell is put in edit mode so the dialog can check its editing text box; cells
                ' that PreSpellCheck rejects are skipped without opening an editor.
                DataGridView1.BeginEdit(False)
                If TypeOf DataGridView1.EditingControl Is TextBoxBase Then
                    RapidSpellDialog1.TextBoxBaseToCheck = CType(DataGridView1.EditingControl, TextBoxBase)
                    RapidSpellDialog1.Location = m_spellCheckLocation
                    RapidSpellDialog1.Check()
                    ' Cancelling stops the whole pass without the completion message.
                    If RapidSpellDialog1.UserInterfaceFormPresenter.Cancelled Then Return
                End If
            Next
        Next
        Utilities.ShowInfoMessage("Spelling check is complete.")
    End Sub

    Private Sub RapidSpellDialog1_CreateDialogView(ByVal sender As Object, ByVal e As Keyoti.RapidSpell.Event.CreateDialogViewEventArgs) Handles RapidSpellDialog1.CreateDialogView
        e.NewView = New CustomGuiView
    End Sub

    Private Sub RapidSpellDialog1_SpellCheckFinished(ByVal sender As Object, ByVal e As Keyoti.RapidSpell.Event.SpellCheckEventArgs) Handles RapidSpellDialog1.SpellCheckFinished
        ' The location is kept so the next cell's dialog opens where the user left the last one.
        m_spellCheckLocation = New Point(RapidSpellDialog1.Location.X, RapidSpellDialog1.Location.Y)
    End Sub

    Private Sub ShowThesaurus()
        ' Replace is enabled only while a cell is being edited and its text box is known.
        ' Otherwise the thesaurus gets m_thesaurusTextBoxBase with Replace disabled.
        If DataGridView1.CurrentCell IsNot Nothing AndAlso DataGridView1.CurrentCell.IsInEditMode AndAlso m_currentTextBox IsNot Nothing Then
            Thesaurus1.DialogForm.ThesaurusControl.ReplaceButton.Enabled = True
            Thesaurus1.TextBoxBase = m_currentTextBox
        Else
            Thesaurus1.DialogForm.ThesaurusControl.ReplaceButton.Enabled = False
            Thesaurus1.TextBoxBase = m_thesaurusTextBoxBase
        End If
        Thesaurus1.DialogForm.StartPosition = FormStartPosition.CenterParent
        Thesaurus1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Looks up the current row's word; the chosen definition goes into the first clue column.
    ''' </summary>
    Private Sub ShowDictionary()
        If DataGridView1.CurrentRow Is Nothing Then Return
        ' The word in column 2 is looked up, and the definition goes to column 5.
        ShowDictionary(Convert.ToString(DataGridView1.CurrentRow.Cells(2).Value), 5)
    End Sub

    Private Sub ShowDictionary(ByVal word As String, ByVal columnIndex As Integer)
        If DataGridView1.CurrentRow Is Nothing Then Return
        ' The definitions are loaded on first use and kept for the rest of the form's life.
        If m_MasterDictionary Is Nothing Then
            Using New Hourglass
                m_MasterDictionary = SpellingUtilities.LoadDictionaryDefinitions()
            End Using
        End If
        Using dictionaryForm As New FormDictionaryClues(word, m_MasterDictionary)
            ' An OK with an empty definition leaves the cell unchanged.
            If dictionaryForm.ShowDialog(Me) = DialogResult.OK AndAlso dictionaryForm.Definition <> String.Empty Then
                ' Any open edit is committed first, so the new value is set on the cell rather
                ' than under an active editor.
                DataGridView1.EndEdit()
                DataGridView1.CurrentRow.Cells(columnIndex).Value = dictionaryForm.Definition
            End If
        End Using
    End Sub

#End Region

#Region "Filter and Search"

    ''' <summary>
    ''' Activates the words that pass the level and classification filters and, where asked, a
    ''' random number or share of them.
    ''' </summary>
    Private Sub SelectionFilter()
        DataGridView1.EndEdit()
        ' AcquireFilters runs before the dialog, which is built from FilterLevels and
        ' FilterClassifications.
        AcquireFilters()
        Using filterForm As New FormSelectionFilterEditor(FilterLevels, FilterClassifications)
            ' On Cancel the grid is not touched and no snapshot is taken.
            If filterForm.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        Using New Hourglass
            m_blockGridEvents = True
            ClearFilters()
            ' The choices are read from the settings, not from the form.
            Dim byLevel As Boolean = FormWorkspace.AppSettings.FilterByLevel
            Dim byClassification As Boolean = FormWorkspace.AppSettings.FilterByClassification
            If byLevel AndAlso byClassification Then
                ApplyLevelAndClassificationFilters()
            ElseIf byLevel Then
                ApplyLevelFilters()
            ElseIf byClassification Then
                ApplyClassificationFilters()
            End If
            Dim isFiltered As Boolean = byLevel OrElse byClassification
            ' Selection mode 1 takes a random number of words and mode 2 a random percentage. Any
            ' other mode, or no selection filter, takes all the words. Each is told whether a
            ' level or classification filter was applied first.
            If FormWorkspace.AppSettings.FilterBySelection AndAlso FormWorkspace.AppSettings.FilteredWordSelection = 1 Then
                ApplySelectionNumber(FormWorkspace.AppSettings.FilteredWordRandomNumber, isFiltered)
            ElseIf FormWorkspace.AppSettings.FilterBySelection AndAlso FormWorkspace.AppSettings.FilteredWordSelection = 2 Then
                ApplySelectionPercent(FormWorkspace.AppSettings.FilteredWordRandomPercent, isFiltered)
            Else
                ApplySelectionAll(isFiltered)
            End If
            m_blockGridEvents = False
        End Using
        m_documentChanged = True
        EnableSaveMenu(True)
        ' The whole filter result becomes one undo snapshot.
        AddUndo()
    End Sub

    ''' <summary>
    ''' Retrieves words from other word lists and adds them to this one.
    ''' </summary>
    Private Sub DoSearch()
        Using searchForm As New FormWordlistSearch
            ' Both a cancel and an empty result leave the grid as it is.
            If searchForm.ShowDialog(Me) <> DialogResult.OK OrElse searchForm.Words.Count = 0 Then Return
            ' Found words are appended when the grid already has words; an empty grid is simply
            ' filled.
            CollectionToGrid(searchForm.Words, DataGridView1.Rows.Count > 1)
        End Using
        UpdateIndexing()
        m_documentChanged = True
        EnableSaveMenu(True)
        EnableGeneralMenu(True)
        AddUndo()
    End Sub

#End Region

#Region "Undo/Redo"

    Private Sub AddUndo()
        ' The snapshot is taken from the grid, so m_words is rebuilt first.
        GridToCollection()
        ' The first snapshot after a Clear becomes the current state; later ones go on the stack.
        If _undoRedo.CurrentData IsNot Nothing Then
            _undoRedo.AddToStack(m_words)
        Else
            _undoRedo.SetCurrent(m_words)
        End If
        UpdateUndoButtons()
    End Sub

    Private Sub ResetUndoRedo()
        ' The history is cleared, then the current grid is recorded as its base.
        _undoRedo.Clear()
        AddUndo()
    End Sub

    Private Sub Undo()
        Dim words As TCollection(Of WordItem) = _undoRedo.UndoPull()
        ' With nothing to undo, the grid stays as it is.
        If words Is Nothing Then Return
        m_words = words
        ' The grid is rebuilt from the restored words. The changed flag is not touched by undo or
        ' redo.
        CollectionToGrid(m_words, False)
        UpdateIndexing()
        UpdateUndoButtons()
    End Sub

    Private Sub Redo()
        Dim words As TCollection(Of WordItem) = _undoRedo.RedoPull()
        ' With nothing to redo, the grid stays as it is.
        If words Is Nothing Then Return
        m_words = words
        CollectionToGrid(m_words, False)
        UpdateIndexing()
        UpdateUndoButtons()
    End Sub

    Private Sub UpdateUndoButtons()
        ' The buttons follow the stack counts, so they must be refreshed after every push or pull.
        ButtonItemUndo.Enabled = _undoRedo.UndoStack.Count > 0
        ButtonItemRedo.Enabled = _undoRedo.RedoStack.Count > 0
    End Sub

#End Region

End Class
End Namespace
