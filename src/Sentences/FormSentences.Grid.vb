' Loads sentence collections into a three-column grid (number, active checkbox, sentence text),
' reads them back for saving or for a sampled sentence pool, and answers the grid's edit, add,
' remove and sort events. Most code that changes rows sets m_blockGridEvents first and clears it
' after, so the grid handlers skip their numbering, undo and document-changed work. Text-column
' edits go through the cell editor held in m_currentTextBox. That editor drives the cut, copy,
' paste and undo buttons, the synonym and spelling context menu, and as-you-type spelling. File
' commands run through OkToClose, Save and SaveAs, which use m_documentChanged to decide whether
' to prompt.
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Sentences

    Partial Public Class FormSentences
        Inherits System.Windows.Forms.Form

#Region " Code Responds to User Activities "

#Region " Context Menu "

        ''' <summary>
        ''' Rebuilds the changing tail of the editor's context menu. The first five items stay in
        ''' place, and anything after them from an earlier call is removed before a Synonyms submenu
        ''' and an Auto Correct submenu are appended.
        ''' </summary>
        Private Sub ContextMenuStripTextItemSetup()

            ' Items are always removed at index 5 until five remain, so a menu of 7 items loses
            ' two. Without this, each call would stack another pair of submenus onto the menu.
            If m_contextMenuStrip.Items.Count > 5 Then
                While m_contextMenuStrip.Items.Count > 5
                    m_contextMenuStrip.Items.RemoveAt(5)
                End While
            End If
            Try
                ' If the grid's editing control is not a TextBoxBase, the cast throws
                ' InvalidCastException. The outer Catch takes it, and no submenu is added.
                Dim editorBox As TextBoxBase = CType(DataGridView1.EditingControl, TextBoxBase)
                Thesaurus1.TextBoxBase = editorBox

                m_synonyms = New ToolStripMenuItem("Synonyms")
                Try
                    ' A Nothing result, an ArgumentOutOfRangeException and a
                    ' NullReferenceException all end the same way: one "No suggestions" entry
                    ' stands in for the list.
                    m_synonymSuggestions = Thesaurus1.GetSuggestionToolStripItems
                    If m_synonymSuggestions IsNot Nothing Then
                        m_synonyms.DropDownItems.AddRange(m_synonymSuggestions)
                    Else ' no suggestions
                        m_noSuggs = New ToolStripMenuItem("No suggestions")
                        m_synonyms.DropDownItems.Add(m_noSuggs)
                    End If

                Catch aoex As ArgumentOutOfRangeException
                    m_noSuggs = New ToolStripMenuItem("No suggestions")
                    m_synonyms.DropDownItems.Add(m_noSuggs)
                Catch nrEx As NullReferenceException
                    m_noSuggs = New ToolStripMenuItem("No suggestions")
                    m_synonyms.DropDownItems.Add(m_noSuggs)
                End Try

                'add thesaurus lookup
                m_synonyms.DropDownItems.Add(New ToolStripSeparator)
                ' The Thesaurus item is always added once this point is reached. It is only
                ' disabled when the word found at the caret is empty or GetWord throws
                ' ArgumentOutOfRangeException.
                m_thesaurus = New ToolStripMenuItem("&Thesaurus...", Nothing, _
                                                    AddressOf ContextMenuThesaurusClick)
                m_thesaurus.Image = My.Resources.Thesaurus16
                Try
                    ' GetWord is given the caret position and the editor's full text, and the
                    ' first element of its result decides whether the lookup is enabled.
                    m_selectedWord = Thesaurus1.GetWord(editorBox.SelectionStart, _
                                                        editorBox.Text)
                    If m_selectedWord(0).ToString = String.Empty Then
                        m_thesaurus.Enabled = False
                    End If
                Catch aofEx As ArgumentOutOfRangeException
                    m_thesaurus.Enabled = False
                End Try
                m_synonyms.DropDownItems.Add(m_thesaurus)
                m_contextMenuStrip.Items.Add(m_synonyms)

                'build spelling suggestion menu
                m_autoCorrect = New ToolStripMenuItem("Auto Correct")
                Try
                    m_spellSuggestions = RapidSpellAsYouType1.GetSuggestionsToolStripItems
                    If m_spellSuggestions IsNot Nothing Then
                        m_autoCorrect.DropDownItems.AddRange(m_spellSuggestions)
                    Else ' no suggestions
                        m_noSpellingSuggs = New ToolStripMenuItem("No suggestions")
                        m_autoCorrect.DropDownItems.Add(m_noSpellingSuggs)
                    End If
                Catch nrEx As NullReferenceException
                    m_noSpellingSuggs = New ToolStripMenuItem("No suggestions")
                    m_autoCorrect.DropDownItems.Add(m_noSpellingSuggs)
                End Try

                'add the spell checker menu item
                m_autoCorrect.DropDownItems.Add(New ToolStripSeparator)
                m_spellCheck = New ToolStripMenuItem("&Spelling...", Nothing, _
                                                     AddressOf ContextMenuSpellingClick)
                m_spellCheck.Image = My.Resources.Spell_Check16
                m_autoCorrect.DropDownItems.Add(m_spellCheck)
                m_contextMenuStrip.Items.Add(m_autoCorrect)

                'enable/disable cut, copy, paste options
                UpdateEditButtons()

            Catch ex As Exception

                'do nothing - elected not to trap errors

            Finally

            End Try

        End Sub

        Private Sub ContextMenuThesaurusClick(ByVal sender As Object, ByVal e As System.EventArgs)
            ShowThesaurus()
        End Sub

        Private Sub ContextMenuSpellingClick(ByVal sender As Object, ByVal e As System.EventArgs)
            CheckGridSpelling()
        End Sub

#End Region

#Region " Edit Actions "

        ''' <summary>
        ''' Each edit handler passes a string that must match a Case label in TextEdit exactly. An
        ''' unmatched string performs no edit and only refreshes the buttons.
        ''' </summary>
        Private Sub UndoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            TextEdit("Undo")
        End Sub

        Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            TextEdit("Cut")
        End Sub

        Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            TextEdit("Copy")
        End Sub

        Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            TextEdit("Paste")
        End Sub

#End Region

#Region " Item Activation "

        ''' <summary>
        ''' Writes the same checkbox value into column 1 of every row in Rows, which includes the
        ''' new-entry row when the grid shows one. Grid events are blocked, so CellValueChanged
        ''' records no undo step per cell, and the change flag is set directly instead.
        ''' </summary>
        Private Sub ItemActivation(ByVal active As Boolean)
            m_blockGridEvents = True

            DataGridView1.SuspendLayout()
            For r As Integer = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(r).Cells(1).Value = active
            Next
            DataGridView1.ResumeLayout()

            'set update marker
            m_documentChanged = True

            m_blockGridEvents = False
        End Sub

#End Region

#Region " Sentences Data Manipulations "

#Region " Load Collection "

        ''' <summary>
        ''' Fills the grid from a collection, either replacing all rows or adding after the existing
        ''' ones. Column 0 gets Rows.Count as it is before each add. With only the new-entry row
        ''' present that count is 1, so sentences are numbered 1, 2, 3 and so on, and an append
        ''' continues from the current count.
        ''' </summary>
        Private Sub CollectionToGrid(ByVal sentenceCollection As TCollection(Of Sentence), _
                                     ByVal append As Boolean)
            ' A Nothing collection returns before the grid is touched, so the existing rows, even
            ' in replace mode, stay as they are.
            If sentenceCollection Is Nothing Then Return

            m_blockGridEvents = True
            If append = False Then DataGridView1.Rows.Clear()

            Dim newRow As DataGridViewRow = Nothing
            ' Wrapping is turned on for the text column before rows are added, so that
            ' AutoResizeRows below can size each row to its full wrapped sentence.
            DataGridView1.Columns(2).DefaultCellStyle.WrapMode = _
                                                        DataGridViewTriState.True
            Try
                Using New Hourglass

                    For index As Integer = 0 To sentenceCollection.Count - 1
                        newRow = New DataGridViewRow
                        ' CreateCells gives the detached row one cell per grid column, so Cells(0)
                        ' through Cells(2) exist before values are written to them.
                        newRow.CreateCells(DataGridView1)
                        newRow.Cells(0).Value = DataGridView1.Rows.Count
                        newRow.Cells(1).Value = sentenceCollection(index).IsActive
                        newRow.Cells(2).Value = sentenceCollection(index).OriginalText
                        DataGridView1.Rows.Add(newRow)
                    Next

                    DataGridView1.AutoResizeRows( _
                       DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
                End Using

            Finally
                ' This runs in the Finally, so the block flag is cleared even when adding a row
                ' throws, and the grid handlers do not stay silent afterwards.
                m_blockGridEvents = False
                If newRow IsNot Nothing Then
                    newRow.Dispose()
                End If

            End Try

        End Sub

#End Region

#Region " Retrieve Collection "

        ''' <summary>
        ''' Rebuilds m_sentences from the grid, keeping each row's checkbox and text. Column 0
        ''' numbers are not read, and the order follows the current grid order, including any sort.
        ''' m_sentences is cleared before the loop, so on return it holds only what the grid shows.
        ''' </summary>
        Private Sub GridToCollection()
            ' EndEdit commits the cell being typed in, so its latest text is read back. Rows with
            ' no text or only whitespace are skipped; kept text is stored untrimmed.
            ' Under Mono, EndEdit raises CellValueChanged again, whose undo step would come back here.
            ' From CellValueChanged (blocked) the value is already committed; a second EndEdit there
            ' makes Mono commit the new-entry row twice, which leaves an extra blank row.
            Dim blocked As Boolean = m_blockGridEvents
            ' The prior flag value is saved and put back rather than cleared, so a caller that had
            ' blocked events is still blocked after this returns.
            m_blockGridEvents = True
            If Not blocked Then DataGridView1.EndEdit()
            m_blockGridEvents = blocked
            DataGridView1.Update()
            m_sentences.Clear()
            Dim aSentence As Sentence

            Dim cellText As String = String.Empty
            For Each gridRow As DataGridViewRow In DataGridView1.Rows
                Try
                    ' Under Mono a row typed into the new-entry row is still that row until its edit
                    ' has ended, and its cells read Nothing; a copy of the row gives its values.
                    If gridRow.IsNewRow Then gridRow = CType(gridRow.Clone, DataGridViewRow)

                    ' Rows are filtered in order: a Nothing text cell, then text that is blank
                    ' once trimmed. For example, rows holding "Hello", "   " and Nothing give a
                    ' single Sentence.
                    If gridRow.Cells(2).Value Is Nothing Then Continue For
                    cellText = CStr(gridRow.Cells(2).Value)
                    If cellText.Trim = String.Empty Then Continue For

                    aSentence = New Sentence
                    ' CBool of a Nothing checkbox value is False, so a row whose box was never set
                    ' is stored as inactive.
                    aSentence.IsActive = CBool(gridRow.Cells(1).Value)
                    aSentence.OriginalText = cellText
                    m_sentences.Add(aSentence)

                Catch nrEx As NullReferenceException

                End Try
            Next gridRow
        End Sub

#End Region

#Region " Retrieve Sentence Pool Collection "

        ''' <summary>
        ''' Builds _sentencePool from rows whose checkbox is ticked and whose text is not blank.
        ''' Unlike GridToCollection, it does not end the current edit, and it skips the new-entry
        ''' row outright, so only committed cell values are read. When more than 200 rows qualify,
        ''' 200 are picked through Utilities.GetRandomIndexArray; otherwise the whole list is used.
        ''' </summary>
        Private Sub GridToSentencePoolCollection()
            DataGridView1.Update()
            Dim allSentences As New TCollection(Of Sentence)
            Dim aSentence As Sentence
            Dim sentenceText As String = String.Empty
            For Each gridRow As DataGridViewRow In DataGridView1.Rows
                Try

                    If gridRow.IsNewRow Then Continue For
                    If gridRow.Cells(2).Value Is Nothing Then Continue For
                    sentenceText = CStr(gridRow.Cells(2).Value)
                    If sentenceText.Trim = String.Empty Then Continue For

                    ' Inactive rows are dropped here rather than stored with IsActive False, so
                    ' every Sentence in the pool has IsActive True.
                    If CBool(gridRow.Cells(1).Value) Then
                        aSentence = New Sentence
                        aSentence.IsActive = True
                        aSentence.OriginalText = sentenceText
                        allSentences.Add(aSentence)
                    End If

                Catch nrEx As NullReferenceException

                End Try
            Next gridRow

            Dim sentencePool As New TCollection(Of Sentence)
            Dim indexArray As ArrayList
            Dim anInt As Integer
            If allSentences.Count > 200 Then
                indexArray = Utilities.GetRandomIndexArray(allSentences.Count, 200)
                For jj As Integer = 0 To indexArray.Count - 1
                    ' Each index-list entry is converted with CInt and used as a zero-based
                    ' position in allSentences.
                    anInt = CInt(indexArray(jj))
                    sentencePool.Add(allSentences(anInt))
                Next
            Else
                sentencePool = allSentences
            End If

            _sentencePool = sentencePool
        End Sub

#End Region

#End Region

#Region " DataGridView Operations "

#Region " Indexing "

        ''' <summary>
        ''' Numbers the rows from 1. The loop stops at Count - 2, so the last row, the new-entry
        ''' row, gets no number; with 4 rows, rows 0 to 2 become 1, 2 and 3. Unless the caller has
        ''' set m_blockGridEvents, each value written raises CellValueChanged, which records an undo
        ''' step.
        ''' </summary>
        Private Sub UpdateIndexing()
            For rowIndex As Integer = 0 To DataGridView1.Rows.Count - 2
                DataGridView1.Rows(rowIndex).Cells(0).Value = rowIndex + 1
            Next

        End Sub

#End Region

#Region " Row handling "

        ''' <summary>
        ''' Caches the row height before editing starts. EditingControlShowing then grows the row
        ''' from this value and CellEndEdit restores it. The edit menu is enabled only for the text
        ''' column.
        ''' </summary>
        Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, _
                                            ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) _
                                            Handles DataGridView1.CellBeginEdit

            If m_blockGridEvents Then Return

            'save height
            m_cacheRowHeight = DataGridView1.Rows(e.RowIndex).Height

            If e.ColumnIndex = 2 Then EnableEditMenu(True)
        End Sub

        ''' <summary>
        ''' For the text column, makes the editor multiline with its selection kept visible and
        ''' keeps it in m_currentTextBox, whose event handlers refresh the edit buttons and attach
        ''' the context menu. It depends on m_cacheRowHeight having been set by CellBeginEdit for
        ''' this edit.
        ''' </summary>
        Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
                                Handles DataGridView1.EditingControlShowing
            Try
                'make sure editing a text cell
                If DataGridView1.CurrentCell.ColumnIndex = 2 Then
                    If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
                        'increase height
                        DataGridView1.CurrentRow.Height = m_cacheRowHeight + 3

                        'get reference to the current editor
                        m_currentTextBox = CType(e.Control, TextBox)
                        m_currentTextBox.Multiline = True
                        m_currentTextBox.HideSelection = False

                        If m_rapidSpellOn = True Then
                            'reset spell checker
                            RapidSpellAsYouType1.RemoveAllTextComponents()
                            RapidSpellAsYouType1.AddTextBoxBase(m_currentTextBox)
                        End If

                    End If
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Restores the cached row height and disables the edit menu. It then finishes a new row:
        ''' either the one RowsAdded put off because a cell was being edited, or a typed row that
        ''' still has no number.
        ''' </summary>
        Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, _
                                              ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                              Handles DataGridView1.CellEndEdit

            If m_blockGridEvents Then Return

            'restore height
            DataGridView1.Rows(e.RowIndex).Height = m_cacheRowHeight

            EnableEditMenu(False)

            ' m_rowIsAdded and m_newRowIndex are set by RowsAdded and used once here. The flag is
            ' cleared first, so a later edit does not repeat the numbering.
            If m_rowIsAdded = True Then
                m_rowIsAdded = False

                'new row
                NewRowUpdate(m_newRowIndex)
            ElseIf DataGridView1.Rows(e.RowIndex).Cells(0).Value Is Nothing Then
                ' Mono raises no RowsAdded for a row typed into the new-entry row; here it is still
                ' that row. Its undo step is recorded once it is numbered and active.
                NewRowUpdate(e.RowIndex + 1)
                ' AddUndo runs with grid events blocked, so handlers it may trigger return early.
                m_blockGridEvents = True
                AddUndo()
                m_blockGridEvents = False
            End If
        End Sub

        ''' <summary>
        ''' Each value committed outside a blocked section marks the document changed, records one
        ''' undo step and enables Save. With the flag raised during AddUndo, GridToCollection, if it
        ''' is reached, skips its EndEdit.
        ''' </summary>
        Private Sub DataGridView_CellValueChanged(ByVal sender As Object, _
                                                  ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                                  Handles DataGridView1.CellValueChanged
            If m_blockGridEvents Then Return
            ' Under Mono the row typed into the new-entry row records its step in CellEndEdit.
            If DataGridView1.Rows(e.RowIndex).IsNewRow Then Return

            'update document change indicator
            m_documentChanged = True
            m_blockGridEvents = True
            AddUndo()
            m_blockGridEvents = False

            EnableSaveMenu(True)
        End Sub

        ''' <summary>
        ''' A sort marks the document changed but records no undo step and does not call
        ''' UpdateIndexing, so each number in column 0 moves with its row.
        ''' </summary>
        Private Sub DataGridView1_Sorted(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles DataGridView1.Sorted

            If m_blockGridEvents Then Return

            'update document change indicator
            m_documentChanged = True
            EnableSaveMenu(True)
            Cursor.Current = Cursors.Default
        End Sub


        ''' <summary>
        ''' When a row appears while a cell is in edit mode, as when typing into the new-entry row,
        ''' its numbering is put off to CellEndEdit through m_rowIsAdded and m_newRowIndex.
        ''' Otherwise NewRowUpdate runs at once.
        ''' </summary>
        Private Sub DataGridView1_RowsAdded(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) _
            Handles DataGridView1.RowsAdded

            If m_blockGridEvents Then Return

            If DataGridView1.CurrentCell.IsInEditMode Then
                m_rowIsAdded = True
                m_newRowIndex = e.RowIndex
            Else
                ' new row
                NewRowUpdate(e.RowIndex)
            End If
        End Sub

        ''' <summary>
        ''' e.Row is the fresh new-entry row, so the typed row sits at e.Row.Index - 1. The check
        ''' keeps that index from going below zero.
        ''' </summary>
        Private Sub DataGridView1_UserAddedRow(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) _
            Handles DataGridView1.UserAddedRow

            ' Mono raises this once a row typed into the new-entry row has become a row of its own,
            ' the first time its text can be read, so that row is fitted to its text here.
            If e.Row.Index > 0 Then DataGridView1.AutoResizeRow(e.Row.Index - 1, DataGridViewAutoSizeRowMode.AllCellsExceptHeader)
        End Sub

        ''' <summary>
        ''' Removals made by the user mark the document and enable Save. When no rows are left at
        ''' all, the general menu is disabled. DeleteSelectedRows blocks events, so its removals
        ''' skip this handler.
        ''' </summary>
        Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) _
            Handles DataGridView1.RowsRemoved

            If m_blockGridEvents Then Return

            'update document change indicator
            m_documentChanged = True
            EnableSaveMenu(True)

            If DataGridView1.Rows.Count = 0 Then EnableGeneralMenu(False)
        End Sub

        ''' <summary>
        ''' The grid raises this once for each row the user deletes, so removing three selected rows
        ''' can ask three times. Answering No cancels only the row being asked about.
        ''' </summary>
        Private Sub DataGridView1_UserDeletingRow(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) _
            Handles DataGridView1.UserDeletingRow

            Dim result As DialogResult = Utilities.ShowQuestionMessageYesNo(Me, _
                                                                "Remove the selected row(s)?")
            If result = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' Numbers and activates the row just above the index, but only if it has no number yet.
        ''' Called with 5, it sets row 4's number to 5 and its checkbox to True, so the number is
        ''' that row's one-based position. The change flag and both menus are updated on every call,
        ''' even when the row was already numbered.
        ''' </summary>
        Private Sub NewRowUpdate(ByVal rowIndex As Integer)
            ' Under Mono the index names the typed row itself, not the new-entry row after it.
            If rowIndex < DataGridView1.Rows.Count AndAlso Not DataGridView1.Rows(rowIndex).IsNewRow Then rowIndex += 1
            ' Index 0 has no row above it, so only the flag and the menus are updated.
            If rowIndex > 0 Then
                If DataGridView1.Rows(rowIndex - 1).Cells(0).Value Is Nothing Then
                    DataGridView1.Rows(rowIndex - 1).Cells(0).Value = rowIndex
                    DataGridView1.Rows(rowIndex - 1).Cells(1).Value = True
                End If
            End If

            'update document change indicator
            m_documentChanged = True
            EnableGeneralMenu(True)
            EnableSaveMenu(True)
        End Sub

#End Region


#End Region

#Region " Current Editor "

        ''' <summary>
        ''' The buttons are refreshed only while some text is selected, so plain mouse movement over
        ''' the editor does no work.
        ''' </summary>
        Private Sub CurrentEditorTextBox_MouseMove(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_currentTextBox.MouseMove

            If m_currentTextBox.SelectionLength <> 0 Then UpdateEditButtons()

        End Sub

        ''' <summary>
        ''' KeyDown fires before the key changes the text or selection, so the buttons show the
        ''' state as it was just before the keystroke.
        ''' </summary>
        Private Sub CurrentTextBox_KeyDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_currentTextBox.KeyDown

            UpdateEditButtons()
        End Sub

        Private Sub CurrentTextBox_MouseClick(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_currentTextBox.MouseClick

            UpdateEditButtons()
        End Sub

        Private Sub CurrentTextBox_MouseDoubleClick(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_currentTextBox.MouseDoubleClick

            UpdateEditButtons()
        End Sub

        'apparently must trap for focus change - selections persist in nonfocused text box
        Private Sub CurrentTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_currentTextBox.Enter

            m_currentTextBox.HideSelection = False
            ' A fresh context menu is attached each time the editor gains focus.
            ' Mono's text box shows its own menu until ContextMenu is cleared.
            m_currentTextBox.ContextMenu = Nothing
            m_currentTextBox.ContextMenuStrip = GetNewContextMenuStrip()
        End Sub

#End Region

#Region " Row Handling "

        ''' <summary>
        ''' Deletes rows after one confirmation. It takes whole selected rows if there are any;
        ''' otherwise the rows of the selected cells; otherwise the current row. Grid events are
        ''' blocked, so RowsRemoved neither marks the document nor records anything, and
        ''' UserDeletingRow is not raised for these removals.
        ''' </summary>
        Private Sub DeleteSelectedRows()
            If DataGridView1.CurrentRow Is Nothing Then Return

            Dim answer As DialogResult = _
                    Utilities.ShowQuestionMessageYesNo(Me, _
                                            "Are you sure you want to delete " & _
                                            "the selected rows?")
            If answer = DialogResult.Yes Then
                m_blockGridEvents = True
                Cursor.Current = Cursors.WaitCursor
                Dim rows As New ArrayList
                Dim ok As Boolean

                'remove selected row(s), iterating backwards
                If DataGridView1.SelectedRows.Count > 0 Then

                    For r As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                        Dim gridRow As DataGridViewRow = DataGridView1.SelectedRows(r)
                        If gridRow.IsNewRow = False Then ' attempt to remove the new row cause error
                            DataGridView1.Rows.Remove(gridRow)
                        End If
                    Next r

                ElseIf DataGridView1.SelectedCells.Count > 0 Then

                    ' Duplicate row indexes are filtered by a linear scan of the list, so cells in
                    ' rows 2, 2 and 5 give the list {2, 5}.
                    For r As Integer = 0 To DataGridView1.SelectedCells.Count - 1
                        ok = False
                        For j As Integer = 0 To rows.Count - 1
                            If DataGridView1.SelectedCells(r).RowIndex = CInt(rows(j)) Then
                                ok = True
                            End If
                        Next
                        If ok = False Then
                            rows.Add(DataGridView1.SelectedCells(r).RowIndex)
                        End If
                    Next r
                Else
                    rows.Add(DataGridView1.CurrentRow.Index)
                End If

                ' The list is sorted and then removed from the highest index down, so each removal
                ' leaves the lower indexes valid. Removing row 5 before row 2 keeps row 2 in
                ' place.
                rows.Sort()
                For r As Integer = rows.Count - 1 To 0 Step -1
                    If DataGridView1.Rows(CInt(rows(r))).IsNewRow = False Then
                        DataGridView1.Rows.RemoveAt(CInt(rows(r)))
                    End If
                Next r

                m_blockGridEvents = False
                Cursor.Current = Cursors.Default

            End If

        End Sub

        ''' <summary>
        ''' Inserts an empty row with its checkbox ticked at the current row's index, which pushes
        ''' the current row down. Column 0 stays empty, and no other row is renumbered. Events are
        ''' blocked, so RowsAdded does not number the row and no undo step is recorded.
        ''' </summary>
        Private Sub InsertRow()
            If DataGridView1.CurrentRow Is Nothing Then Return
            m_blockGridEvents = True
            Dim newRow As DataGridViewRow = Nothing

            Try
                newRow = New DataGridViewRow
                newRow.CreateCells(DataGridView1)
                newRow.Cells(1).Value = True

                DataGridView1.Rows.Insert(DataGridView1.CurrentRow.Index, newRow)
                DataGridView1.Refresh()

                'set update marker
                m_documentChanged = True

            Finally

                m_blockGridEvents = False
                If newRow IsNot Nothing Then newRow.Dispose()

            End Try

        End Sub

#End Region

#Region " Text Actions "

        ''' <summary>
        ''' Applies the named undo or clipboard action to m_currentTextBox and then refreshes the
        ''' buttons. Nothing happens until an editor has been shown.
        ''' </summary>
        Private Sub TextEdit(ByVal edit As String)
            If m_currentTextBox IsNot Nothing Then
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
                UpdateEditButtons()
            End If

        End Sub

        ''' <summary>
        ''' Every item starts disabled and is enabled from the editor's state: Undo when CanUndo is
        ''' true, Cut and Copy when text is selected, Paste when the clipboard holds text, and
        ''' Symbols whenever an editor exists. Cut, Copy and Paste have both a menu item and a
        ''' toolbar button kept in step; Undo has only the menu item.
        ''' </summary>
        Private Sub UpdateEditButtons()

            'disable all as a starting point
            m_undoMenuItem.Enabled = False
            m_cutMenuItem.Enabled = False
            m_copyMenuItem.Enabled = False
            ButtonItemCopy.Enabled = False
            ButtonItemCut.Enabled = False
            m_pasteMenuItem.Enabled = False
            ButtonItemPaste.Enabled = False

            ButtonItemSymbols.Enabled = False

            If m_currentTextBox IsNot Nothing Then

                ButtonItemSymbols.Enabled = True

                If m_currentTextBox.CanUndo Then m_undoMenuItem.Enabled = True

                If m_currentTextBox.SelectionLength <> 0 Then
                    m_cutMenuItem.Enabled = True
                    m_copyMenuItem.Enabled = True
                    ButtonItemCopy.Enabled = True
                    ButtonItemCut.Enabled = True
                End If

                'enable paste whenever clipboard contains text
                If ClipboardWrapper.ContainsAnyText Then
                    m_pasteMenuItem.Enabled = True
                    ButtonItemPaste.Enabled = True
                End If

            End If
        End Sub

#End Region

#Region " Rapid Spell Checking "

        ''' <summary>
        ''' Gives the spelling dialog a CustomGuiView each time it builds its view.
        ''' </summary>
        Private Sub RapidSpellDialog1_CreateDialogView(ByVal sender As System.Object, _
                ByVal e As Keyoti.RapidSpell.Event.CreateDialogViewEventArgs) Handles _
                RapidSpellDialog1.CreateDialogView
            e.NewView = New CustomGuiView
        End Sub

        ''' <summary>
        ''' Loads the dictionary into the dialog, makes it modal and turns off its own finished box,
        ''' then runs the row-by-row check. The completion message appears whether the walk ran to
        ''' the end or was cancelled.
        ''' </summary>
        Private Sub CheckGridSpelling()
            DataGridView1.Update()

            RapidSpellDialog1 = _
                    SpellingUtilities.LoadRapidSpellDialogDictionary(RapidSpellDialog1)

            RapidSpellDialog1.Modal = True
            RapidSpellDialog1.ShowFinishedBoxAtEnd = False

            CheckLargeGridSpelling()

            Utilities.ShowInfoMessage("Spelling check is complete.")
        End Sub

        ''' <summary>
        ''' Checks the text column one row at a time. It starts at the row of the first selected
        ''' cell, runs to the last row before the new-entry row, then wraps around to the rows above
        ''' the start. With 6 rows and start row 3, the order is 3, 4, 0, 1, 2, so each real row is
        ''' visited once. Cancelling the dialog stops the whole walk.
        ''' </summary>
        Private Sub CheckLargeGridSpelling()
            'check if rows > 0
            If DataGridView1.Rows.Count > 1 Then

                Dim cellText As String = String.Empty
                DataGridView1.Update()
                Dim startRow As Integer = DataGridView1.SelectedCells(0).RowIndex

                ' respect start point
                For r As Integer = startRow To DataGridView1.Rows.Count - 2
                    Dim dataGridRow As DataGridViewRow = DataGridView1.Rows(r)
                    cellText = CStr(dataGridRow.Cells(2).Value)
                    If SpellingUtilities.PreSpellCheck(cellText) = True Then
                        DataGridView1.CurrentCell = dataGridRow.Cells(2)
                        ' BeginEdit(False) opens the cell's editor without selecting all of its
                        ' text, so the dialog checks the live editor of that cell.
                        DataGridView1.BeginEdit(False)  'desired row, cell, and text box
                        If TypeOf DataGridView1.EditingControl Is TextBoxBase Then
                            RapidSpellDialog1.TextBoxBaseToCheck = _
                                                 CType(DataGridView1.EditingControl, TextBoxBase)
                            ' Each dialog opens where the previous one was when it finished, as
                            ' saved by SpellCheckFinished.
                            RapidSpellDialog1.Location = m_spellCheckLocation
                            RapidSpellDialog1.Check()
                            If RapidSpellDialog1.UserInterfaceFormPresenter.Cancelled Then
                                Return
                            End If
                        End If
                    End If
                Next

                ' now catch words before startRow
                For r As Integer = 0 To startRow - 1
                    Dim dataGridRow As DataGridViewRow = DataGridView1.Rows(r)
                    cellText = CStr(dataGridRow.Cells(2).Value)
                    If SpellingUtilities.PreSpellCheck(cellText) = True Then
                        DataGridView1.CurrentCell = dataGridRow.Cells(2)
                        DataGridView1.BeginEdit(False)  'desired row, cell, and text box
                        If TypeOf DataGridView1.EditingControl Is TextBoxBase Then
                            RapidSpellDialog1.TextBoxBaseToCheck = _
                                                 CType(DataGridView1.EditingControl, TextBoxBase)
                            RapidSpellDialog1.Location = m_spellCheckLocation
                            RapidSpellDialog1.Check()
                            If RapidSpellDialog1.UserInterfaceFormPresenter.Cancelled Then
                                Return
                            End If
                        End If
                    End If
                Next

            End If
        End Sub

        ''' <summary>
        ''' Applies the AutoSpellchecker setting. When it is on, the as-you-type checker loads its
        ''' dictionary, and m_rapidSpellOn lets EditingControlShowing register each new editor. When
        ''' it is off, all registered text boxes are dropped and checking stops.
        ''' </summary>
        Private Sub SpellingSetup()
            DataGridView1.Update()

            'get spell checking preference
            If FormWorkspace.AppSettings.AutoSpellchecker Then
                m_rapidSpellOn = True

                RapidSpellAsYouType1 = _
                    SpellingUtilities.LoadRapidSpellAsYouTypeDictionary(RapidSpellAsYouType1)
                RapidSpellAsYouType1.CheckAsYouType = True
            Else
                m_rapidSpellOn = False
                RapidSpellAsYouType1.RemoveAllTextComponents()
                RapidSpellAsYouType1.CheckAsYouType = False
            End If
        End Sub

        ''' <summary>
        ''' Saves the dialog's position when checking finishes, so the next dialog in
        ''' CheckLargeGridSpelling opens at the same place.
        ''' </summary>
        Private Sub RapidSpellDialog1_SpellCheckFinished(ByVal sender As Object, _
                ByVal e As Keyoti.RapidSpell.Event.SpellCheckEventArgs) Handles _
                RapidSpellDialog1.SpellCheckFinished
            m_spellCheckLocation = New Point(RapidSpellDialog1.Location.X, _
                                             RapidSpellDialog1.Location.Y)
        End Sub

#End Region

#Region " Rapid Thesaurus "

        ''' <summary>
        ''' Replace is enabled only while a cell is in edit mode, and the thesaurus then targets the
        ''' current editor when there is one. Otherwise it targets m_thesaurusTextBoxBase with
        ''' Replace disabled. The dialog is centred on its parent and uses a copy of the form's
        ''' font.
        ''' </summary>
        Private Sub ShowThesaurus()
            Dim isTextCell As Boolean
            If DataGridView1.CurrentCell IsNot Nothing Then
                If DataGridView1.CurrentCell.IsInEditMode Then
                    isTextCell = True
                End If
            End If

            If isTextCell Then
                Thesaurus1.DialogForm.ThesaurusControl.ReplaceButton.Enabled = True
                If m_currentTextBox IsNot Nothing Then
                    Thesaurus1.TextBoxBase = m_currentTextBox
                Else
                    Thesaurus1.TextBoxBase = m_thesaurusTextBoxBase
                End If
            Else
                Thesaurus1.DialogForm.ThesaurusControl.ReplaceButton.Enabled = False
                Thesaurus1.TextBoxBase = m_thesaurusTextBoxBase
            End If
            Thesaurus1.DialogForm.StartPosition = FormStartPosition.CenterParent
            Thesaurus1.DialogForm.Font = Me.Font.Clone

            Thesaurus1.ShowDialog()
        End Sub

#End Region

#Region " File Handling "

        ''' <summary>
        ''' Clears the grid only after OkToClose allows it; Cancel or a failed save leaves
        ''' everything as it was. Events are blocked during the clear so RowsRemoved does not mark
        ''' the document, and the flag is reset to False explicitly.
        ''' </summary>
        Private Sub NewCollection()
            If OkToClose() = False Then Return

            Cursor = Cursors.WaitCursor

            m_blockGridEvents = True
            DataGridView1.Rows.Clear()
            ButtonItemSave.Enabled = False
            UpdateFileInfo("New")
            ResetUndoRedo()
            m_documentChanged = False
            m_blockGridEvents = False

            Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' With append False, unsaved changes are settled first. With append True the current rows
        ''' stay, so no prompt is shown. The chosen path is passed on only after the dialog has been
        ''' disposed.
        ''' </summary>
        Private Sub Open(ByVal append As Boolean)

            If append = False Then
                If OkToClose() = False Then Return
            End If

            Dim selectedPath As String = String.Empty
            Using fDialog As New OpenFileDialog
                fDialog.ValidateNames = True
                fDialog.InitialDirectory = FileUtilities.AcquireSentencesFolder

                ' The one filter entry accepts both .vsc and .xml files.
                fDialog.Filter = "Sentences (*.vsc)|*.vsc;*.xml"
                If fDialog.ShowDialog = DialogResult.OK Then
                    selectedPath = fDialog.FileName
                    If selectedPath Is Nothing Then Return
                Else
                    Return
                End If
            End Using
            Utilities.PauseForEvents(100)

            OpenSentenceCollection(selectedPath, append)

        End Sub

        ''' <summary>
        ''' An empty result counts as a failed open. If FileCannotBeOpened returns Yes, the default
        ''' sentences are loaded instead; otherwise the empty collection reaches CollectionToGrid,
        ''' which clears the grid in replace mode. For an append, m_sentences holds only the
        ''' appended file's sentences, not the whole grid.
        ''' </summary>
        Private Sub OpenSentenceCollection(ByVal collectionPath As String, _
                  ByVal append As Boolean)

            Cursor.Current = Cursors.WaitCursor

            'load file
            m_sentences = SentenceUtilities.OpenSentences(collectionPath, False)

            If m_sentences.Count = 0 Then
                'check if user wants to use defaults or try again
                If SentenceUtilities.FileCannotBeOpened = Windows.Forms.DialogResult.Yes Then
                    m_sentences = SentenceUtilities.GetDefaultSentences
                End If
            End If

            CollectionToGrid(m_sentences, append)

            'reset undo/redo system
            ResetUndoRedo()

            ' An append leaves the grid different from any saved file, so it is marked changed
            ' with Save enabled. A plain open matches its file, so both are cleared.
            If append = True Then
                m_documentChanged = True
                ButtonItemSave.Enabled = True
            Else
                'reset update marker and enable save menu
                m_documentChanged = False
                ButtonItemSave.Enabled = False
            End If

            UpdateFileInfo(collectionPath)

            'set new current folder
            FormWorkspace.AppSettings.FolderSentences = _
                                                    System.IO.Path.GetDirectoryName(collectionPath)

            'examine the recent collections arraylist and set menu
            RecentSentenceCollectionUtilities.AddToRecentSentenceCollections(collectionPath)

            Cursor.Current = Cursors.Default

        End Sub

        ''' <summary>
        ''' Returns True when the grid may be discarded: nothing has changed, the user answered No,
        ''' or Save succeeded. Cancel, or a save that fails or is abandoned, returns False.
        ''' </summary>
        Private Function OkToClose() As Boolean
            If m_documentChanged Then

                Dim result As DialogResult = _
                    Utilities.ShowQuestionMessageYesNoCancel(Me, _
                                                    "Do you want to save your changes?")

                Select Case result
                    Case Windows.Forms.DialogResult.Yes
                        If Save() Then
                            Return True
                        Else
                            Return False
                        End If

                    Case Windows.Forms.DialogResult.No
                        Return True

                    Case Windows.Forms.DialogResult.Cancel
                        Return False

                End Select

            Else
                Return True

            End If
        End Function

        ''' <summary>
        ''' Saves to FilePath when one is set and otherwise falls back to SaveAs. CheckForData must
        ''' pass first, and m_documentChanged is cleared only after a successful write.
        ''' </summary>
        Private Function Save() As Boolean
            If CheckForData() = False Then
                Return False

            ElseIf FilePath = String.Empty Then

                If SaveAs() = True Then
                    m_documentChanged = False
                    Return True
                Else
                    Return False
                End If

            Else
                If SaveCollection(FilePath) = True Then
                    m_documentChanged = False
                    Return True
                Else
                    Return False
                End If

            End If

        End Function

        ''' <summary>
        ''' The dialog adds .vsc when no extension is typed and asks before overwriting. After a
        ''' successful save, the file info and the remembered sentences folder point at the new
        ''' file, so later Save calls and dialogs use it.
        ''' </summary>
        Private Function SaveAs() As Boolean
            If CheckForData() = False Then
                Return False

            Else
                Dim savePath As String = String.Empty
                Using fDialog As New SaveFileDialog
                    fDialog.AddExtension = True
                    fDialog.ValidateNames = True
                    fDialog.OverwritePrompt = True
                    fDialog.DefaultExt = ".vsc"
                    fDialog.FileName = "sentences 1"
                    fDialog.Filter = "Sentences (*.vsc)|*.vsc; *.xml"
                    fDialog.InitialDirectory = FileUtilities.AcquireSentencesFolder

                    If fDialog.ShowDialog = DialogResult.OK Then
                        savePath = fDialog.FileName
                        If savePath Is Nothing Then Return False
                    Else
                        Return False
                    End If
                End Using
                Utilities.PauseForEvents(100)

                If SaveCollection(savePath) = True Then
                    m_documentChanged = False
                    UpdateFileInfo(savePath)
                    FormWorkspace.AppSettings.FolderSentences = _
                                                    System.IO.Path.GetDirectoryName(savePath)
                    Return True
                Else
                    Return False
                End If
            End If
        End Function


#End Region

#End Region

    End Class
End Namespace
