Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Sentences
Partial Public Class FormSentences
    Inherits System.Windows.Forms.Form

#Region "Properties"

    ''' <summary>
    ''' The file the collection came from; empty for an activity's pool, a new or an imported
    ''' collection.
    ''' </summary>
    Public Property FilePath() As String
        Get
            ' Runs the sentence editor window. On load it takes its font and bounds from the
            ' workspace settings and fills the grid from the file named by FilePath if that file
            ' exists, otherwise from the activity's pool, otherwise empty. It then clears the undo
            ' history and the changed flag, so the loaded sentences become the baseline. Ribbon
            ' handlers pass each command on to the editing, file and print routines, then enable
            ' Save and record an undo step. On OK the grid is written back to SentencePool, and
            ' closing stores the window bounds and the current path.
            If _filePath Is Nothing Then Return String.Empty
            Return _filePath
        End Get
        Set(ByVal value As String)
            ' The value is stored as given, Nothing included; the getter turns Nothing into an
            ' empty string, so checks such as FilePath = String.Empty in Load never meet Nothing.
            _filePath = value
        End Set
    End Property

    ''' <summary>
    ''' In: the activity's sentences, shown when the editor opens unless FilePath names a file that
    ''' is there: that is opened instead, so Save keeps its inactive sentences. Out, after OK: the
    ''' active sentences (200 at most).
    ''' </summary>
    Public Property SentencePool() As TCollection(Of Sentence)
        Get
            Return _sentencePool
        End Get
        Set(ByVal value As TCollection(Of Sentence))
            _sentencePool = value
        End Set
    End Property

    Private ReadOnly Property UndoRedo() As SentencesUndoRedo
        Get
            ' The history is created on first use, so ResetUndoRedo, AddUndo, Undo and Redo can
            ' all reach it without a separate setup step.
            If _undoRedo Is Nothing Then _undoRedo = New SentencesUndoRedo
            Return _undoRedo
        End Get
    End Property

#End Region

#Region "Form"

    ''' <summary>
    ''' The columns take the grid's font: the designer's cell font would win over it otherwise, and
    ''' printing draws each heading in its column's font (Mono's columns don't inherit the grid's).
    ''' </summary>
    Private Sub ApplyGridFont()
        For Each column As DataGridViewColumn In DataGridView1.Columns
            ' Each column gets the grid's current Font object, so this must run after every change
            ' to DataGridView1.Font, as Load and the Options handler do.
            column.DefaultCellStyle.Font = DataGridView1.Font
        Next
    End Sub

    Private Sub FormSentences_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Mono fits a row to its text but draws the text in 4 pixels less, and drops a line that doesn't fit.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then DataGridView1.DefaultCellStyle.Padding = New Padding(0, 0, 0, -4)
        ' A fresh, empty collection for each load, before any file or pool is put into the grid.
        m_sentences = New TCollection(Of Sentence)
        GetNewContextMenuStrip()
        ' A new Font is built from the setting's name, size and style, so the grid holds its own
        ' instance rather than the settings' one.
        DataGridView1.Font = New Font(FormWorkspace.AppSettings.DefaultEditorFont.Name, FormWorkspace.AppSettings.DefaultEditorFont.Size, FormWorkspace.AppSettings.DefaultEditorFont.Style)
        ApplyGridFont()
        With FormWorkspace.AppSettings.SentencesEditorLocationSize
            ' A zero width or height means no bounds have been saved yet, and the designer's start
            ' position is kept.
            If .Width > 0 AndAlso .Height > 0 Then
                ' Bounds set before the form is shown are only honoured when StartPosition is
                ' Manual.
                StartPosition = FormStartPosition.Manual
                Bounds = New Rectangle(.Left, .Top, .Width, .Height)
            End If
        End With
        SpellingSetup()

        ' An existing file wins over a non-empty pool. An empty FilePath makes File.Exists return
        ' False, which drops to the pool or to a new collection.
        If IO.File.Exists(FilePath) Then
            OpenSentenceCollection(FilePath, False)
        ElseIf _sentencePool IsNot Nothing AndAlso _sentencePool.Count > 0 Then
            CollectionToGrid(_sentencePool, False)
            ' For example, a pool with no FilePath gets the title "Sentences:  Activity Sentences"
            ' and an empty path. A pool whose path names a missing file keeps that path, and its
            ' title is the file name without extension.
            UpdateFileInfo(If(FilePath = String.Empty, "Activity", FilePath))
        Else
            UpdateFileInfo("New")
        End If
        UpdateIndexing()
        ' The history and the changed flag are reset only after the grid is filled and numbered,
        ' so the first Undo cannot go back past the loaded sentences.
        ResetUndoRedo()
        m_documentChanged = False
        EnableSaveMenu(False)
        EnableGeneralMenu(DataGridView1.Rows.Count > 1)
        EnableEditMenu(False)
    End Sub

    Private Sub FormSentences_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only an OK close is checked; Cancel or the window's close box skip OkToClose and go
        ' straight to saving the bounds.
        If DialogResult = DialogResult.OK Then
            ' Commits the cell being edited, so OkToClose sees its text.
            DataGridView1.EndEdit()
            If OkToClose() Then
                FormWorkspace.AppSettings.CurrentSentencesFilePath = FilePath
            Else
                ' The form stays open. The Return also skips saving the bounds and disposing the
                ' context menu, which the still-open form goes on using.
                e.Cancel = True
                Return
            End If
        End If
        SaveLocationSize()
        If m_contextMenuStrip IsNot Nothing Then m_contextMenuStrip.Dispose()
    End Sub

    Private Sub FormSentences_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        SaveLocationSize()
        ' After a resize, the rows are refitted to the height their wrapped text needs at the new
        ' column widths.
        DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
    End Sub

    Private Sub SaveLocationSize()
        ' Bounds are saved only while the window is normal, so a maximized or minimized window
        ' never replaces the size it restores to.
        If WindowState = FormWindowState.Normal Then
            With FormWorkspace.AppSettings.SentencesEditorLocationSize
                .Height = Me.Height
                .Width = Me.Width
                .Left = Me.Left
                .Top = Me.Top
            End With
        End If
    End Sub

    Private Sub FormSentences_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling the event stops the default question-mark cursor mode, so a click on the help
        ' button opens the page at once.
        e.Cancel = True
        ' The file path is StartupPath with HelpFile appended exactly as given.
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "SentenceEditor.htm")
    End Sub

    Private Sub FormSentences_HelpRequested(ByVal sender As Object, ByVal hlpevent As HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "SentenceEditor.htm")
    End Sub

    ''' <summary>
    ''' Sets the file path and the window title for the collection that is shown.
    ''' </summary>
    Private Sub UpdateFileInfo(ByVal collectionPath As String)
        ' The three keywords stand for collections with no file, and each clears FilePath; any
        ' other value is a path. For example, a path ending in Animals.txt gives the title
        ' "Sentences:  Animals".
        Select Case collectionPath
            Case "Activity"
                FilePath = String.Empty
                Text = "Sentences:  Activity Sentences"
            Case "New"
                FilePath = String.Empty
                Text = "Sentences:  New"
            Case "Imported"
                FilePath = String.Empty
                Text = "Sentences:  Imported"
            Case Else
                FilePath = collectionPath
                Text = "Sentences:  " & IO.Path.GetFileNameWithoutExtension(collectionPath)
        End Select
    End Sub

#End Region

#Region "Menus"

    Private Sub EnableSaveMenu(ByVal enable As Boolean)
        ButtonItemSave.Enabled = enable
    End Sub

    ''' <summary>
    ''' The commands that need at least one sentence.
    ''' </summary>
    Private Sub EnableGeneralMenu(ByVal enable As Boolean)
        ButtonItemSaveAs.Enabled = enable
        ButtonItemPrint.Enabled = enable
        ButtonItemPrintPreview.Enabled = enable
        ButtonItemSpellCheck.Enabled = enable
        ButtonItemActivateAll.Enabled = enable
        ButtonItemDeactivateAll.Enabled = enable
        ButtonItemDeleteRow.Enabled = enable
        ButtonItemInsertRow.Enabled = enable
    End Sub

    ''' <summary>
    ''' The commands that work on the text being edited in a cell.
    ''' </summary>
    Private Sub EnableEditMenu(ByVal enable As Boolean)
        ButtonItemSymbols.Enabled = enable
        ButtonItemThesaurus.Enabled = enable
        ' Enabling leaves Cut, Copy and Paste unchanged; only disabling forces them off here.
        If Not enable Then
            ButtonItemCut.Enabled = False
            ButtonItemCopy.Enabled = False
            ButtonItemPaste.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The cell editor's menu: the four edit commands, then Synonyms and Auto Correct, which
    ''' ContextMenuStripTextItemSetup rebuilds each time the menu opens.
    ''' </summary>
    Private Function GetNewContextMenuStrip() As ContextMenuStrip
        ' Any earlier strip is disposed before it is replaced, so calling this again does not
        ' leave the old one behind.
        If m_contextMenuStrip IsNot Nothing Then m_contextMenuStrip.Dispose()
        m_contextMenuStrip = New ContextMenuStrip
        m_undoMenuItem = New ToolStripMenuItem("&Undo", My.Resources.Undo16, AddressOf UndoToolStripMenuItem_Click)
        m_cutMenuItem = New ToolStripMenuItem("Cu&t", My.Resources.Cut16, AddressOf CutToolStripMenuItem_Click)
        m_copyMenuItem = New ToolStripMenuItem("&Copy", My.Resources.Copy16, AddressOf CopyToolStripMenuItem_Click)
        m_pasteMenuItem = New ToolStripMenuItem("&Paste", My.Resources.Paste16, AddressOf PasteToolStripMenuItem_Click)
        m_contextMenuStrip.Items.AddRange(New ToolStripItem() {m_undoMenuItem, New ToolStripSeparator, m_cutMenuItem, m_copyMenuItem, m_pasteMenuItem})
        ' The lambda runs ContextMenuStripTextItemSetup each time the menu opens, before it is
        ' shown.
        AddHandler m_contextMenuStrip.Opening, Sub(s, a) ContextMenuStripTextItemSetup()
        Return m_contextMenuStrip
    End Function

#End Region

#Region "Ribbon"

    Private Sub ButtonItemActivateAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemActivateAll.Click
        ' Setting every sentence's active state is a change that can be saved and undone. It is
        ' recorded in the history after the change is made.
        ItemActivation(True)
        EnableSaveMenu(True)
        AddUndo()
    End Sub

    Private Sub ButtonItemDeactivateAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemDeactivateAll.Click
        ItemActivation(False)
        EnableSaveMenu(True)
        AddUndo()
    End Sub

    Private Sub ButtonItemCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCopy.Click
        TextEdit("Copy")
    End Sub

    Private Sub ButtonItemCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCut.Click
        TextEdit("Cut")
    End Sub

    Private Sub ButtonItemPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPaste.Click
        TextEdit("Paste")
    End Sub

    Private Sub ButtonItemDeleteRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemDeleteRow.Click
        ' Deleting leaves gaps in the numbering, so the rows are renumbered at once.
        DeleteSelectedRows()
        ' The flag is set only for the renumbering, so grid handlers that check it skip the index
        ' changes instead of treating them as user edits.
        m_blockGridEvents = True
        UpdateIndexing()
        m_blockGridEvents = False
        ' Unlike the activation commands, a deletion also marks the document as changed.
        m_documentChanged = True
        EnableSaveMenu(True)
        AddUndo()
    End Sub

    Private Sub ButtonItemInsertRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemInsertRow.Click
        InsertRow()
        m_blockGridEvents = True
        UpdateIndexing()
        m_blockGridEvents = False
        ' The inserted row has the default height, too short for a larger font; fitted once numbered.
        DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
        AddUndo()
        EnableSaveMenu(True)
    End Sub

    Private Sub ButtonItemImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemImport.Click
        ' An undo step is recorded after every import attempt.
        ImportTextFile()
        AddUndo()
    End Sub

    Private Sub ButtonItemNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemNew.Click
        NewCollection()
    End Sub

    Private Sub ButtonItemOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.Click
        Open(False)
    End Sub

    Private Sub ButtonItemOpen_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.ExpandChange
        ' The recent-files list is rebuilt only when the button expands, not when it collapses.
        If ButtonItemOpen.Expanded Then ShowRecentSentenceCollections()
    End Sub

    Private Sub ButtonItemOpenAppend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpenAppend.Click
        Open(True)
    End Sub

    Private Sub ButtonItemOpenAppend_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpenAppend.ExpandChange
        ' This works like Open, but for the append list, whose entries add sentences to the
        ' current collection.
        If ButtonItemOpenAppend.Expanded Then ShowRecentSentenceCollectionsForAppend()
    End Sub

    Private Sub ButtonItemOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOptions.Click
        Using dlgOptions As New FormSentencesOptions
            ' The dialog starts from the grid's current font.
            dlgOptions.MyFont = DataGridView1.Font
            If dlgOptions.ShowDialog() = DialogResult.OK Then
                ' A new Font is built from the chosen name, size and style, so the grid does not
                ' share the dialog's instance.
                DataGridView1.Font = New Font(dlgOptions.MyFont.Name, dlgOptions.MyFont.Size, dlgOptions.MyFont.Style)
                ' The columns, then the row heights, then the spelling setup follow the new font,
                ' in the same order Load uses.
                ApplyGridFont()
                DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
                SpellingSetup()
            End If
        End Using
    End Sub

    Private Sub ButtonItemPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPrint.Click
        Print()
    End Sub

    Private Sub ButtonItemPrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPrintPreview.Click
        PrintPreview()
    End Sub

    Private Sub ButtonItemUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemUndo.Click
        Undo()
    End Sub

    Private Sub ButtonItemRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemRedo.Click
        Redo()
    End Sub

    Private Sub ButtonItemSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSave.Click
        Save()
    End Sub

    Private Sub ButtonItemSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSaveAs.Click
        SaveAs()
    End Sub

    Private Sub ButtonItemSpellCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSpellCheck.Click
        CheckGridSpelling()
        ' Commits any correction the spell check made in the cell being edited.
        DataGridView1.EndEdit()
    End Sub

    Private Sub ButtonItemThesaurus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemThesaurus.Click
        ShowThesaurus()
    End Sub

    Private Sub ButtonItemSymbols_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSymbols.Click
        InsertSymbol()
    End Sub

    Private Sub ButtonItemCharacterMap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCharacterMap.Click
        LaunchCharacterMap()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' The edit is committed first, so text still being typed reaches SentencePool. FormClosing
        ' then runs OkToClose for this OK result.
        DataGridView1.EndEdit()
        GridToSentencePoolCollection()
    End Sub

#End Region

End Class
End Namespace
