Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Sentences
Imports ZallaLor.VocabularyWF5.Wordlists

''' <summary>
''' The word-list and sentence editors, shown (not modal) and driven through their own handlers
''' and methods: typing into the new-entry row, save and reopen, import, filters and random
''' selection, search, dictionary clues, undo, and the pool an activity is built from.
''' </summary>
Public Class EditorTests

#Region " Helpers "

    ''' <summary>Runs a private member of a form, as its button or menu would.</summary>
    Private Shared Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Private Shared Sub Click(ByVal target As Object, ByVal handler As String)
        Run(target, handler, Nothing, System.EventArgs.Empty)
    End Sub

    Private Shared Function Words(ByVal ParamArray entries() As String) As TCollection(Of WordItem)
        Dim list As New TCollection(Of WordItem)
        For Each entry As String In entries
            Dim fields() As String = entry.Split("|"c)
            list.Add(New WordItem With {.Word = fields(0), .Level = fields(1), .Classification = fields(2), .Clue1 = fields(3), .IsActive = True})
        Next
        Return list
    End Function

    Private Shared Function ShownEditor(ByVal pool As TCollection(Of WordItem)) As WordlistEditor
        Dim workspace As FormWorkspace = TestDocument.Workspace
        Dim editor As New WordlistEditor
        editor.WordPool = pool
        editor.Show()
        Return editor
    End Function

    Private Shared Function ShownSentenceEditor(ByVal ParamArray texts() As String) As FormSentences
        Dim workspace As FormWorkspace = TestDocument.Workspace
        Dim pool As New TCollection(Of Sentence)
        For Each text As String In texts
            pool.Add(New Sentence With {.OriginalText = text, .IsActive = True})
        Next
        Dim editor As New FormSentences
        editor.SentencePool = pool
        editor.Show()
        Return editor
    End Function

    ''' <summary>Types text into the grid's new-entry row and leaves the cell, as a user does.</summary>
    Private Shared Sub TypeNewRow(ByVal grid As DataGridView, ByVal column As Integer, ByVal text As String)
        TypeCell(grid, grid.NewRowIndex, column, text)
    End Sub

    Private Shared Sub TypeCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As Integer, ByVal text As String)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    Private Shared Function Column(ByVal grid As DataGridView, ByVal index As Integer) As List(Of Object)
        Dim values As New List(Of Object)
        For Each row As DataGridViewRow In grid.Rows
            If Not row.IsNewRow Then values.Add(row.Cells(index).Value)
        Next
        Return values
    End Function

    Private Shared Function ActiveCount(ByVal grid As DataGridView) As Integer
        Return Column(grid, 1).FindAll(Function(v) v IsNot Nothing AndAlso CBool(v)).Count
    End Function

    Private Shared Function TempFile(ByVal extension As String) As String
        Return Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N") & extension)
    End Function

#End Region

#Region " Word-list editor "

    ''' <summary>
    ''' A word typed into the new-entry row is numbered and ticked active (Mono raises no
    ''' RowsAdded for it) without an extra blank row; OK puts it in the pool and an activity
    ''' built from that pool shows it.
    ''' </summary>
    <Fact>
    Public Sub TypedWordIsNumberedActiveAndReachesTheActivity()
        Using editor As WordlistEditor = ShownEditor(Words("cow|1|Farm|It gives milk.", "hen|1|Farm|It lays eggs."))
            Dim grid As DataGridView = editor.DataGridView1
            TypeNewRow(grid, 2, "zebra")
            TypeCell(grid, 2, 5, "A striped horse.")

            Assert.Equal(4, grid.Rows.Count)
            Assert.Equal(New Object() {1, 2, 3}, Column(grid, 0).ToArray)
            Assert.Equal(3, ActiveCount(grid))

            Click(editor, "ButtonOK_Click")
            Assert.Contains(editor.WordPool, Function(w) w.Word = "zebra")
            Assert.Contains(editor.WordPool, Function(w) w.Clue1 = "A striped horse.")

            Dim lined As New Lined With {.ShowDuplicateWarning = False, .NumberOfQuestions = 3}
            lined.ApplyWordList(editor.WordPool, editor.FilePath)
            Assert.Contains(lined.ValueSets, Function(v) v.Word.ToLowerInvariant = "zebra")
        End Using
    End Sub

    ''' <summary>
    ''' Save writes what WordListUtilities.OpenWordList reads: every field and the active flag
    ''' come back, and an editor opened on the file shows the list under its name, unticked
    ''' words too when given an activity's ticked words as EditWordList hands them.
    ''' </summary>
    <Fact>
    Public Sub SavedWordListOpensWithTheSameWords()
        Dim pool As TCollection(Of WordItem) = Words("cat|1|Pets|Says <miaow> & purrs.", "owl|2|Birds|Hoots.")
        pool(1).IsActive = False
        pool(1).Clue2 = "Night bird"
        pool(1).Clue3 = "Wise"
        Dim listPath As String = TempFile(".vwl")
        Try
            Using editor As WordlistEditor = ShownEditor(pool)
                Assert.True(CBool(Run(editor, "SaveWordList", listPath)))
            End Using

            Dim read As TCollection(Of WordItem) = WordListUtilities.OpenWordList(listPath, False)
            Assert.Equal(2, read.Count)
            For i As Integer = 0 To 1
                Assert.Equal(pool(i).Word, read(i).Word)
                Assert.Equal(pool(i).Level, read(i).Level)
                Assert.Equal(pool(i).Classification, read(i).Classification)
                Assert.Equal(pool(i).Clue1, read(i).Clue1)
                Assert.Equal(pool(i).IsActive, read(i).IsActive)
            Next
            Assert.Equal("Night bird", read(1).Clue2)
            Assert.Equal("Wise", read(1).Clue3)

            Using reopened As New WordlistEditor
                reopened.FilePath = listPath
                reopened.WordPool = Words("cat|1|Pets|Says <miaow> & purrs.")
                reopened.Show()
                Assert.Equal("Word List:  " & Path.GetFileNameWithoutExtension(listPath), reopened.Text)
                Assert.Equal(New Object() {"cat", "owl"}, Column(reopened.DataGridView1, 2).ToArray)
                Assert.Equal(New Object() {True, False}, Column(reopened.DataGridView1, 1).ToArray)
            End Using
        Finally
            File.Delete(listPath)
        End Try
    End Sub

    ''' <summary>
    ''' Import: one word per non-blank line, each field put where the import window's column
    ''' choice says ("None" drops it), with the chosen delimiter.
    ''' </summary>
    <Fact>
    Public Sub ImportPutsEachFieldInItsChosenColumn()
        Dim textPath As String = TempFile(".txt")
        File.WriteAllText(textPath, "cat;1;Pets;A pet.;extra" & vbCrLf & vbCrLf & "dog;2;Pets;Barks." & vbCrLf)
        Try
            Using editor As WordlistEditor = ShownEditor(Nothing), settings As New FormImportWordList
                settings.Show()
                settings.ComboBoxDelimiter.SelectedIndex = 3
                settings.ComboBoxCol1.SelectedIndex = 0
                settings.ComboBoxCol2.SelectedIndex = 6
                settings.ComboBoxCol3.SelectedIndex = 2
                settings.ComboBoxCol4.SelectedIndex = 4
                settings.ComboBoxCol5.SelectedIndex = 6
                Dim read As TCollection(Of WordItem) = DirectCast(Run(editor, "ReadDelimitedTextFile", textPath, settings.ComboBoxDelimiter.SelectedIndex,
                    settings.ComboBoxCol1.Text, settings.ComboBoxCol2.Text, settings.ComboBoxCol3.Text,
                    settings.ComboBoxCol4.Text, settings.ComboBoxCol5.Text, settings.ComboBoxCol6.Text), TCollection(Of WordItem))

                Assert.Equal(2, read.Count)
                Assert.Equal("cat", read(0).Word)
                Assert.True(String.IsNullOrEmpty(read(0).Level))
                Assert.Equal("Pets", read(0).Classification)
                Assert.True(String.IsNullOrEmpty(read(0).Clue1))
                Assert.Equal("A pet.", read(0).Clue2)
                Assert.Equal("Barks.", read(1).Clue2)
            End Using
        Finally
            File.Delete(textPath)
        End Try
    End Sub

    ''' <summary>
    ''' Filters: the levels and classifications found in the grid are offered; with both filters
    ''' on, a word stays active only when its level and its classification are both selected.
    ''' </summary>
    <Fact>
    Public Sub FilterKeepsOnlyWordsOfTheSelectedLevelsAndClassifications()
        Using editor As WordlistEditor = ShownEditor(Words("ant|1|noun|", "bee|2|noun|", "run|1|verb|", "cow| 1 |noun|"))
            Run(editor, "AcquireFilters")
            Dim levels As List(Of String) = editor.FilterLevels.Select(Function(f) f.Value).ToList
            Assert.Equal(New String() {"1", "2"}, levels.OrderBy(Function(v) v).ToArray)
            editor.FilterClassifications.First(Function(f) f.Value = "verb").Selected = False
            editor.FilterLevels.First(Function(f) f.Value = "2").Selected = False

            Run(editor, "ClearFilters")
            Run(editor, "ApplyLevelAndClassificationFilters")
            Run(editor, "ApplySelectionAll", True)
            Assert.Equal(New Object() {True, False, False, True}, Column(editor.DataGridView1, 1).ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' Random selection: a number activates that many words, a share activates that share of
    ''' the words (rounded down), and with a filter only filtered words are picked.
    ''' </summary>
    <Fact>
    Public Sub RandomSelectionActivatesTheAskedNumberOrShare()
        Dim entries As New List(Of String)
        For i As Integer = 1 To 9
            entries.Add("word" & i & "|" & i & "|x|")
        Next
        Using editor As WordlistEditor = ShownEditor(Words(entries.ToArray))
            Dim grid As DataGridView = editor.DataGridView1
            Run(editor, "ApplySelectionNumber", 4, False)
            Assert.Equal(4, ActiveCount(grid))
            Run(editor, "ApplySelectionPercent", 50, False)
            Assert.Equal(4, ActiveCount(grid))

            For r As Integer = 0 To 8
                grid.Rows(r).Cells("IsFiltered").Value = (r < 6)
            Next
            Run(editor, "ApplySelectionPercent", 50, True)
            Assert.Equal(3, ActiveCount(grid))
            For r As Integer = 6 To 8
                Assert.False(CBool(grid.Rows(r).Cells(1).Value))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' OK hands over the active words only, in grid order; more than 200 are cut to 200 of them,
    ''' each once.
    ''' </summary>
    <Fact>
    Public Sub OkHandsOverAtMost200ActiveWords()
        Dim entries As New List(Of String)
        For i As Integer = 1 To 230
            entries.Add("w" & i & "|||")
        Next
        Dim pool As TCollection(Of WordItem) = Words(entries.ToArray)
        pool(0).IsActive = False
        Using editor As WordlistEditor = ShownEditor(pool)
            Click(editor, "ButtonOK_Click")
            Assert.Equal(200, editor.WordPool.Count)
            Assert.Equal(200, editor.WordPool.Select(Function(w) w.Word).Distinct.Count)
            Assert.DoesNotContain(editor.WordPool, Function(w) w.Word = "w1")

            Click(editor, "ButtonItemDeactivateAll_Click")
            editor.DataGridView1.Rows(5).Cells(1).Value = True
            editor.DataGridView1.Rows(2).Cells(1).Value = True
            Click(editor, "ButtonOK_Click")
            Assert.Equal(New String() {"w3", "w6"}, editor.WordPool.Select(Function(w) w.Word).ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' Undo brings back the grid before a change, redo the grid after it. Fill Down on a column
    ''' range selected from the top (current cell at the bottom) copies the top cell into the range.
    ''' A word typed into the new-entry row is one undo step, and undoing a later step keeps it.
    ''' </summary>
    <Fact>
    Public Sub WordListUndoAndRedoStepThroughChanges()
        Using editor As WordlistEditor = ShownEditor(Words("one|||", "two|||", "six|||"))
            Dim grid As DataGridView = editor.DataGridView1
            Click(editor, "ButtonItemDeactivateAll_Click")
            Assert.Equal(0, ActiveCount(grid))
            Click(editor, "ButtonItemUndo_Click")
            Assert.Equal(3, ActiveCount(grid))
            Click(editor, "ButtonItemRedo_Click")
            Assert.Equal(0, ActiveCount(grid))
            Assert.Equal(New Object() {1, 2, 3}, Column(grid, 0).ToArray)

            grid.CurrentCell = grid.Rows(1).Cells(2)
            grid.Rows(0).Cells(2).Selected = True
            Click(editor, "ButtonItemFillDown_Click")
            Assert.Equal(New Object() {"one", "one", "six"}, Column(grid, 2).ToArray)
            Click(editor, "ButtonItemUndo_Click")
            Assert.Equal(New Object() {"one", "two", "six"}, Column(grid, 2).ToArray)
            TypeNewRow(grid, 2, "ten")
            Click(editor, "ButtonItemInsertRow_Click")
            Click(editor, "ButtonItemUndo_Click")
            Assert.Equal(New Object() {"one", "two", "six", "ten"}, Column(grid, 2).ToArray)
            Assert.Equal(1, ActiveCount(grid))
            Click(editor, "ButtonItemUndo_Click")
            Assert.Equal(New Object() {"one", "two", "six"}, Column(grid, 2).ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' Search: the words of the chosen lists that match the pattern ("%" anywhere, or one "%"
    ''' inside the word), with their level, classification and clue.
    ''' </summary>
    <Fact>
    Public Sub SearchRetrievesMatchingWordsFromTheChosenList()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "Lists " & Guid.NewGuid.ToString("N"))).FullName
        Try
            Using editor As WordlistEditor = ShownEditor(Words("sing|1|verb|Make music.", "ring|2|noun|Wear it.", "house|1|noun|Live here.", "horse|3|noun|Ride it."))
                Run(editor, "SaveWordList", Path.Combine(folder, "search.vwl"))
            End Using
            Using search As New FormWordlistSearch
                search.Show()
                Run(search, "OpenFiles", folder)
                search.ListBoxFiles.SetSelected(0, True)
                search.TextBoxWord.Text = "%ing"
                search.ButtonFind.PerformClick()
                Assert.Equal(New String() {"ring", "sing"}, search.Words.Select(Function(w) w.Word).ToArray)
                Assert.Equal("Make music.", search.Words(1).Clue1)

                search.ButtonClear.PerformClick()
                search.TextBoxWord.Text = "h%e"
                search.ButtonFind.PerformClick()
                Assert.Equal(New String() {"horse", "house"}, search.Words.Select(Function(w) w.Word).ToArray)
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Dictionary clues list every definition of the word (the sorted dictionary holds them side
    ''' by side); OK hands back the chosen one.
    ''' </summary>
    <Fact>
    Public Sub DictionaryCluesListEveryDefinitionOfTheWord()
        Dim dictionary As String()() = {
            New String() {"ant", "a small insect"},
            New String() {"bank", "a river side"},
            New String() {"bank", "a place for money"},
            New String() {"bank", "a row of keys"},
            New String() {"bat", "a flying mammal"},
            New String() {"cow", "a farm animal"}}
        Using clues As New FormDictionaryClues("Bank", dictionary)
            clues.Show()
            Dim found As List(Of Object) = Column(clues.DataGridView1, 0)
            Assert.Equal(3, found.Count)
            Assert.Contains("a river side", found)
            Assert.Contains("a place for money", found)
            Assert.Contains("a row of keys", found)

            clues.DataGridView1.CurrentCell = clues.DataGridView1.Rows(2).Cells(0)
            clues.ButtonOk.PerformClick()
            Assert.Equal(CStr(found(2)), clues.Definition)
        End Using
    End Sub

#End Region

#Region " Sentence editor "

    ''' <summary>
    ''' A sentence typed into the new-entry row is numbered and active without an extra blank
    ''' row; OK puts it in the pool and a sentence activity built from it uses it.
    ''' </summary>
    <Fact>
    Public Sub TypedSentenceIsNumberedActiveAndReachesTheActivity()
        Using editor As FormSentences = ShownSentenceEditor("The cat sat on the mat.")
            Dim grid As DataGridView = editor.DataGridView1
            Click(editor, "ButtonItemDeactivateAll_Click")
            TypeNewRow(grid, 2, "The zebra runs across the plain.")

            Assert.Equal(3, grid.Rows.Count)
            Assert.Equal(New Object() {1, 2}, Column(grid, 0).ToArray)
            Assert.Equal(New Object() {False, True}, Column(grid, 1).ToArray)

            Click(editor, "ButtonOK_Click")
            Assert.Equal(New String() {"The zebra runs across the plain."}, editor.SentencePool.Select(Function(s) s.OriginalText).ToArray)

            Dim scrambled As New ScrambledSentences With {.ShowDuplicateWarning = False, .NumberOfQuestions = 1}
            scrambled.ApplySentenceCollection(editor.SentencePool, editor.FilePath)
            Assert.Equal("The zebra runs across the plain.", scrambled.ValueSets(0).OriginalSentence)
        End Using
    End Sub

    ''' <summary>
    ''' Save writes what SentenceUtilities.OpenSentences reads, active flags included, and an
    ''' editor opened on the file shows the collection under its name, inactive sentences too when
    ''' given an activity's active ones as EditSentenceCollection hands them.
    ''' </summary>
    <Fact>
    Public Sub SavedSentenceCollectionOpensAgain()
        Dim collectionPath As String = TempFile(".vsc")
        Try
            Using editor As FormSentences = ShownSentenceEditor("Birds sing <loudly> & long.", "Fish swim.")
                editor.DataGridView1.Rows(1).Cells(1).Value = False
                Assert.True(CBool(Run(editor, "SaveCollection", collectionPath)))
            End Using

            Dim read As TCollection(Of Sentence) = SentenceUtilities.OpenSentences(collectionPath, False)
            Assert.Equal(New String() {"Birds sing <loudly> & long.", "Fish swim."}, read.Select(Function(s) s.OriginalText).ToArray)
            Assert.Equal(New Boolean() {True, False}, read.Select(Function(s) s.IsActive).ToArray)

            Using reopened As New FormSentences
                reopened.FilePath = collectionPath
                reopened.SentencePool = New TCollection(Of Sentence) From {New Sentence With {.OriginalText = "Fish swim.", .IsActive = True}}
                reopened.Show()
                Assert.Equal("Sentences:  " & Path.GetFileNameWithoutExtension(collectionPath), reopened.Text)
                Assert.Equal(New Object() {True, False}, Column(reopened.DataGridView1, 1).ToArray)
            End Using
        Finally
            File.Delete(collectionPath)
        End Try
    End Sub

    ''' <summary>
    ''' Insert puts an empty active row above the current one and renumbers; activation and
    ''' undo/redo work on the whole collection. A sentence typed into the new-entry row is one
    ''' undo step, and undoing a later step keeps it. After a larger font (as Options sets it),
    ''' typed and inserted rows are as tall as the rows fitted to it.
    ''' </summary>
    <Fact>
    Public Sub InsertActivateAndUndoFollowTheEditorRules()
        Using editor As FormSentences = ShownSentenceEditor("One.", "Two.", "Three.")
            Dim grid As DataGridView = editor.DataGridView1
            grid.CurrentCell = grid.Rows(1).Cells(2)
            Click(editor, "ButtonItemInsertRow_Click")
            Assert.Equal(New Object() {"One.", Nothing, "Two.", "Three."}, Column(grid, 2).ToArray)
            Assert.Equal(New Object() {1, 2, 3, 4}, Column(grid, 0).ToArray)
            Assert.True(CBool(grid.Rows(1).Cells(1).Value))

            Click(editor, "ButtonItemDeactivateAll_Click")
            Assert.Equal(0, ActiveCount(grid))
            Click(editor, "ButtonItemUndo_Click")
            Assert.Equal(New Object() {"One.", "Two.", "Three."}, Column(grid, 2).ToArray)
            Assert.Equal(3, ActiveCount(grid))
            Click(editor, "ButtonItemRedo_Click")
            Assert.Equal(0, ActiveCount(grid))
            Click(editor, "ButtonItemActivateAll_Click")
            Assert.Equal(3, ActiveCount(grid))
            TypeNewRow(grid, 2, "Five.")
            Click(editor, "ButtonItemInsertRow_Click")
            Click(editor, "ButtonItemUndo_Click")
            Assert.Equal(New Object() {"One.", "Two.", "Three.", "Five."}, Column(grid, 2).ToArray)
            Assert.Equal(4, ActiveCount(grid))
            Click(editor, "ButtonItemUndo_Click")
            Assert.Equal(New Object() {"One.", "Two.", "Three."}, Column(grid, 2).ToArray)

            grid.Font = New Drawing.Font(grid.Font.FontFamily, 18)
            Run(editor, "ApplyGridFont")
            grid.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
            TypeNewRow(grid, 2, "Six.")
            Assert.Equal(grid.Rows(0).Height, grid.Rows(3).Height)
            grid.CurrentCell = grid.Rows(1).Cells(2)
            Click(editor, "ButtonItemInsertRow_Click")
            TypeCell(grid, 1, 2, "Seven.")
            Assert.Equal(grid.Rows(0).Height, grid.Rows(1).Height)
        End Using
    End Sub

    ''' <summary>
    ''' The cell editor's menu offers the thesaurus' synonyms of the word at the caret; choosing
    ''' one puts it in place of the word.
    ''' </summary>
    <Fact>
    Public Sub CellMenuOffersSynonymsOfTheWord()
        Using editor As FormSentences = ShownSentenceEditor("The big dog barked.")
            Dim grid As DataGridView = editor.DataGridView1
            grid.CurrentCell = grid.Rows(0).Cells(2)
            grid.BeginEdit(False)
            Dim box As TextBox = DirectCast(grid.EditingControl, TextBox)
            box.SelectionStart = 5
            box.SelectionLength = 0
            Run(editor, "ContextMenuStripTextItemSetup")
            Dim menu As ContextMenuStrip = DirectCast(editor.GetType().GetField("m_contextMenuStrip", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(editor), ContextMenuStrip)
            Dim synonyms As ToolStripMenuItem = menu.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Synonyms")
            Dim first As ToolStripMenuItem = synonyms.DropDownItems.OfType(Of ToolStripMenuItem).First
            Assert.NotEqual("No suggestions", first.Text)
            first.PerformClick()
            Assert.Equal("The " & first.Text & " dog barked.", box.Text)
        End Using
    End Sub

#End Region

End Class
