' Drives the word list editor form: its ribbon buttons, help, closing, the right-click menu of the
' cell being edited, and the copying of rows between the DataGridView and word collections. Lists
' enter the grid through CollectionToGrid, return to m_words through GridToCollection, and on OK
' become _wordPool through GridToWordPoolCollection, which keeps only active rows. Grid columns
' are fixed by position: 0 index, 1 active flag, 2 word, 3 level, 4 classification, 5 to 7 clues.
' The shared flag m_blockGridEvents lets code change the grid without the grid handlers marking
' the list changed, renumbering rows or recording undo steps. Each such change sets the flag first
' and clears it afterwards, and the handlers check it before acting.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Keyoti.RapidSpell
Imports Keyoti.RapidSpell.Common
Imports Keyoti.RapidSpell.Dictionary
Imports ZallaLor.VocabularyWF5.Dictionaries
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
Partial Public Class WordlistEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the file path and the window title for the list that has been opened.
    ''' </summary>
    ''' <param name="listPath">Path or name of the list</param>
    Private Sub UpdateFileInfo(ByVal listPath As String)
        '=======================================================================
        Select Case listPath
            ' Built-in lists clear FilePath, so they are not tied to a file, and the title names
            ' the list instead; "WordPool" and "Activity" give the same title.
            Case "WordPool"
                FilePath = String.Empty
                Text = "Word List:  Activity Word Pool"
            Case "Default"
                FilePath = String.Empty
                Text = "Word List:  Default"
            Case "New"
                FilePath = String.Empty
                Text = "Word List:  New"
            Case "Activity"
                FilePath = String.Empty
                Text = "Word List:  Activity Word Pool"
            Case "Imported"
                FilePath = String.Empty
                Text = "Word List:  Imported"
            Case "Distilled"
                FilePath = String.Empty
                Text = "Word List:  Distilled"
            ' Any other value is taken as a file path. It is kept in FilePath, and the title shows
            ' only the file name, e.g. Lists\Animals.txt gives "Word List:  Animals".
            Case Else
                FilePath = listPath
                Try
                    Text = "Word List:  " + IO.Path.GetFileNameWithoutExtension(listPath)

                Catch ex As AccessViolationException
                    'do nothing
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' Setting Cancel stops the title-bar help button from switching to the help cursor, and the
    ''' editor's help page opens at once instead.
    ''' </summary>
    Private Sub WordListEditor_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath + FormWorkspace.HelpFile, "WordListEditor.htm")
    End Sub

    ''' <summary>
    ''' F1 opens the same page. The path is plain string concatenation of the startup folder and
    ''' FormWorkspace.HelpFile, so HelpFile has to carry its own leading separator.
    ''' </summary>
    Private Sub WordListEditor_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath + FormWorkspace.HelpFile, "WordListEditor.htm")
    End Sub

    ''' <summary>
    ''' Only a close with DialogResult OK is checked through OkToClose. If that check fails, Cancel
    ''' keeps the form open and Exit Sub skips the settings save and the disposals below, so the
    ''' form stays usable. Closing any other way skips the check.
    ''' </summary>
    Private Sub WordListEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = Windows.Forms.DialogResult.OK Then
            DataGridView1.Update()
            If OkToClose() Then
                ' DialogResult is read again after OkToClose, so the path is stored only if the
                ' result is still OK at that point.
                If DialogResult = Windows.Forms.DialogResult.OK Then
                    ' FilePath is empty for built-in lists (see UpdateFileInfo), so for those an
                    ' empty path is stored.
                    FormWorkspace.AppSettings.CurrentWordlistFilePath = FilePath
                End If
            Else
                e.Cancel = True
                Exit Sub
            End If
        End If

        'save size settings
        If WindowState = FormWindowState.Normal Then
            ' Bounds are saved only in the Normal state, so the bounds of a maximized or minimized
            ' window never replace the remembered normal ones.
            FormWorkspace.AppSettings.WordlistEditorLocationSize.Height = Me.Height
            FormWorkspace.AppSettings.WordlistEditorLocationSize.Width = Me.Width
            FormWorkspace.AppSettings.WordlistEditorLocationSize.Left = Me.Left
            FormWorkspace.AppSettings.WordlistEditorLocationSize.Top = Me.Top
        End If

        'dispose of all unmanaged resources
        If Not m_words Is Nothing Then
            ' Each field is tested for Nothing first. Most of these objects are created only by
            ' ContextMenuStripTextItemSetup, which runs when the menu opens over an edited cell,
            ' so some may never have been created.
            m_words.Dispose()
        End If
        If Not m_dataGridViewSpellingManager Is Nothing Then
            m_dataGridViewSpellingManager.Dispose()
        End If
        ' These fields hold only the items built at the most recent opening of the context menu;
        ' items from earlier openings are not disposed here.
        If Not m_synonyms Is Nothing Then
            m_synonyms.Dispose()
        End If
        If Not m_noSuggs Is Nothing Then
            m_noSuggs.Dispose()
        End If
        If Not m_thesaurus Is Nothing Then
            m_thesaurus.Dispose()
        End If
        If Not m_autoCorrect Is Nothing Then
            m_autoCorrect.Dispose()
        End If
        If Not m_spellCheck Is Nothing Then
            m_spellCheck.Dispose()
        End If
        If Not noSpellingSuggs Is Nothing Then
            noSpellingSuggs.Dispose()
        End If

        'garbage collection
        GC.Collect()
    End Sub

    Private Sub WordListEditor_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' This uses the same bounds capture as FormClosing, so the last size is kept even if the
        ' form later closes while maximized.
        If WindowState = FormWindowState.Normal Then
            FormWorkspace.AppSettings.WordlistEditorLocationSize.Height = Me.Height
            FormWorkspace.AppSettings.WordlistEditorLocationSize.Width = Me.Width
            FormWorkspace.AppSettings.WordlistEditorLocationSize.Left = Me.Left
            FormWorkspace.AppSettings.WordlistEditorLocationSize.Top = Me.Top
        End If

        ' Hourglass sits in a Using block, so it is disposed when row sizing ends, even if an
        ' exception is thrown.
        Using New Hourglass
            DataGridView1.SuspendLayout()
            ' Row heights follow cell contents, so rows whose wrapped clue columns (5 to 7) hold
            ' long text grow to fit the new width.
            DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
            DataGridView1.ResumeLayout()
        End Using
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' When you click OK on this form (and only from clicking OK), it becomes 
        ' the word pool to be used in activities. 
        GridToWordPoolCollection()
    End Sub

    Private Sub ButtonItemOpen_ExpandChange(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.ExpandChange
        ' Recent lists are rebuilt each time the drop-down expands, so they match the current
        ' settings whenever they are shown.
        If ButtonItemOpen.Expanded Then
            ShowRecentWordLists()
        End If
    End Sub

    Private Sub ButtonItemOpenAppend_ExpandChange(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpenAppend.ExpandChange
        If ButtonItemOpenAppend.Expanded Then
            ShowRecentWordListsForAppend()
        End If
    End Sub

    Private Sub ButtonItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemNew.Click
        NewCollection()
    End Sub

    Private Sub ButtonItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.Click
        Open(False)
    End Sub

    Private Sub ButtonItemOpenAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemOpenAppend.Click
        Open(True)
    End Sub


    Private Sub ButtonItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSave.Click
        Save()
    End Sub

    Private Sub ButtonItemSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSaveAs.Click
        SaveAs()
    End Sub

    Private Sub ButtonItemPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemPrint.Click
        Print()
    End Sub

    Private Sub ButtonItemPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemPrintPreview.Click
        PrintPreview()
    End Sub

    Private Sub ButtonItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemPaste.Click
        TextEdit("Paste")
    End Sub

    Private Sub ButtonItemCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCut.Click
        TextEdit("Cut")
    End Sub

    Private Sub ButtonItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCopy.Click
        TextEdit("Copy")
    End Sub

    ''' <summary>
    ''' EndEdit commits any cell still in edit mode once the check is done, so corrections made in
    ''' the edit box reach the cell's value.
    ''' </summary>
    Private Sub ButtonItemSpellCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSpellCheck.Click
        CheckGridSpelling()
        DataGridView1.EndEdit()
    End Sub

    Private Sub ButtonItemThesaurus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemThesaurus.Click
        ShowThesaurus()
    End Sub

    Private Sub ButtonItemDictionary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemDictionary.Click
        ShowDictionary()
    End Sub

    Private Sub ButtonItemFillDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemFillDown.Click
        ' Commands that change rows call AddUndo after the change, so AddUndo sees the grid
        ' already changed.
        FillDown()
        AddUndo()
    End Sub

    Private Sub ButtonItemInsertRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemInsertRow.Click
        ' Rows are renumbered before the undo step is taken, so the recorded state already has the
        ' new index values.
        InsertRow()
        UpdateIndexing()
        AddUndo()
    End Sub

    Private Sub ButtonItemDeleteRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemDeleteRow.Click
        DeleteSelectedRows()
        UpdateIndexing()
        AddUndo()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ButtonItemImportList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemImportList.Click
        ImportDelimitedTextFile()
        AddUndo()
    End Sub

    Private Sub ButtonItemExportList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemExportList.Click
        ExportWordlist()
    End Sub

    Private Sub ButtonItemTextDistiller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemTextDistiller.Click
        MagicDistiller()
        AddUndo()
    End Sub

    Private Sub ButtonItemSearchRetrieve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSearch.Click
        DoSearch()
    End Sub

    Private Sub ButtonItemOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemOptions.Click
        Using dlgOptions As New FormWordlistEditorOptions
            dlgOptions.MyFont = DataGridView1.Font
            Dim dr As DialogResult
            dr = dlgOptions.ShowDialog()
            If dr = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                ' The fonts are compared by reference, not by value, so any new Font object from
                ' the dialog counts as a change. The grid then gets its own Font built from the
                ' name, size and style.
                If dlgOptions.MyFont IsNot DataGridView1.Font Then
                    DataGridView1.Font = New Font(dlgOptions.MyFont.Name, dlgOptions.MyFont.Size, dlgOptions.MyFont.Style)
                    ' Columns 2 to 4 (word, level, classification) and all rows are re-fitted to
                    ' the new font only when the grid holds more than 500 rows. At 500 rows or
                    ' fewer, they keep their current sizes.
                    If DataGridView1.Rows.Count > 500 Then
                        DataGridView1.AutoResizeColumn(2, DataGridViewAutoSizeColumnMode.AllCells)
                        DataGridView1.AutoResizeColumn(3, DataGridViewAutoSizeColumnMode.AllCells)
                        DataGridView1.AutoResizeColumn(4, DataGridViewAutoSizeColumnMode.AllCells)
                        DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
                    End If
                End If

                ' Spelling is set up again and m_autoDictionary is reloaded from settings, so
                ' option changes take effect in CellEnter without reopening the form.
                SpellingSetup()
                m_autoDictionary = FormWorkspace.AppSettings.AutoDictionary
                Cursor.Current = Cursors.Default
            End If
        End Using

    End Sub

    Private Sub ButtonItemActivateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemActivateAll.Click
        ItemActivation(True)
    End Sub

    Private Sub ButtonItemDeactivateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemDeactivateAll.Click
        ItemActivation(False)
    End Sub

    Private Sub ButtonItemFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemFilter.Click
        SelectionFilter()
    End Sub

    Private Sub ButtonItemUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemUndo.Click
        Undo()
    End Sub

    Private Sub ButtonItemRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemRedo.Click
        Redo()
    End Sub

    Private Sub ButtonItemSymbols_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemSymbols.Click
        InsertSymbol()
    End Sub

    Private Sub ButtonItemCharacterMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCharacterMap.Click
        LaunchCharacterMap()
    End Sub

#Region "Miscellaneous Subs"
    ''' <summary>Enable/disable save menus</summary>
    ''' <param name="enable">status</param>
    Public Sub EnableSaveMenu(ByVal enable As Boolean)
        ' Called with True by the CellValueChanged, Sorted and RowsRemoved handlers once the list
        ' has changed.
        ButtonItemSave.Enabled = enable
    End Sub

    ''' <summary>Enable/disable general menus</summary>
    ''' <param name="enable">status</param>
    Public Sub EnableGeneralMenu(ByVal enable As Boolean)
        ' Called with False by RowsRemoved when the grid holds no rows.
        ButtonItemDeleteRow.Enabled = enable
        ButtonItemInsertRow.Enabled = enable
        ButtonItemPrint.Enabled = enable
        ButtonItemPrintPreview.Enabled = enable
        ButtonItemSpellCheck.Enabled = enable
        ButtonItemFillDown.Enabled = enable
        ButtonItemExportList.Enabled = enable
    End Sub

    ''' <summary>Enable/disable edit menu items</summary>
    ''' <param name="enable">status</param>
    Private Sub EnableEditMenu(ByVal enable As Boolean)
        ' CellBeginEdit turns these on for columns past 1, and CellEndEdit turns them off again.
        ButtonItemCut.Enabled = enable
        ButtonItemCopy.Enabled = enable
        ButtonItemPaste.Enabled = enable
        ButtonItemSymbols.Enabled = enable
    End Sub
#End Region

#Region "Context Menu"
    Private Function GetNewContextMenuStrip() As ContextMenuStrip
        ' The menu always starts with exactly five items: Undo, a separator, Cut, Copy and Paste.
        ' ContextMenuStripTextItemSetup relies on that count when it removes the items it added on
        ' a previous opening.
        m_contextMenuStrip = New ContextMenuStrip
        AddHandler m_contextMenuStrip.Opening, AddressOf ContextMenuStrip_Opening

        m_undoMenuItem = New ToolStripMenuItem("&Undo", My.Resources.Undo16, AddressOf UndoToolStripMenuItem_Click)
        m_contextMenuStrip.Items.Add(m_undoMenuItem)
        m_contextMenuStrip.Items.Add(New ToolStripSeparator)
        m_cutMenuItem = New ToolStripMenuItem("C&ut", My.Resources.Cut16, AddressOf CutToolStripMenuItem_Click)
        m_contextMenuStrip.Items.Add(m_cutMenuItem)
        m_copyMenuItem = New ToolStripMenuItem("&Copy", My.Resources.Copy16, AddressOf CopyToolStripMenuItem_Click)
        m_contextMenuStrip.Items.Add(m_copyMenuItem)
        m_pasteMenuItem = New ToolStripMenuItem("&Paste", My.Resources.Paste16, AddressOf PasteToolStripMenuItem_Click)
        m_contextMenuStrip.Items.Add(m_pasteMenuItem)

        Return m_contextMenuStrip
    End Function

    Private Sub ContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' The Synonyms and Auto Correct submenus are rebuilt on every opening, so they reflect the
        ' word at the caret at that moment.
        ContextMenuStripTextItemSetup()
    End Sub

    Friend Sub ContextMenuStripTextItemSetup()

        ' Everything after the first five fixed items is removed, so repeated openings do not
        ' stack copies of Synonyms and Auto Correct.
        If m_contextMenuStrip.Items.Count > 5 Then
            While m_contextMenuStrip.Items.Count > 5
                m_contextMenuStrip.Items.RemoveAt(5)
            End While
        End If

        Try
            ' If no text cell is being edited, the cast yields Nothing or throws. The failure then
            ' reaches the outer Catch, either here or at currentTextBox.SelectionStart, and the
            ' menu shows only the five fixed items.
            Dim currentTextBox As TextBox = CType(DataGridView1.EditingControl, TextBox)
            Thesaurus1.TextBoxBase = currentTextBox

            Dim caretWord As Object()

            'add thesaurus menu
            m_synonyms = New ToolStripMenuItem("Synonyms")
            ' Whether there are no suggestions (Nothing), an ArgumentOutOfRangeException or a
            ' NullReferenceException, the submenu gets a single "No suggestions" item, so it
            ' always has an entry above the separator.
            Try : m_synonymSuggestions = Thesaurus1.GetSuggestionToolStripItems
                If m_synonymSuggestions IsNot Nothing Then
                    m_synonyms.DropDownItems.AddRange(m_synonymSuggestions)
                Else
                    m_noSuggs = New ToolStripMenuItem("No suggestions")
                    m_synonyms.DropDownItems.Add(m_noSuggs)
                End If
            Catch ex As ArgumentOutOfRangeException
                m_noSuggs = New ToolStripMenuItem("No suggestions")
                m_synonyms.DropDownItems.Add(m_noSuggs)
            Catch ex As NullReferenceException
                m_noSuggs = New ToolStripMenuItem("No suggestions")
                m_synonyms.DropDownItems.Add(m_noSuggs)
            End Try
            m_synonyms.DropDownItems.Add(New ToolStripSeparator)
            m_thesaurus = New ToolStripMenuItem("&Thesaurus...", Nothing, AddressOf ContextMenuThesaurusClick)
            m_thesaurus.Image = My.Resources.Thesaurus16
            ' GetWord returns the word around the caret as its first element. An empty word, or a
            ' caret outside the text, leaves the Thesaurus entry disabled.
            Try : caretWord = Thesaurus1.GetWord(currentTextBox.SelectionStart, currentTextBox.Text)
                If caretWord(0).ToString = String.Empty Then
                    m_thesaurus.Enabled = False
                End If
            Catch ex As ArgumentOutOfRangeException
                m_thesaurus.Enabled = False
            End Try
            m_synonyms.DropDownItems.Add(m_thesaurus)
            m_contextMenuStrip.Items.Add(m_synonyms)

            'add autocorrect menu
            m_autoCorrect = New ToolStripMenuItem("Auto Correct")
            ' Only a NullReferenceException is handled here. Any other exception goes to the outer
            ' Catch, which drops the Auto Correct submenu but keeps the Synonyms submenu already
            ' added.
            Try : m_spellSuggestions = RapidSpellAsYouType1.GetSuggestionsToolStripItems
                If m_spellSuggestions IsNot Nothing Then
                    m_autoCorrect.DropDownItems.AddRange(m_spellSuggestions)
                Else
                    noSpellingSuggs = New ToolStripMenuItem("No suggestions")
                    m_autoCorrect.DropDownItems.Add(noSpellingSuggs)
                End If
            Catch ex As NullReferenceException
                noSpellingSuggs = New ToolStripMenuItem("No suggestions")
                m_autoCorrect.DropDownItems.Add(noSpellingSuggs)
            End Try
            m_autoCorrect.DropDownItems.Add(New ToolStripSeparator)
            m_spellCheck = New ToolStripMenuItem("&Spelling...", Nothing, AddressOf ContextMenuSpellingClick)
            m_spellCheck.Image = My.Resources.Spell_Check16
            m_autoCorrect.DropDownItems.Add(m_spellCheck)
            m_contextMenuStrip.Items.Add(m_autoCorrect)
            UpdateEditButtons()

        Catch ex As Exception
            'do nothing; if you can't correct, you can't correct
        End Try

    End Sub

    Private Sub ContextMenuThesaurusClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowThesaurus()
    End Sub

    Private Sub ContextMenuSpellingClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CheckGridSpelling()
    End Sub

    ''' <summary>
    ''' Context-menu items use the same TextEdit commands as the ribbon. Undo here also goes through
    ''' TextEdit("Undo") rather than the ribbon's Undo method.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextEdit("Undo")
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextEdit("Cut")
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextEdit("Copy")
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextEdit("Paste")
    End Sub
#End Region

#Region "Word Collection to Grid; Grid to Word Collection and Pool"
    ''' <summary>
    ''' Converts lists to grid format.
    ''' </summary>
    ''' <param name="wordList">List of words to be converted</param>
    ''' <param name="append">Boolean to determine if added to existing grid or wherther a new grid isbeing crerated.</param>
    Private Sub CollectionToGrid(ByVal wordList As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of WordItem), ByVal append As Boolean)
        'Init
        m_blockGridEvents = True
        ' Events are blocked above, so clearing and adding rows cause no renumbering in RowsAdded,
        ' no undo step in CellValueChanged and no changed flag in RowsRemoved.
        If Not append Then
            DataGridView1.Rows.Clear()
        End If
        ' Clue cells wrap so that AutoResizeRows can make rows taller for long clues rather than
        ' cutting them off.
        DataGridView1.Columns(5).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        DataGridView1.Columns(6).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        DataGridView1.Columns(7).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]

        Dim newRow As DataGridViewRow = Nothing
        Try
            For i As Integer = 0 To wordList.Count - 1
                ' An ArgumentOutOfRangeException skips only the current item. The row is added
                ' only after all its cells are set, so no half-filled row enters the grid.
                Try
                    newRow = New DataGridViewRow
                    newRow.MinimumHeight = 28

                    newRow.CreateCells(DataGridView1)

                    ' The index is the row count before the add. If the grid shows a new-entry
                    ' row, that row is counted, so on an empty grid the first item gets 1,
                    ' matching the i + 1 numbering of UpdateIndexing. When appending, numbering
                    ' continues from the existing rows.
                    newRow.Cells(0).Value = DataGridView1.Rows.Count 'added for the indexing
                    newRow.Cells(1).Value = wordList(i).IsActive
                    newRow.Cells(2).Value = wordList(i).Word
                    newRow.Cells(3).Value = wordList(i).Level
                    newRow.Cells(4).Value = wordList(i).Classification
                    newRow.Cells(5).Value = wordList(i).Clue1
                    newRow.Cells(6).Value = wordList(i).Clue2
                    newRow.Cells(7).Value = wordList(i).Clue3

                    DataGridView1.Rows.Add(newRow)

                Catch ex As ArgumentOutOfRangeException
                    'swallow error, collection not long enough to retrieve clues 2 and 3
                End Try
            Next i

            'resize rows
            DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)

        Finally
            If Not newRow Is Nothing Then
                newRow.Dispose()
            End If

            ' The flag is cleared in Finally, so a failure partway through the load does not leave
            ' every grid handler switched off.
            m_blockGridEvents = False
        End Try
    End Sub

    ''' <summary>Load m_words from DataGridView1</summary> 
    Private Sub GridToCollection()
        ' EndEdit commits the value still being typed, so it is included in m_words.
        ' Under Mono, EndEdit raises CellValueChanged again, whose undo step would come back here.
        ' From CellValueChanged (blocked) the value is already committed; a second EndEdit there
        ' makes Mono commit the new-entry row twice, which leaves an extra blank row.
        Dim blocked As Boolean = m_blockGridEvents
        m_blockGridEvents = True
        If Not blocked Then DataGridView1.EndEdit()
        m_blockGridEvents = blocked
        DataGridView1.Update()
        ' m_words is emptied and refilled in the grid's current row order, so sorting the grid
        ' also reorders the collection.
        m_words.Clear()

        Dim word As WordItem

        For Each row As DataGridViewRow In DataGridView1.Rows
            Try
                ' Under Mono a row typed into the new-entry row is still that row while its edit ends,
                ' and its cells read Nothing; a copy of the row gives its values.
                If row.IsNewRow AndAlso Not (DataGridView1.IsCurrentCellInEditMode AndAlso row.Index = DataGridView1.CurrentCellAddress.Y) Then
                    'do nothing
                Else
                    If row.IsNewRow Then row = CType(row.Clone, DataGridViewRow)
                    word = New WordItem
                    ' A Nothing cell leaves the WordItem's default for that field. Column 0 (the
                    ' index) is never copied.
                    If row.Cells(1).Value IsNot Nothing Then word.IsActive = CBool(row.Cells(1).Value)
                    If row.Cells(2).Value IsNot Nothing Then word.Word = CStr(row.Cells(2).Value)
                    If row.Cells(3).Value IsNot Nothing Then word.Level = CStr(row.Cells(3).Value)
                    If row.Cells(4).Value IsNot Nothing Then word.Classification = CStr(row.Cells(4).Value)
                    If row.Cells(5).Value IsNot Nothing Then word.Clue1 = CStr(row.Cells(5).Value)
                    If row.Cells(6).Value IsNot Nothing Then word.Clue2 = CStr(row.Cells(6).Value)
                    If row.Cells(7).Value IsNot Nothing Then word.Clue3 = CStr(row.Cells(7).Value)
                    m_words.Add(word)
                End If
            Catch ex As NullReferenceException
                'swallow row count error
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Loads wordPool, which is used in all the activities, from datagrid.
    ''' Truncates wordpool at 200 entries, randomly selected.
    ''' </summary>
    Private Sub GridToWordPoolCollection()
        DataGridView1.Update()

        'put all active words in a temporary collection
        Dim tempPool As New TCollection(Of WordItem)
        Dim newWord As WordItem
        For Each row As DataGridViewRow In DataGridView1.Rows
            Try
                ' Unlike GridToCollection, this calls no EndEdit and always skips the new-entry
                ' row.
                If row.IsNewRow Then
                    'do nothing
                Else
                    ' Only rows whose column 1 value converts to True are kept, and IsActive is
                    ' set to True directly. Rows whose active cell is unchecked or empty never
                    ' reach the pool.
                    If row.Cells(1).Value IsNot Nothing Then
                        If CBool(row.Cells(1).Value) = True Then
                            newWord = New WordItem
                            newWord.IsActive = True
                            If row.Cells(2).Value IsNot Nothing Then newWord.Word = CStr(row.Cells(2).Value)
                            If row.Cells(3).Value IsNot Nothing Then newWord.Level = CStr(row.Cells(3).Value)
                            If row.Cells(4).Value IsNot Nothing Then newWord.Classification = CStr(row.Cells(4).Value)
                            If row.Cells(5).Value IsNot Nothing Then newWord.Clue1 = CStr(row.Cells(5).Value)
                            If row.Cells(6).Value IsNot Nothing Then newWord.Clue2 = CStr(row.Cells(6).Value)
                            If row.Cells(7).Value IsNot Nothing Then newWord.Clue3 = CStr(row.Cells(7).Value)
                            tempPool.Add(newWord)
                        End If
                    End If
                End If
            Catch ex As NullReferenceException
                'swallow row count error
            End Try
        Next

        'create final collection
        Dim tempPool2 As New TCollection(Of WordItem)
        ' With more than 200 active words, each entry of the index list from
        ' Utilities.GetRandomIndexArray for (count, 200) selects one word from tempPool. For
        ' example, 350 active rows give 200 picks. With 200 or fewer, tempPool is used as is, in
        ' grid order.
        If tempPool.Count > 200 Then
            Dim arr As ArrayList = (Utilities.GetRandomIndexArray(tempPool.Count, 200))
            Dim index As Integer
            For i As Integer = 0 To arr.Count - 1
                index = CInt(arr(i))
                tempPool2.Add(tempPool(index))
            Next
        Else
            tempPool2 = tempPool
        End If

        'load wordpool with active words
        _wordPool = tempPool2

    End Sub
#End Region

#Region "DataGridView Events and Methods"
    ''' <summary>
    ''' Column 0 is numbered 1 to n, stopping at Count - 2 so that the last row, taken to be the
    ''' new-entry row, gets no number. For example, 4 rows give 1, 2 and 3. Events are blocked, so
    ''' these writes are not recorded as edits.
    ''' </summary>
    Private Sub UpdateIndexing()
        m_blockGridEvents = True
        For i As Integer = 0 To DataGridView1.Rows.Count - 2
            DataGridView1.Rows(i).Cells(0).Value = i + 1
        Next i
        m_blockGridEvents = False
    End Sub

    Private Sub DataGridView1_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        If m_blockGridEvents Then Exit Sub
        ' The height is cached so that EditingControlShowing can grow the row by 3 pixels. Columns
        ' 0 and 1 keep the edit menu off, and only text columns turn it on.
        m_cacheRowHeight = DataGridView1.Rows(e.RowIndex).Height
        If e.ColumnIndex > 1 Then EnableEditMenu(True)
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        Try
            ' CurrentCell or CurrentRow may be Nothing here; the catch-all below absorbs that, and
            ' the editing box then stays unchanged.
            If DataGridView1.CurrentCell.ColumnIndex > 1 Then
                'added this here because it became necessary for this to 
                'work when user wouldn't click a cell
                If TypeOf (e.Control) Is DataGridViewTextBoxEditingControl Then
                    DataGridView1.CurrentRow.Height = m_cacheRowHeight + 3
                    ' this gets called as a cell is beginning to be edited.
                    ' We can pass it the textBox control and the spell-checker 
                    ' will do the rest. 
                    m_currentTextBox = DirectCast(e.Control, TextBox)
                    ' Multiline lets the editing box show wrapped clue text. HideSelection False
                    ' keeps the selection visible while focus is on a menu or dialog.
                    m_currentTextBox.Multiline = True
                    m_currentTextBox.HideSelection = False

                    'hook up autospell
                    If m_rapidSpellOn = True Then
                        ' Before adding the dataGridView spell 
                        ' checker in the editing control showing event. 
                        RapidSpellAsYouType1.RemoveAllTextComponents()
                        RapidSpellAsYouType1.AddTextBoxBase(m_currentTextBox)
                    End If
                End If
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub DataGridView1_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        ' if clicked on a clue cell
        If e.ColumnIndex = 5 OrElse e.ColumnIndex = 6 OrElse e.ColumnIndex = 7 Then
            If m_autoDictionary Then
                If DataGridView1.Rows(e.RowIndex).Cells(2).Value IsNot Nothing Then
                    ShowDictionary(DataGridView1.Rows(e.RowIndex).Cells(2).Value.ToString, e.ColumnIndex)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Numbering of a new row is finished here. RowsAdded defers it while a cell is in edit mode,
    ''' storing the index in m_newRowIndex. Under Mono, a typed row has no index in column 0 yet,
    ''' and the row after it (e.RowIndex + 1) is passed.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If m_blockGridEvents Then Exit Sub
        EnableEditMenu(False)
        DataGridView1.AutoResizeRow(e.RowIndex)
        If m_rowIsAdded Then
            m_rowIsAdded = False
            NewRowUpdate(m_newRowIndex)
        ElseIf DataGridView1.Rows(e.RowIndex).Cells(0).Value Is Nothing Then
            ' Mono raises no RowsAdded for a row typed into the new-entry row; here it is still
            ' that row.
            NewRowUpdate(e.RowIndex + 1)
        End If
    End Sub

    ''' <summary>
    ''' Events are blocked while AddUndo runs, so any grid changes it causes do not re-enter this
    ''' handler. GridToCollection also sees the flag as set and skips its EndEdit.
    ''' </summary>
    Private Sub DataGridView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        If m_blockGridEvents Then Exit Sub
        m_documentChanged = True
        'undo
        m_blockGridEvents = True
        AddUndo()
        m_blockGridEvents = False

        EnableSaveMenu(True)
    End Sub

    Private Sub DataGridView1_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Sorted
        ' Sorting changes the row order that is saved, so the list counts as changed. The cursor
        ' is reset because the sort may have been started under a wait cursor.
        If m_blockGridEvents Then Exit Sub
        m_documentChanged = True
        EnableSaveMenu(True)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub DataGridView1_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        If m_blockGridEvents Then
            Exit Sub
        End If

        ' While a cell is being edited, the new row's numbering is left to CellEndEdit through
        ' m_rowIsAdded and m_newRowIndex. Otherwise it is done at once.
        If DataGridView1.CurrentCell.IsInEditMode Then
            m_rowIsAdded = True
            m_newRowIndex = e.RowIndex
        Else
            NewRowUpdate(e.RowIndex)
        End If
    End Sub

    Private Sub DataGridView1_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        If m_blockGridEvents Then Exit Sub
        m_documentChanged = True
        EnableSaveMenu(True)
        ' Only a grid with no rows at all disables the general menu; removing some rows leaves it
        ' on.
        If DataGridView1.Rows.Count = 0 Then
            EnableGeneralMenu(False)
        End If
    End Sub

    Private Sub DataGridView1_UserDeletingRow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        ' Answering No cancels the deletion, so the row stays and RowsRemoved does not run for it.
        Dim result As DialogResult = Utilities.ShowQuestionMessageYesNo(Me, "Remove the selected row(s)?")
        If result = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        End If
    End Sub
#End Region

End Class

End Namespace
