Imports System.IO
Imports DevComponents.DotNetBar

Namespace TextActivities

    Partial Public Class FormRichTextEditor

#Region "Form"

        ''' <summary>
        ''' The incoming text goes into the box; the editor's size, zoom and spelling come from the
        ''' settings. Without a file (a text block's own text) there is nothing to open or save.
        ''' </summary>
        Private Sub FormRichTextEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
            m_blockEvents = True
            ' Sorted, each name once (Mono lists a family once per font file, unsorted).
            Dim familyNames As New SortedSet(Of String)
            For Each family As FontFamily In FontFamily.Families
                familyNames.Add(family.Name)
            Next
            For Each familyName As String In familyNames
                ComboBoxItemFonts.Items.Add(familyName)
            Next
            For Each size As Integer In New Integer() {8, 9, 10, 11, 12, 14, 16, 18, 20, 24, 28, 36, 48, 72}
                ComboBoxItemFontSize.Items.Add(size.ToString(Globalization.CultureInfo.InvariantCulture))
            Next

            If RtfText <> String.Empty Then RichTextBox1.Rtf = RtfText
            m_startingRtf = RichTextBox1.Rtf
            RichTextBox1.ZoomFactor = CSng(FormWorkspace.AppSettings.TextEditorZoom / 100)

            ' The window returns to its saved bounds only when both the saved width and height are
            ' positive. Otherwise the default start position applies. Maximized is applied after
            ' the bounds, so the saved normal bounds stay as the restore size; a saved Minimized
            ' state is not restored.
            With FormWorkspace.AppSettings.TextEditorLocationSize
                If .Width > 0 AndAlso .Height > 0 Then
                    Me.StartPosition = FormStartPosition.Manual
                    Me.Bounds = New Rectangle(.Left, .Top, .Width, .Height)
                End If
                If .WindowState = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Maximized
            End With

            ' With m_noFile set, the edited text goes back only through RtfText. OkToDiscard and
            ' UpdateEditButtons also test this flag, so Save stays disabled.
            If m_noFile Then
                ButtonItemNew.Enabled = False
                ButtonItemOpen.Enabled = False
                ButtonItemSave.Enabled = False
                ButtonItemSaveAs.Enabled = False
            End If
            ' m_blockEvents is lifted only after the title and spelling are set up. The single
            ' refresh that follows then sets the buttons for the caret's starting position.
            UpdateTitle()
            SpellingSetup()
            m_blockEvents = False
            UpdateFormatButtons()
            UpdateEditButtons()
        End Sub

        ''' <summary>
        ''' Only an OK close hands the text back or asks about saving; any other close leaves
        ''' RtfText as it came in. The question is asked only for a changed document that has a file
        ''' path. Cancel, or a Save that fails or whose dialog is cancelled, sets e.Cancel and keeps
        ''' the form open.
        ''' </summary>
        Private Sub FormRichTextEditor_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            If Me.DialogResult = DialogResult.OK Then
                If Not m_noFile AndAlso FilePath <> String.Empty AndAlso RichTextBox1.Rtf <> m_startingRtf Then
                    Select Case Utilities.ShowQuestionMessageYesNoCancel(Me, "Do you want to save the changes to " & Path.GetFileName(FilePath) & "?")
                        Case DialogResult.Yes
                            If Not Save() Then
                                e.Cancel = True
                                Return
                            End If
                        Case DialogResult.Cancel
                            e.Cancel = True
                            Return
                    End Select
                End If
                ' The box's current RTF becomes the result whether or not it was saved to a file.
                RtfText = RichTextBox1.Rtf
                If Not m_noFile Then FormWorkspace.AppSettings.CurrentTextFilePath = FilePath
            End If
            ' Window bounds and zoom are stored on every close, OK or not. The zoom is stored as a
            ' whole percent, e.g. 1.25 is stored as 125.
            SaveLocationSize()
            FormWorkspace.AppSettings.TextEditorZoom = CInt(RichTextBox1.ZoomFactor * 100)
        End Sub

        Private Sub FormRichTextEditor_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
            SaveLocationSize()
        End Sub

        ''' <summary>
        ''' The window state is always recorded. Bounds are recorded only in the Normal state, so a
        ''' maximized or minimized window does not overwrite the size to restore.
        ''' </summary>
        Private Sub SaveLocationSize()
            With FormWorkspace.AppSettings.TextEditorLocationSize
                .WindowState = Me.WindowState
                If Me.WindowState = FormWindowState.Normal Then
                    .Left = Me.Left : .Top = Me.Top : .Width = Me.Width : .Height = Me.Height
                End If
            End With
        End Sub

        Private Sub FormRichTextEditor_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
            ' Cancelling stops the title bar's default help-cursor mode, so the help file opens at
            ' once.
            e.Cancel = True
            Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "TextEditor.htm")
        End Sub

        Private Sub FormRichTextEditor_HelpRequested(ByVal sender As Object, ByVal hlpevent As HelpEventArgs) Handles Me.HelpRequested
            Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "TextEditor.htm")
        End Sub

        Private Sub UpdateTitle()
            If FilePath = String.Empty Then
                Me.Text = "Text Editor"
            Else
                Me.Text = "Text Editor - " & Path.GetFileName(FilePath)
            End If
        End Sub

#End Region

#Region "File"

        ''' <summary>
        ''' True means the caller may replace the text. An unchanged document or a no-file session
        ''' passes without a question. Yes passes only if Save succeeds, so a cancelled Save As
        ''' dialog or a write error returns False. No returns True. Cancel falls through to False.
        ''' </summary>
        Private Function OkToDiscard() As Boolean
            If m_noFile OrElse RichTextBox1.Rtf = m_startingRtf Then Return True
            Select Case Utilities.ShowQuestionMessageYesNoCancel(Me, "Do you want to save the changes to the text?")
                Case DialogResult.Yes
                    Return Save()
                Case DialogResult.No
                    Return True
            End Select
            Return False
        End Function

        Private Sub ButtonItemNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemNew.Click
            If Not OkToDiscard() Then Return
            ' The baseline is taken again from the cleared box, so an empty new document counts as
            ' unchanged until it is edited.
            RichTextBox1.Clear()
            FilePath = String.Empty
            m_startingRtf = RichTextBox1.Rtf
            UpdateTitle()
            UpdateEditButtons()
        End Sub

        Private Sub ButtonItemOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.Click
            If Not OkToDiscard() Then Return
            Using dialog As New OpenFileDialog
                dialog.Filter = "Text files (*.rtf;*.txt)|*.rtf;*.txt"
                dialog.InitialDirectory = FileUtilities.AcquireTextFolder()
                ' OpenTextFile runs only on OK; a cancelled dialog leaves the current text and
                ' path as they were.
                If dialog.ShowDialog(Me) = DialogResult.OK Then OpenTextFile(dialog.FileName)
            End Using
        End Sub

        ''' <summary>
        ''' The parameter hides the FilePath property, because names in Visual Basic ignore case.
        ''' Me.FilePath is therefore needed to store the path.
        ''' </summary>
        Private Sub OpenTextFile(ByVal filePath As String)
            RichTextBox1.Rtf = TextUtilities.GetRtfText(filePath)
            Me.FilePath = filePath
            ' The baseline is taken after loading, so a freshly opened file does not count as
            ' changed.
            m_startingRtf = RichTextBox1.Rtf
            FormWorkspace.AppSettings.FolderText = Path.GetDirectoryName(filePath)
            RecentTextFileUtilities.AddToRecentTextFiles(filePath)
            UpdateTitle()
            UpdateEditButtons()
        End Sub

        ''' <summary>
        ''' The drop-down of Open lists the recent text files that still exist.
        ''' </summary>
        Private Sub ButtonItemOpen_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.ExpandChange
            ' Collapsing also raises this event, so the method returns early then. On each expand
            ' the list is rebuilt from the settings, and files that no longer exist are skipped.
            If Not ButtonItemOpen.Expanded Then Return
            ItemContainerRecent.SubItems.Clear()
            For Each recent As RecentTextFile In FormWorkspace.AppSettings.RecentTextFiles
                If Not File.Exists(recent.FilePath) Then Continue For
                Dim recentItem As New ButtonItem
                recentItem.ButtonStyle = eButtonStyle.TextOnlyAlways
                recentItem.Text = recent.FileName
                recentItem.Tooltip = recent.FilePath
                ' The click handler reads the path back from Tag; the text shows only the file
                ' name.
                recentItem.Tag = recent.FilePath
                AddHandler recentItem.Click, AddressOf ButtonRecentText_Click
                ItemContainerRecent.SubItems.Add(recentItem)
            Next
        End Sub

        Private Sub ButtonRecentText_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The path is read before OkToDiscard, which may open dialogs. Existence is checked
            ' again because the file may have gone since the list was built. A missing file is
            ' also dropped from the recent list.
            Dim recentPath As String = CStr(CType(sender, ButtonItem).Tag)
            If Not OkToDiscard() Then Return
            If File.Exists(recentPath) Then
                OpenTextFile(recentPath)
            Else
                Utilities.ShowWarningMessage("Text file could not be found.")
                RecentTextFileUtilities.RemoveFromRecentTextFiles(recentPath)
            End If
        End Sub

        Private Sub ButtonItemSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSave.Click
            Save()
        End Sub

        Private Sub ButtonItemSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSaveAs.Click
            SaveAs()
        End Sub

        ''' <summary>
        ''' An empty path goes through SaveAs, which sets the path and calls back here. Because the
        ''' path is no longer empty, the call does not loop. The extension is compared without
        ''' regard to case: ".txt" and ".TXT" save plain text, and any other extension or none saves
        ''' RTF.
        ''' </summary>
        Private Function Save() As Boolean
            If FilePath = String.Empty Then Return SaveAs()
            Try
                If Path.GetExtension(FilePath).ToUpperInvariant = ".TXT" Then
                    RichTextBox1.SaveFile(FilePath, RichTextBoxStreamType.PlainText)
                Else
                    RichTextBox1.SaveFile(FilePath, RichTextBoxStreamType.RichText)
                End If
            Catch ex As IOException
                Utilities.ShowWarningMessage("The text could not be saved. Reason: " & ex.Message)
                Return False
            Catch ex As UnauthorizedAccessException
                Utilities.ShowWarningMessage("The text could not be saved. Reason: " & ex.Message)
                Return False
            End Try
            ' After a successful write the baseline matches the box, which disables Save until the
            ' next edit.
            m_startingRtf = RichTextBox1.Rtf
            RecentTextFileUtilities.AddToRecentTextFiles(FilePath)
            UpdateTitle()
            UpdateEditButtons()
            Return True
        End Function

        ''' <summary>
        ''' FilePath changes only on OK, so cancelling keeps the old path and returns False. Save
        ''' runs after the dialog is disposed.
        ''' </summary>
        Private Function SaveAs() As Boolean
            Using dialog As New SaveFileDialog
                dialog.DefaultExt = ".rtf"
                dialog.Filter = "Rich text (*.rtf)|*.rtf|Plain text (*.txt)|*.txt"
                dialog.InitialDirectory = FileUtilities.AcquireTextFolder()
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Return False
                FilePath = dialog.FileName
            End Using
            Return Save()
        End Function

#End Region

#Region "Printing"

        Private Sub ButtonItemPageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPageSetup.Click
            ' The dialog is bound to the same PrintDocument that Print and Preview use, so the
            ' chosen settings apply there too.
            PageSetupDialog1.Document = PrintDocument1
            PageSetupDialog1.ShowDialog(Me)
        End Sub

        Private Sub ButtonItemPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPrint.Click
            If Not PrintUtilities.PrinterInstalled() Then
                Utilities.ShowWarningMessage("No printer is installed.")
                Return
            End If
            Using dialog As New PrintDialog
                dialog.Document = PrintDocument1
                If dialog.ShowDialog(Me) = DialogResult.OK Then PrintDocument1.Print()
            End Using
        End Sub

        Private Sub ButtonItemPrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPrintPreview.Click
            ' Print preview needs an installed printer, so without one only a warning is shown.
            If Not PrintUtilities.PrinterInstalled() Then
                Utilities.ShowWarningMessage("Print preview requires at least one printer be installed and available.")
                Return
            End If
            ' Mono's preview leaves its own print controller on the document; printing afterwards
            ' must go to the printer again.
            Dim controller As Printing.PrintController = PrintDocument1.PrintController
            Using preview As New PrintPreviewDialog
                preview.Document = PrintDocument1
                preview.ShowDialog(Me)
            End Using
            ' The controller captured before the preview is put back.
            PrintDocument1.PrintController = controller
        End Sub

        Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
            ' m_checkPrint holds the character index where the next page begins. Resetting it at
            ' the start of each job makes a print after a preview start again at the first
            ' character.
            m_checkPrint = 0
        End Sub

        Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
            PrintUtilities.MatchTextToLines(sender, e)
            ' Print gets the range from m_checkPrint to the end of the text. Its return value is
            ' taken as the index where the next page begins. Example: with 5000 characters, a
            ' first page that reaches 2100 sets HasMorePages, and the next page starts at 2100.
            m_checkPrint = RichTextBox1.Print(m_checkPrint, RichTextBox1.TextLength, e)
            e.HasMorePages = m_checkPrint < RichTextBox1.TextLength
        End Sub

#End Region

#Region "Edit"

        ''' <summary>
        ''' Each edit command refreshes the buttons afterwards, so Undo, Redo, Cut, Copy and Save
        ''' reflect the change.
        ''' </summary>
        Private Sub Undo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemUndo.Click, UndoToolStripMenuItem.Click
            RichTextBox1.Undo()
            UpdateEditButtons()
        End Sub

        Private Sub Redo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemRedo.Click, RedoToolStripMenuItem.Click
            RichTextBox1.Redo()
            UpdateEditButtons()
        End Sub

        Private Sub Cut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCut.Click, ContextMenuStripCut.Click
            RichTextBox1.Cut()
            UpdateEditButtons()
        End Sub

        Private Sub Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCopy.Click, ContextMenuStripCopy.Click
            RichTextBox1.Copy()
            UpdateEditButtons()
        End Sub

        Private Sub PasteFormatted_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPasteFormatted.Click, ContextMenuStripPaste.Click
            ' RTF on the clipboard keeps its formatting. Otherwise any text is inserted as plain
            ' text at the selection.
            If ClipboardWrapper.ContainsRtf Then
                RichTextBox1.SelectedRtf = ClipboardWrapper.GetRtf
            Else
                RichTextBox1.SelectedText = ClipboardWrapper.GetAnyText
            End If
            UpdateEditButtons()
        End Sub

        Private Sub PasteUnformatted_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPasteUnformatted.Click, ContextMenuStripPasteUnformatted.Click
            RichTextBox1.SelectedText = ClipboardWrapper.GetAnyText
            UpdateEditButtons()
        End Sub

        Private Sub ButtonItemSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSelectAll.Click
            RichTextBox1.SelectAll()
        End Sub

        ''' <summary>
        ''' Save is enabled only when a file session's whole RTF differs from the baseline. Because
        ''' this runs on every text change, that comparison is repeated for each keystroke.
        ''' </summary>
        Private Sub UpdateEditButtons()
            Dim hasSelection As Boolean = RichTextBox1.SelectionLength > 0
            ButtonItemCut.Enabled = hasSelection
            ButtonItemCopy.Enabled = hasSelection
            ButtonItemUndo.Enabled = RichTextBox1.CanUndo
            ButtonItemRedo.Enabled = RichTextBox1.CanRedo
            ButtonItemSave.Enabled = Not m_noFile AndAlso RichTextBox1.Rtf <> m_startingRtf
        End Sub

        ''' <summary>
        ''' The Thesaurus and Spelling entries in this menu call the same handlers as the toolbar
        ''' buttons.
        ''' </summary>
        Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
            Dim hasSelection As Boolean = RichTextBox1.SelectionLength > 0
            ContextMenuStripCut.Enabled = hasSelection
            ContextMenuStripCopy.Enabled = hasSelection
            ContextMenuStripPaste.Enabled = ClipboardWrapper.ContainsAnyText
            ContextMenuStripPasteUnformatted.Enabled = ClipboardWrapper.ContainsAnyText
            UndoToolStripMenuItem.Enabled = RichTextBox1.CanUndo
            RedoToolStripMenuItem.Enabled = RichTextBox1.CanRedo

            ' Synonyms and Auto Correct follow the ten fixed items and are built anew each time.
            While ContextMenuStrip1.Items.Count > 10
                ContextMenuStrip1.Items.RemoveAt(10)
            End While
            ' The thesaurus is pointed at the box before asking for suggestions. When it returns
            ' Nothing, a placeholder item takes the place of the list.
            Thesaurus1.TextBoxBase = RichTextBox1
            synonyms = New ToolStripMenuItem("Synonyms")
            synonymSuggestions = Thesaurus1.GetSuggestionToolStripItems
            If synonymSuggestions IsNot Nothing Then
                synonyms.DropDownItems.AddRange(synonymSuggestions)
            Else
                noSuggs = New ToolStripMenuItem("No suggestions")
                synonyms.DropDownItems.Add(noSuggs)
            End If
            synonyms.DropDownItems.Add(New ToolStripSeparator)
            thesaurus = New ToolStripMenuItem("&Thesaurus...", My.Resources.Thesaurus16, AddressOf ButtonItemThesaurus_Click)
            synonyms.DropDownItems.Add(thesaurus)
            ContextMenuStrip1.Items.Add(synonyms)

            ' Spelling suggestions come only while spelling is checked as you type.
            autoCorrect = New ToolStripMenuItem("Auto Correct")
            spellSuggestions = RapidSpellAsYouType1.GetSuggestionsToolStripItems
            If spellSuggestions IsNot Nothing Then
                autoCorrect.DropDownItems.AddRange(spellSuggestions)
            Else
                noSpellingSuggs = New ToolStripMenuItem("No suggestions")
                autoCorrect.DropDownItems.Add(noSpellingSuggs)
            End If
            autoCorrect.DropDownItems.Add(New ToolStripSeparator)
            spellCheck = New ToolStripMenuItem("&Spelling...", My.Resources.Spell_Check16, AddressOf ButtonItemSpellCheck_Click)
            autoCorrect.DropDownItems.Add(spellCheck)
            ContextMenuStrip1.Items.Add(autoCorrect)
        End Sub

        ''' <summary>
        ''' Also after a mouse click: Mono raises no SelectionChanged for a word chosen by double-click.
        ''' </summary>
        Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.SelectionChanged, RichTextBox1.MouseUp
            ' The flag stops this handler from fighting UpdateFormatButtons or ApplyStyle, which
            ' move the selection themselves.
            If m_blockEvents Then Return
            UpdateFormatButtons()
            UpdateEditButtons()
        End Sub

        Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
            If m_blockEvents Then Return
            UpdateEditButtons()
        End Sub

        Private Sub RichTextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.GotFocus
            UpdateEditButtons()
        End Sub

#End Region

#Region "Format"

        ''' <summary>
        ''' Shows the selection's font, size and styles; a mixed selection leaves the combos empty.
        ''' </summary>
        Private Sub UpdateFormatButtons()
            ' Setting the combos' Text would otherwise run the font and size handlers and reformat
            ' the selection. UpdateFormatButtons clears m_blockEvents when it ends, so a caller
            ' that still needs blocking must set it again.
            m_blockEvents = True
            Dim selectionFont As Font = RichTextBox1.SelectionFont
            If selectionFont IsNot Nothing Then
                ComboBoxItemFonts.Text = selectionFont.Name
                ComboBoxItemFontSize.Text = selectionFont.SizeInPoints.ToString(Globalization.CultureInfo.InvariantCulture)
                ' Each m_make flag is the action the next click takes: the opposite of the current
                ' style. A mixed selection has no single font, so every flag becomes True and a
                ' click applies the style.
                m_makeBold = Not selectionFont.Bold
                m_makeItalic = Not selectionFont.Italic
                m_makeUnderline = Not selectionFont.Underline
            Else
                ComboBoxItemFonts.Text = String.Empty
                ComboBoxItemFontSize.Text = String.Empty
                m_makeBold = True
                m_makeItalic = True
                m_makeUnderline = True
            End If
            ButtonItemBold.Checked = Not m_makeBold
            ButtonItemItalic.Checked = Not m_makeItalic
            ButtonItemUnderline.Checked = Not m_makeUnderline
            ' A negative character offset shows as subscript and a positive one as superscript.
            ButtonItemSubscript.Checked = RichTextBox1.SelectionCharOffset < 0
            ButtonItemSuperscript.Checked = RichTextBox1.SelectionCharOffset > 0
            m_blockEvents = False
        End Sub

        ''' <summary>
        ''' Sets or clears one style on every run of the selection, keeping each run's font.
        ''' </summary>
        Private Sub ApplyStyle(ByVal style As FontStyle, ByVal makeStyle As Boolean)
            Dim start As Integer = RichTextBox1.SelectionStart
            Dim length As Integer = RichTextBox1.SelectionLength
            m_blockEvents = True
            ' A caret with no selection, or a selection with a single font, takes one assignment.
            ' A mixed selection makes SelectionFont return Nothing, so the text is walked run by
            ' run instead.
            If length = 0 OrElse RichTextBox1.SelectionFont IsNot Nothing Then
                RichTextBox1.SelectionFont = StyledFont(RichTextBox1.SelectionFont, style, makeStyle)
            Else
                ' One font per run of equal fonts, so that a run reads back as one font.
                Dim runStart As Integer = start
                RichTextBox1.Select(start, 1)
                Dim runFont As Font = RichTextBox1.SelectionFont
                ' The loop runs one past the last character, where characterFont stays Nothing, so
                ' the final run is always written. Example: selection start 10, length 5, with
                ' characters 10 to 11 in Arial and 12 to 14 in Times. At i = 12 the range 10 to 11
                ' is styled. At i = 15 the range 12 to 14 is styled.
                For i As Integer = start + 1 To start + length
                    Dim characterFont As Font = Nothing
                    If i < start + length Then
                        RichTextBox1.Select(i, 1)
                        characterFont = RichTextBox1.SelectionFont
                    End If
                    ' Font.Equals compares family, size, style and unit. Any change in these ends
                    ' the current run.
                    If characterFont Is Nothing OrElse Not characterFont.Equals(runFont) Then
                        RichTextBox1.Select(runStart, i - runStart)
                        RichTextBox1.SelectionFont = StyledFont(runFont, style, makeStyle)
                        runStart = i
                        runFont = characterFont
                    End If
                Next
            End If
            ' Selected again, the selection's font reads anew (Mono keeps the font it had).
            RichTextBox1.Select(start, length)
            m_blockEvents = False
            UpdateFormatButtons()
            ' Save follows the change (Mono raises no TextChanged for a change of format).
            UpdateEditButtons()
        End Sub

        ''' <summary>
        ''' A Nothing base falls back to the box's own font. Or adds the style and And Not removes
        ''' it. Example: Bold Italic with Bold removed gives Italic.
        ''' </summary>
        Private Function StyledFont(ByVal baseFont As Font, ByVal style As FontStyle, ByVal makeStyle As Boolean) As Font
            If baseFont Is Nothing Then baseFont = RichTextBox1.Font
            If makeStyle Then Return New Font(baseFont, baseFont.Style Or style)
            Return New Font(baseFont, baseFont.Style And Not style)
        End Function

        Private Sub Bold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemBold.Click, BoldToolStripMenuItem.Click
            ApplyStyle(FontStyle.Bold, m_makeBold)
        End Sub

        Private Sub Italic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemItalic.Click, ItalicsToolStripMenuItem.Click
            ApplyStyle(FontStyle.Italic, m_makeItalic)
        End Sub

        Private Sub Underline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemUnderline.Click, UnderlineToolStripMenuItem.Click
            ApplyStyle(FontStyle.Underline, m_makeUnderline)
        End Sub

        Private Sub Subscript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSubscript.Click, SubToolStripMenuItem.Click
            ' The offset is measured in pixels. The button toggles: subscript returns to the line,
            ' and anything else, superscript included, becomes an offset of minus 4.
            RichTextBox1.SelectionCharOffset = If(RichTextBox1.SelectionCharOffset < 0, 0, -4)
            UpdateFormatButtons()
        End Sub

        Private Sub Superscript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSuperscript.Click, SuperscriptToolStripMenuItem.Click
            ' This mirrors Subscript: superscript returns to the line, and anything else becomes
            ' an offset of 4.
            RichTextBox1.SelectionCharOffset = If(RichTextBox1.SelectionCharOffset > 0, 0, 4)
            UpdateFormatButtons()
        End Sub

        ''' <summary>
        ''' Back to the editor's standard text: 12 point Arial, regular, black, on the line.
        ''' </summary>
        Private Sub ClearFormatting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemClear.Click, ClearFormattingToolStripMenuItem.Click
            ' Removing protection as well lets the cleared text be edited again.
            RichTextBox1.SelectionFont = FontUtilities.GetFontWithSafeStyle("Arial", 12, FontStyle.Regular)
            RichTextBox1.SelectionCharOffset = 0
            RichTextBox1.SelectionColor = Color.Black
            RichTextBox1.SelectionProtected = False
            ' The same range is selected again so that UpdateFormatButtons reads the new font.
            RichTextBox1.Select(RichTextBox1.SelectionStart, RichTextBox1.SelectionLength)
            UpdateFormatButtons()
            UpdateEditButtons()
        End Sub

        Private Sub ComboBoxItemFonts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemFonts.SelectedIndexChanged
            ' Nothing selected means the text was typed rather than picked, so no change is made.
            If m_blockEvents OrElse ComboBoxItemFonts.SelectedItem Is Nothing Then Return
            ' A mixed selection has no font, so the new family takes the box's own size and style.
            Dim baseFont As Font = If(RichTextBox1.SelectionFont, RichTextBox1.Font)
            ' Focus returns to the box so typing continues there.
            RichTextBox1.SelectionFont = FontUtilities.GetFontWithSafeStyle(CStr(ComboBoxItemFonts.SelectedItem), baseFont.SizeInPoints, baseFont.Style)
            RichTextBox1.Focus()
            UpdateEditButtons()
        End Sub

        Private Sub ComboBoxItemFontSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemFontSize.SelectedIndexChanged
            If m_blockEvents OrElse ComboBoxItemFontSize.SelectedItem Is Nothing Then Return
            Dim baseFont As Font = If(RichTextBox1.SelectionFont, RichTextBox1.Font)
            ' Val parses the invariant size strings filled in at load, e.g. "14" gives 14.0.
            ' Family and style come from the selection, or from the box for a mixed selection.
            RichTextBox1.SelectionFont = New Font(baseFont.FontFamily, CSng(Val(ComboBoxItemFontSize.SelectedItem)), baseFont.Style)
            RichTextBox1.Focus()
            UpdateEditButtons()
        End Sub

        Private Sub ButtonItemZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemZoomIn.Click
            ' Steps of 0.25 keep zoom between 0.5 and 4.0. The last step in goes from 3.75 to 4.0,
            ' and the last step out goes from 0.75 to 0.5.
            If RichTextBox1.ZoomFactor < 4 Then RichTextBox1.ZoomFactor += 0.25F
        End Sub

        Private Sub ButtonItemZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemZoomOut.Click
            If RichTextBox1.ZoomFactor > 0.5 Then RichTextBox1.ZoomFactor -= 0.25F
        End Sub

        Private Sub ButtonItemSymbols_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSymbols.Click
            Using symbolForm As New FormSymbols
                symbolForm.ShowDialog(Me)
                ' Nothing is inserted if the symbol form returns an empty string.
                If symbolForm.Symbols <> String.Empty Then RichTextBox1.SelectedText = symbolForm.Symbols
            End Using
        End Sub

        Private Sub ButtonItemCharacterMap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCharacterMap.Click
            Try
                ' When charmap.exe cannot be started, the Win32Exception becomes an information
                ' message instead of a crash.
                Process.Start("charmap.exe")
            Catch ex As System.ComponentModel.Win32Exception
                Utilities.ShowInfoMessage("Character Map utility could not be found on system.")
            End Try
        End Sub

#End Region

#Region "Proofing"

        ''' <summary>
        ''' This runs at load and again after the options dialog closes with OK, so a changed
        ''' spelling option takes effect at once. When the option is on, the loaded dictionary
        ''' object replaces the field and is attached to the box. When it is off, all text boxes are
        ''' detached.
        ''' </summary>
        Private Sub SpellingSetup()
            If FormWorkspace.AppSettings.AutoSpellchecker Then
                RapidSpellAsYouType1 = SpellingUtilities.LoadRapidSpellAsYouTypeDictionary(RapidSpellAsYouType1)
                RapidSpellAsYouType1.TextBoxBase = RichTextBox1
                RapidSpellAsYouType1.CheckAsYouType = True
            Else
                RapidSpellAsYouType1.RemoveAllTextComponents()
                RapidSpellAsYouType1.CheckAsYouType = False
            End If
        End Sub

        Private Sub ButtonItemSpellCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSpellCheck.Click
            ' The dictionary is loaded again for each check. The dialog opens where the previous
            ' check finished, using the point stored when that check ended.
            RapidSpellDialog1 = SpellingUtilities.LoadRapidSpellDialogDictionary(RapidSpellDialog1)
            RapidSpellDialog1.Modal = True
            RapidSpellDialog1.TextBoxBaseToCheck = RichTextBox1
            RapidSpellDialog1.Location = m_spellCheckLocation
            RapidSpellDialog1.Check()
        End Sub

        Private Sub RapidSpellDialog1_CreateDialogView(ByVal sender As Object, ByVal e As Keyoti.RapidSpell.Event.CreateDialogViewEventArgs) Handles RapidSpellDialog1.CreateDialogView
            ' The dialog is drawn with the program's own view instead of the built-in one.
            e.NewView = New CustomGuiView
        End Sub

        Private Sub RapidSpellDialog1_SpellCheckFinished(ByVal sender As Object, ByVal e As Keyoti.RapidSpell.Event.SpellCheckEventArgs) Handles RapidSpellDialog1.SpellCheckFinished
            ' The finishing position is kept for the next check during this form's life.
            m_spellCheckLocation = New Point(RapidSpellDialog1.Location.X, RapidSpellDialog1.Location.Y)
        End Sub

        Private Sub ButtonItemThesaurus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemThesaurus.Click
            ' The thesaurus is bound to the box before each dialog.
            Thesaurus1.TextBoxBase = RichTextBox1
            Thesaurus1.ShowDialog()
        End Sub

        Private Sub ButtonItemOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOptions.Click
            Using options As New FormTextEditorOptions
                If options.ShowDialog(Me) = DialogResult.OK Then SpellingSetup()
            End Using
        End Sub

#End Region

    End Class
End Namespace
