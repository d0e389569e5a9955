Imports DevComponents.DotNetBar
Imports ZallaLor.VocabularyWF5.DocData

''' <summary>
''' The main window. Every open document is a UDocument in a tab of TabControlDocuments; the
''' ribbon commands act on the document of the selected tab. Other parts reach this window
''' through its default instance (FormWorkspace.X).
''' </summary>
Public Class FormWorkspace

#Region "Private Variables"
    ''' <summary>
    ''' Only ever increases, in CreateDocument, so each document made in a session gets a new Id and
    ''' title number, even after earlier documents close or fail to open.
    ''' </summary>
    Private m_documentCount As Long
    ''' <summary>
    ''' While True, SliderItemZoom_ValueChanged only refreshes the slider caption; it neither stores
    ''' the zoom in AppSettings nor applies it to the active document. It lets code set the slider
    ''' to show a value without acting on it.
    ''' </summary>
    Private m_blockZoomEvents As Boolean
    ''' <summary>
    ''' Starts True, and nothing in this class clears it, so FormClosing writes the settings on
    ''' every close that isn't cancelled.
    ''' </summary>
    Private m_saveSettingsOnClose As Boolean = True
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Created with the window, so that it exists before any document is built.
    ''' </summary>
    Friend Property AppSettings As New MyApplicationSettings
    ''' <summary>
    ''' Read by LoadActivityMenus, which builds one menu entry for each of its items.
    ''' </summary>
    Friend ReadOnly Property SetReferences As New SetReferences
    ''' <summary>
    ''' Has a leading backslash because callers add it straight onto Application.StartupPath, as
    ''' FormOptions does, to build the help file's full path.
    ''' </summary>
    Friend ReadOnly Property HelpFile As String = "\VocabularyWF5.chm"
    ''' <summary>
    ''' The section or element cut or copied last; shared by all documents.
    ''' </summary>
    Friend Property ClipboardItem As DocObject
    ''' <summary>
    ''' Holds the Control modifier state from the last KeyDown or KeyUp the form got.
    ''' </summary>
    Friend Property CtrlIsDown As Boolean
    ''' <summary>
    ''' Cleared in KeyUp once Ctrl is released, which also turns the active document's scrolling
    ''' back on.
    ''' </summary>
    Friend Property ZoomIsOn As Boolean
    Friend Property IsDefaultWordList As Boolean

    Friend ReadOnly Property ThemeColor As Color
        Get
            ' SelectedTheme is the item's position in ComboBoxTheme in FormOptions. Positions 0
            ' and 1 ("White", "Light Gray") have no case of their own, so they share the Case Else
            ' colour with any value outside 2 to 8.
            Select Case AppSettings.SelectedTheme
                Case 2 : Return Color.FromArgb(0, 0, 0)
                Case 3 : Return Color.FromArgb(106, 76, 61)
                Case 4 : Return Color.FromArgb(211, 115, 11)
                Case 5 : Return Color.FromArgb(86, 36, 128)
                Case 6 : Return Color.FromArgb(110, 99, 48)
                Case 7 : Return Color.FromArgb(25, 143, 125)
                Case 8 : Return Color.FromArgb(164, 55, 58)
                Case Else : Return Color.FromArgb(43, 87, 154)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The inside width and height of the active document's page, in hundredths of an inch.
    ''' </summary>
    Friend ReadOnly Property CurrentPageWidth As Integer
        Get
            ' With no document open, AcquirePrintSettings falls back to the application-wide print
            ' settings, so this never needs a document. For example, a bounds width of 850 with
            ' 100 for each side margin gives 650.
            With AcquirePrintSettings()
                Return .BoundsWidth - .MarginsLeft - .MarginsRight
            End With
        End Get
    End Property

    Friend ReadOnly Property CurrentPageHeight As Integer
        Get
            ' Follows the same rule as the width, with the top and bottom margins taken off the
            ' bounds height.
            With AcquirePrintSettings()
                Return .BoundsHeight - .MarginsTop - .MarginsBottom
            End With
        End Get
    End Property

    ''' <summary>
    ''' Each document keeps its own print settings, so the page size shown follows the selected tab.
    ''' AppSettings.PrintSettings is used only when no tab is selected.
    ''' </summary>
    Private Function AcquirePrintSettings() As Properties.Common.PrintSettings
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return AppSettings.PrintSettings
        Return doc.DocumentPages.PrintSettings
    End Function
#End Region

#Region "Form Events"
    Private Sub FormWorkspace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Must come first, because everything below reads AppSettings: the first-run flag, the
        ' window bounds and the saved zoom.
        AppSettings.ReadProperties()
        AppSettings.AddDefaultBadWords()
        ' The four folders are refreshed only on the first run. The flag is cleared here, but it
        ' is saved only when FormClosing calls WriteProperties.
        If AppSettings.InitialActivation Then
            FileUtilities.RefreshEpigraphsFolder()
            FileUtilities.RefreshSentencesFolder()
            FileUtilities.RefreshTextFolder()
            FileUtilities.RefreshWordListsFolder()
            AppSettings.InitialActivation = False
        End If

        With AppSettings.AppWindowLocationSize
            ' The saved rectangle is applied before the state. When the window was saved
            ' maximized, these bounds become the size it returns to on restore.
            Me.Bounds = New Rectangle(.Left, .Top, .Width, .Height)
            ' Only Maximized is restored. A window saved as Minimized opens in the normal state.
            If .WindowState = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Maximized
        End With

        ' The activity menus are built once, here, before any document exists.
        LoadActivityMenus()
        ' The flag is held around the assignment, so showing the saved zoom does not write the
        ' same value back into AppSettings or try to apply it to a document.
        m_blockZoomEvents = True
        SliderItemZoom.Value = AppSettings.DocumentZoom
        m_blockZoomEvents = False
        ' No tab exists yet, so this disables every document command.
        UpdateAllButtons()
    End Sub

    Private Sub FormWorkspace_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The evaluation notice shows only in evaluation builds, and only until the user ticks the
        ' "don't show" box. That choice is stored in the settings that are written on close.
        If MyGlobalVariables.Evaluation AndAlso Not AppSettings.MyInfoPops.HideEvaluation Then
            Using infoPop As New FormInfoPop
                infoPop.LabelX1.Text = "This is an evaluation copy. Printed pages carry an evaluation notice."
                infoPop.ShowDialog(Me)
                AppSettings.MyInfoPops.HideEvaluation = infoPop.CheckBoxNoShow.Checked
            End Using
        End If
        ' A path passed when the program starts is opened once, after the window is visible, and
        ' then cleared so it is never opened again.
        If MyGlobalVariables.OpenWithFilePath <> String.Empty Then
            OpenDocument(MyGlobalVariables.OpenWithFilePath, False)
            MyGlobalVariables.OpenWithFilePath = String.Empty
        End If
    End Sub

    Private Sub FormWorkspace_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The first pass asks every document before any is closed. Each tab is selected first, so
        ' the user sees the document a save prompt refers to. Any answer other than OK cancels the
        ' whole close, and no document is closed.
        For Each tab As TabItem In TabControlDocuments.Tabs
            Dim doc As UDocument = DocumentOf(tab)
            TabControlDocuments.SelectedTab = tab
            If doc.IsOkToClose() <> DialogResult.OK Then
                e.Cancel = True
                Return
            End If
        Next
        ' Reached only when every document agreed, so each is closed in a second pass.
        For Each tab As TabItem In TabControlDocuments.Tabs
            DocumentOf(tab).Close()
        Next
        With AppSettings.AppWindowLocationSize
            .WindowState = Me.WindowState
            ' The size and position are saved only in the normal state. Otherwise the maximized or
            ' minimized bounds would replace the size the window restores to.
            If Me.WindowState = FormWindowState.Normal Then
                .Left = Me.Left : .Top = Me.Top : .Width = Me.Width : .Height = Me.Height
            End If
        End With
        ' Written last, so the window bounds just captured and any flags changed during the
        ' session are saved together.
        If m_saveSettingsOnClose Then AppSettings.WriteProperties()
    End Sub

    Private Sub FormWorkspace_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' e.Control reflects the Ctrl key itself as well as Ctrl held with another key.
        CtrlIsDown = e.Control
    End Sub

    Private Sub FormWorkspace_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        CtrlIsDown = e.Control
        ' Releasing Ctrl ends a zoom gesture. The active document gets its scrolling back, and the
        ' flag is cleared even when no document is open.
        If Not CtrlIsDown AndAlso ZoomIsOn Then
            Dim doc As UDocument = ActiveDocument()
            If doc IsNot Nothing Then doc.TurnOnScroll()
            ZoomIsOn = False
        End If
    End Sub

    Private Sub TabControlDocuments_SelectedTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlDocuments.SelectedTabChanged
        ' The slider is set to the new document's own zoom under the block flag. Switching tabs
        ' therefore neither changes AppSettings.DocumentZoom nor makes the document zoom again.
        If ActiveDocument() IsNot Nothing Then
            m_blockZoomEvents = True
            SliderItemZoom.Value = ActiveDocument().Zoom
            m_blockZoomEvents = False
        End If
        ' All buttons are refreshed because their states depend on the selected document.
        UpdateAllButtons()
    End Sub
#End Region

#Region "Documents"
    Friend Function ActiveDocument() As UDocument
        ' Nothing means no tab is selected, which in practice means no document is open. Every
        ' caller checks for Nothing, or uses ?., before touching the result.
        If TabControlDocuments.SelectedTab Is Nothing Then Return Nothing
        Return DocumentOf(TabControlDocuments.SelectedTab)
    End Function

    Private Shared Function DocumentOf(ByVal tab As TabItem) As UDocument
        ' This relies on AddDocumentTab having made the UDocument the first control on the tab's
        ' panel. Any other control there makes DirectCast throw InvalidCastException.
        Return DirectCast(tab.AttachedControl.Controls(0), UDocument)
    End Function

    ''' <summary>
    ''' Puts a document into a new tab and selects it.
    ''' </summary>
    Private Sub AddDocumentTab(ByVal doc As UDocument)
        ' The tab caption starts as the document's title. UpdateTabText changes it later, after a
        ' save.
        Dim tab As TabItem = TabControlDocuments.CreateTab(doc.Title)
        doc.Dock = DockStyle.Fill
        ' The document must be the first control on the panel, because DocumentOf reads
        ' Controls(0).
        tab.AttachedControl.Controls.Add(doc)
        tab.Tooltip = doc.FilePath
        ' Selecting the tab raises SelectedTabChanged, which sets the slider to this document's
        ' zoom and refreshes the buttons.
        TabControlDocuments.SelectedTab = tab
        doc.PanelDocumentViewDocumentBase.Focus() ' keys act on the document that is shown
        UpdateAllButtons()
    End Sub

    Private Function CreateDocument() As UDocument
        ' The counter is raised before each document is built, so the first document is "Document
        ' 1". A failed open in OpenDocument still uses up a number.
        m_documentCount += 1
        Dim doc As New UDocument
        doc.Id = m_documentCount
        doc.Title = "Document " & m_documentCount
        ' FormSetup runs before the document is placed in a tab. Each caller then finishes setup
        ' in its own way: SetupNewDocument or SetupAfterOpenFromFile.
        doc.FormSetup()
        Return doc
    End Function

    Friend Sub NewDocument()
        Cursor.Current = Cursors.WaitCursor
        Dim doc As UDocument = CreateDocument()
        ' The tab is added before SetupNewDocument, so ActiveDocument already returns this
        ' document while it is being set up.
        AddDocumentTab(doc)
        doc.SetupNewDocument()
        ' The buttons are refreshed again, because setup can add sections or change the document's
        ' state after AddDocumentTab's own refresh.
        UpdateAllButtons()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens a saved document (or a template, which opens untitled) in a new tab.
    ''' </summary>
    Friend Sub OpenDocument(ByVal filePath As String, ByVal isTemplate As Boolean)
        ' The duplicate check is skipped for templates, so the same template can be opened many
        ' times, each as a separate untitled document.
        If Not isTemplate AndAlso IsOpen(filePath) Then
            Utilities.ShowInfoMessage(Me, "The document is already open.")
            Return
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim doc As UDocument = CreateDocument()
        ' When Open fails, the document is disposed before it ever reaches a tab, so no empty tab
        ' is left. The wait cursor is reset on this path too.
        If Not doc.Open(filePath, isTemplate) Then
            doc.Dispose()
            Cursor.Current = Cursors.Default
            Return
        End If
        ' Only real documents get their file path, their file name as title and a place in the
        ' recent list. A template keeps the "Document n" title and its FilePath is left unset.
        If Not isTemplate Then
            doc.FilePath = filePath
            doc.Title = System.IO.Path.GetFileName(filePath)
            RecentDocumentUtilities.AddToRecentDocuments(filePath)
        End If
        AddDocumentTab(doc)
        doc.SetupAfterOpenFromFile()
        UpdateAllButtons()
        Cursor.Current = Cursors.Default
    End Sub

    Friend Function IsOpen(ByVal filePath As String) As Boolean
        For Each tab As TabItem In TabControlDocuments.Tabs
            ' The compare is ordinal and ignores case, so "C:\A.vws" matches "c:\a.vws". Two
            ' different spellings of the same path, such as a relative and a full one, do not
            ' match.
            If String.Compare(DocumentOf(tab).FilePath, filePath, StringComparison.OrdinalIgnoreCase) = 0 Then Return True
        Next
        Return False
    End Function

    Friend Sub CloseActiveDocument()
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        ' Any answer other than OK leaves the document and its tab as they are.
        If doc.IsOkToClose() <> DialogResult.OK Then Return
        doc.Close()
        ' The tab is taken from the current selection. The document is closed and its tab removed
        ' before the document is disposed.
        Dim tab As TabItem = TabControlDocuments.SelectedTab
        TabControlDocuments.Tabs.Remove(tab)
        doc.Dispose()
        UpdateAllButtons()
    End Sub

    Private Sub UpdateTabText(ByVal doc As UDocument)
        ' Changes the selected tab, so the document passed in must be the active one. Every caller
        ' passes ActiveDocument.
        TabControlDocuments.SelectedTab.Text = doc.Title
        TabControlDocuments.SelectedTab.Tooltip = doc.FilePath
    End Sub
#End Region

#Region "Buttons State"
    Friend Sub UpdateAllButtons()
        ' Each command in the array below needs a document, so it is enabled exactly when one is
        ' open. Save, cut, copy, paste, delete, move, undo and redo depend on more than that, so
        ' the four helpers below set them.
        Dim hasDocument As Boolean = ActiveDocument() IsNot Nothing
        For Each item As BaseItem In New BaseItem() {ButtonItemSaveAs, ButtonItemSaveAsTemplate, ButtonItemClose, ButtonItemPrint,
                                                      ButtonItemGenerate, ButtonItemGenerateAll, ButtonItemAnswerKey, ButtonItemSaveOptions,
                                                      ButtonItemWordLists, ButtonItemSentences, ButtonItemText, ButtonItemMiscellaneous,
                                                      ButtonItemTitle, ButtonItemTitleGroup, ButtonItemTextBlock, ButtonItemPicture,
                                                      ButtonItemDividerLine, ButtonItemLineSpace, ButtonItemAlphabet, ButtonItemEpigraph,
                                                      ButtonItemEditWordList, ButtonItemEditSentences, ButtonItemEditText, ButtonItemEditEpigraphs,
                                                      ButtonItemHeader, ButtonItemFooter, ButtonItemBackground, ButtonItemNumbering,
                                                      ButtonItemFont, ButtonItemFontColor, ButtonItemAnswerLines, ButtonItemKeyColor,
                                                      ButtonItemZoomWidth, ButtonItemZoomPage}
            item.Enabled = hasDocument
        Next
        UpdateSaveButtons()
        UpdateEditButtons()
        UpdateMoveButtons()
        UpdateUndoButtons()
    End Sub

    Friend Sub UpdateSaveButtons()
        Dim doc As UDocument = ActiveDocument()
        ' Save is enabled only when the active document has unsaved changes.
        ButtonItemSave.Enabled = doc IsNot Nothing AndAlso doc.IsChanged
    End Sub

    Friend Sub UpdateEditButtons()
        Dim doc As UDocument = ActiveDocument()
        ' Cut, copy and delete need at least one section in the document.
        Dim hasSections As Boolean = doc IsNot Nothing AndAlso doc.DocumentData.Sections.Count > 0
        ButtonItemCut.Enabled = hasSections
        ButtonItemCopy.Enabled = hasSections
        ButtonItemDelete.Enabled = hasSections
        ' Paste needs an open document and a clipboard item. ClipboardItem is shared by all
        ' documents, so an item cut in one tab can be pasted into another.
        ButtonItemPasteBefore.Enabled = doc IsNot Nothing AndAlso ClipboardItem IsNot Nothing
        ButtonItemPasteAfter.Enabled = ButtonItemPasteBefore.Enabled
    End Sub

    ''' <summary>
    ''' Up is possible unless the selected section or element is the first, down unless it is the last.
    ''' </summary>
    Friend Sub UpdateMoveButtons()
        Dim doc As UDocument = ActiveDocument()
        Dim canUp, canDown As Boolean
        ' With no document or no selection, canUp and canDown stay False, so both move buttons are
        ' disabled. This is also true when the selection is neither a Section nor an Element.
        If doc IsNot Nothing AndAlso doc.DocumentData.SelectedObject IsNot Nothing Then
            Dim selected As DocObject = doc.DocumentData.SelectedObject
            If TypeOf selected Is Section Then
                ' Section example: with three sections, the one at index 2 can move up but not
                ' down.
                canUp = selected.Index > 0
                canDown = selected.Index < doc.DocumentData.Sections.Count - 1
            ElseIf TypeOf selected Is Element Then
                Dim section As Section = doc.AcquireActiveDataSection()
                ' An element can also move across a section edge. The first element (index 0) of a
                ' section at index 1 can still move up, because its section is not the first.
                canUp = selected.Index > 0 OrElse (section IsNot Nothing AndAlso section.Index > 0)
                ' By the same rule, the last element of any section but the last can still move
                ' down. Both tests use the document's active section, and both are False when
                ' there is none.
                canDown = (section IsNot Nothing AndAlso selected.Index < section.DataElements.Count - 1) OrElse
                          (section IsNot Nothing AndAlso section.Index < doc.DocumentData.Sections.Count - 1)
            End If
        End If
        ButtonItemMoveUp.Enabled = canUp
        ButtonItemMoveDown.Enabled = canDown
    End Sub

    Friend Sub UpdateUndoButtons()
        Dim doc As UDocument = ActiveDocument()
        ButtonItemUndo.Enabled = doc IsNot Nothing AndAlso doc.UndoRedo.UndoStack.Count > 0
        ButtonItemRedo.Enabled = doc IsNot Nothing AndAlso doc.UndoRedo.RedoStack.Count > 0
        ' Undo and redo change the document, so Save is refreshed along with them.
        UpdateSaveButtons()
    End Sub
#End Region

#Region "File"
    Private Sub ButtonItemNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemNew.Click
        NewDocument()
    End Sub

    Private Sub ButtonItemOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.Click
        Using dialog As New OpenFileDialog
            ' Only files with the .vws extension are offered. The dialog starts in the configured
            ' documents folder.
            dialog.Filter = "Documents (*.vws)|*.vws"
            dialog.InitialDirectory = FileUtilities.AcquireDocumentsFolder()
            If dialog.ShowDialog(Me) = DialogResult.OK Then OpenDocument(dialog.FileName, False)
        End Using
    End Sub

    ''' <summary>
    ''' The drop-down of Open lists the recent documents; the one clicked opens.
    ''' </summary>
    Private Sub ButtonItemOpen_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.ExpandChange
        ' The list is rebuilt only when the drop-down opens. Clearing it first keeps earlier
        ' entries from piling up.
        If Not ButtonItemOpen.Expanded Then Return
        ItemContainerRecent.SubItems.Clear()
        For Each recent As RecentDocument In AppSettings.RecentDocuments
            Dim item As New ButtonItem With {.Text = recent.FileName, .Tooltip = recent.FilePath, .Tag = recent.FilePath}
            ' The Tag holds the full path. Choosing a recent document that is already open only
            ' shows the "already open" message.
            AddHandler item.Click, Sub(s, a) OpenDocument(CStr(CType(s, ButtonItem).Tag), False)
            ItemContainerRecent.SubItems.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' The drop-down of Templates lists the templates folder; the one clicked opens as a new document.
    ''' </summary>
    Private Sub ButtonItemTemplates_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemTemplates.ExpandChange
        If Not ButtonItemTemplates.Expanded Then Return
        ItemContainerTemplates.SubItems.Clear()
        Dim folder As String = FileUtilities.AcquireTemplatesFolder()
        ' An empty setting or a missing folder leaves the drop-down empty.
        If folder = String.Empty OrElse Not System.IO.Directory.Exists(folder) Then Return
        ' Every .vws file in the folder becomes an entry with a 48-pixel thumbnail, and opening
        ' one passes isTemplate True.
        For Each path As String In System.IO.Directory.GetFiles(folder, "*.vws")
            Dim item As New ButtonItem With {.Text = System.IO.Path.GetFileNameWithoutExtension(path), .Tag = path,
                                             .Image = ImageUtilities.GetThumbnailFromFile(path, 48)}
            AddHandler item.Click, Sub(s, a) OpenDocument(CStr(CType(s, ButtonItem).Tag), True)
            ItemContainerTemplates.SubItems.Add(item)
        Next
    End Sub

    Private Sub ButtonItemSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSave.Click
        Dim doc As UDocument = ActiveDocument()
        ' The tab caption is updated only when the save succeeds. The Save button is refreshed
        ' either way.
        If doc IsNot Nothing AndAlso doc.Save() Then UpdateTabText(doc)
        UpdateSaveButtons()
    End Sub

    Private Sub ButtonItemSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSaveAs.Click
        Dim doc As UDocument = ActiveDocument()
        ' A successful Save As can change the file path and title, so the tab's caption and
        ' tooltip are updated.
        If doc IsNot Nothing AndAlso doc.SaveAs() Then UpdateTabText(doc)
        UpdateSaveButtons()
    End Sub

    Private Sub ButtonItemSaveAsTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSaveAsTemplate.Click
        Dim doc As UDocument = ActiveDocument()
        ' Follows the same rule as Save As.
        If doc IsNot Nothing AndAlso doc.SaveAsTemplate() Then UpdateTabText(doc)
        UpdateSaveButtons()
    End Sub

    Private Sub ButtonItemClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemClose.Click
        CloseActiveDocument()
    End Sub

    Private Sub ButtonItemPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPrint.Click
        Dim doc As UDocument = ActiveDocument()
        ' Printing changes nothing in the document, so the buttons are not refreshed.
        If doc IsNot Nothing Then doc.Print()
    End Sub
#End Region

#Region "Edit"
    Private Sub ButtonItemUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemUndo.Click
        ' The ?. makes this a no-op with no document. All buttons are refreshed because undo can
        ' change sections, the selection and the redo stack.
        ActiveDocument()?.Undo()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemRedo.Click
        ' Redo works like undo in reverse.
        ActiveDocument()?.Redo()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCut.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        ' Whatever CutSelectedObject returns replaces the previous clipboard item. If it returns
        ' Nothing, paste becomes disabled.
        ClipboardItem = doc.CutSelectedObject()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCopy.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        ' Copying leaves the document unchanged, so only the edit buttons, including paste, need
        ' refreshing.
        ClipboardItem = doc.CopyActiveObject()
        UpdateEditButtons()
    End Sub

    Private Sub ButtonItemPasteBefore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPasteBefore.Click
        ' The clipboard item is not cleared, so the same item can be pasted again.
        ActiveDocument()?.PasteObject(ClipboardItem, PastePositionEnumeration.PasteBefore)
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemPasteAfter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemPasteAfter.Click
        ' The same as PasteBefore, except for the position.
        ActiveDocument()?.PasteObject(ClipboardItem, PastePositionEnumeration.PasteAfter)
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemDelete.Click
        ' Delete, like Undo, is a no-op with no document.
        ActiveDocument()?.DeleteObject()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemMoveUp.Click
        ' UpdateMoveButtons keeps these enabled only when a move is possible.
        ActiveDocument()?.MoveObjectUp()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemMoveDown.Click
        ' The same as MoveObjectUp, but downward.
        ActiveDocument()?.MoveObjectDown()
        UpdateAllButtons()
    End Sub
#End Region

#Region "Activities"
    ''' <summary>
    ''' One drop-down per catalogue category, listing its activities by name.
    ''' </summary>
    Private Sub LoadActivityMenus()
        For Each reference As SetReference In SetReferences.Items
            Dim category As ButtonItem
            ' The category must match one of the three strings exactly. Any other value, including
            ' a spelling or case difference, puts the activity under Miscellaneous.
            Select Case reference.ListCategory
                Case "Word Lists" : category = ButtonItemWordLists
                Case "Sentences" : category = ButtonItemSentences
                Case "Text" : category = ButtonItemText
                Case Else : category = ButtonItemMiscellaneous
            End Select
            ' The Tag holds the class name that ActivityItem_Click passes to AddActivity. The Text
            ' is only the name shown.
            Dim item As New ButtonItem With {.Text = reference.ListName, .Tag = reference.ClassName}
            AddHandler item.Click, AddressOf ActivityItem_Click
            category.SubItems.Add(item)
        Next
    End Sub

    Private Sub ActivityItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Cursor.Current = Cursors.WaitCursor
        ' The class name is read back from the clicked item's Tag.
        doc.AddActivity(CStr(CType(sender, ButtonItem).Tag))
        UpdateAllButtons()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub DesignItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemTitle.Click, ButtonItemTitleGroup.Click, ButtonItemTextBlock.Click, ButtonItemPicture.Click, ButtonItemDividerLine.Click, ButtonItemLineSpace.Click, ButtonItemAlphabet.Click, ButtonItemEpigraph.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Dim element As Element
        ' Each Case compares the sender against a button. Of the eight buttons this handler
        ' serves, ButtonItemEpigraph is the only one without its own case, so it reaches Case
        ' Else.
        Select Case True
            Case sender Is ButtonItemTitle : element = New DesignElements.TitleElement
            Case sender Is ButtonItemTitleGroup : element = New DesignElements.TitleGroupElement
            Case sender Is ButtonItemTextBlock : element = New DesignElements.TextElement
            Case sender Is ButtonItemPicture : element = New DesignElements.ImageElement
            Case sender Is ButtonItemDividerLine : element = New DesignElements.LineElement
            Case sender Is ButtonItemLineSpace : element = New DesignElements.LineSpaceElement
            Case sender Is ButtonItemAlphabet : element = New DesignElements.AlphabetElement
            Case Else : element = New DesignElements.EpigraphElement
        End Select
        Cursor.Current = Cursors.WaitCursor
        ' The new element goes to the active document. The wait cursor covers building and laying
        ' it out.
        doc.AddElement(element)
        UpdateAllButtons()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ButtonItemGenerate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemGenerate.Click
        ' Only the document's selected activity is generated. Generate All below handles every
        ' activity.
        ActiveDocument()?.GenerateActivity()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemGenerateAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemGenerateAll.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        ' Every activity gets new values, so the user must confirm first. Any answer but Yes
        ' leaves the document unchanged.
        If Utilities.ShowWarningMessageYesNo("New values will be generated for all activities in the document." & vbCrLf & vbCrLf & "Do you want to continue?") = DialogResult.Yes Then
            doc.GenerateActivities()
        End If
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemAnswerKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemAnswerKey.Click
        ' Shows the answer key only, so no buttons are refreshed.
        ActiveDocument()?.ShowKey()
    End Sub

    Private Sub ButtonItemSaveOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSaveOptions.Click
        ' Saves the item options only, so no buttons are refreshed.
        ActiveDocument()?.SaveItemOptions()
    End Sub
#End Region

#Region "Content"
    ''' <summary>The open documents but the given one, for "apply to all documents".</summary>
    Private Function OtherDocuments(ByVal doc As UDocument) As List(Of UDocument)
        Dim others As New List(Of UDocument)
        For Each tab As TabItem In TabControlDocuments.Tabs
            ' The match is by reference, so only the given document is left out, even if another
            ' tab has the same file open.
            If DocumentOf(tab) IsNot doc Then others.Add(DocumentOf(tab))
        Next
        Return others
    End Function

    Private Sub ButtonItemEditWordList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemEditWordList.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        ' The argument is True only when more than one tab is open. A Nothing result, or one
        ' without ApplyToAllDocuments, changes only the active document.
        Dim result As WordListFileInfoArg = doc.EditWordlists(TabControlDocuments.Tabs.Count > 1)
        If result IsNot Nothing AndAlso result.ApplyToAllDocuments Then
            For Each other As UDocument In OtherDocuments(doc)
                ' Every other open document gets the same word pool and file path for all its
                ' word-list activities.
                other.ApplyToAllWordListActivities(result.WordPool, result.FilePath)
            Next
        End If
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemEditSentences_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemEditSentences.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Dim result As SentencesFileInfoArg = doc.EditSentences(TabControlDocuments.Tabs.Count > 1)
        If result IsNot Nothing AndAlso result.ApplyToAllDocuments Then
            For Each other As UDocument In OtherDocuments(doc)
                ' Works like the word-list case, passing the sentence pool.
                other.ApplyToAllSentenceActivities(result.SentencePool, result.FilePath)
            Next
        End If
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemEditText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemEditText.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Dim result As TextFileInfoArg = doc.EditText(TabControlDocuments.Tabs.Count > 1)
        If result IsNot Nothing AndAlso result.ApplyToAllDocuments Then
            For Each other As UDocument In OtherDocuments(doc)
                ' Works like the word-list case, passing the RTF text.
                other.ApplyToAllTextActivities(result.RtfText, result.FilePath)
            Next
        End If
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemEditEpigraphs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemEditEpigraphs.Click
        ' Epigraph edits have no apply-to-all step and change only the active document.
        ActiveDocument()?.EditEpigraphs()
        UpdateAllButtons()
    End Sub
#End Region

#Region "Format"
    Private Sub ButtonItemHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemHeader.Click
        OpenHeaderFooterDialog(True)
    End Sub

    Private Sub ButtonItemFooter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemFooter.Click
        OpenHeaderFooterDialog(False)
    End Sub

    ''' <summary>
    ''' Edits the active document's header (or footer); on OK the pages are rebuilt with it.
    ''' </summary>
    Friend Sub OpenHeaderFooterDialog(ByVal isHeader As Boolean)
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Using dialog As New FormDocumentHeaderFooter
            If isHeader Then
                dialog.LoadHeaderProperties(doc.DocumentData.Properties.Header)
            Else
                dialog.LoadFooterProperties(doc.DocumentData.Properties.Footer)
            End If
            ' Returning from inside Using still disposes the dialog. On cancel nothing below runs,
            ' so the document stays unchanged.
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            ' Load Current Default Settings gives the dialog new properties objects.
            If isHeader Then
                ' The properties object is replaced, not edited in place, so the document's header
                ' is the one the dialog returned.
                doc.DocumentData.Properties.Header = dialog.HeaderProperties
            Else
                doc.DocumentData.Properties.Footer = dialog.FooterProperties
            End If
        End Using
        If isHeader Then
            ' The pages must be rebuilt from the new properties, or the old header would still
            ' show.
            doc.DocumentPages.ConstructHeader(doc.DocumentData.Properties.Header)
        Else
            doc.DocumentPages.ConstructFooter(doc.DocumentData.Properties.Footer)
        End If
        ' The document is marked changed, so Save is enabled by the refresh below.
        doc.IsChanged = True
        doc.RefreshNoElementsAndBuild()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemBackground_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemBackground.Click
        ' The document handles the background dialog itself.
        ActiveDocument()?.EditBackground()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemNumbering_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemNumbering.Click
        ' Likewise, the document handles the numbering dialog itself.
        ActiveDocument()?.EditNumbering()
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemFont.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Using dialog As New FormFontFormat
            ' On OK, the change is read from AppSettings after the dialog closes: which element
            ' kinds it reaches and the default font.
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        ' AcquireFormatChange turns the saved check boxes into the structure that lists which
        ' kinds of element get the new font.
        doc.ApplyGlobalFontChange(AcquireFormatChange(AppSettings.MyFontActivations), AppSettings.DefaultDocumentFont)
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemFontColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemFontColor.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Using dialog As New FormFontColorFormat
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        ' Works like the font change, but uses the colour check boxes and the default colour.
        doc.ApplyGlobalFontColorChange(AcquireFormatChange(AppSettings.MyColorActivations), AppSettings.DefaultDocumentColor)
        UpdateAllButtons()
    End Sub

    ''' <summary>
    ''' Which kinds of element a global format change reaches, as the dialog's check boxes left them.
    ''' </summary>
    Private Shared Function AcquireFormatChange(ByVal activations As DocumentActivations) As Structures.ApplyFormatChange
        ' Each flag is copied from the matching activation, so a kind of element that isn't ticked
        ' keeps its formatting.
        Dim change As New Structures.ApplyFormatChange
        change.Activities = activations.Activities
        change.Alphabet = activations.Alphabet
        change.AnswerBanks = activations.AnswerBanks
        change.Clues = activations.Clues
        change.Epigraphs = activations.Epigraphs
        change.Instructions = activations.Instructions
        change.Numbering = activations.Numbering
        change.TextBlocks = activations.TextBlocks
        change.TitleGroups = activations.TitleGroups
        change.Titles = activations.Titles
        change.WordBanks = activations.WordBanks
        Return change
    End Function

    Private Sub ButtonItemAnswerLines_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemAnswerLines.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Using dialog As New FormAnswerLines
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
        End Using
        ' All four answer-line defaults are read from AppSettings once the dialog returns OK.
        doc.ApplyAnswerLineChange(AppSettings.DefaultAnswerLineVisibility, AppSettings.DefaultAnswerLineColor, AppSettings.DefaultAnswerLineWidth, AppSettings.DefaultAnswerLineDashStyle)
        UpdateAllButtons()
    End Sub

    Private Sub ButtonItemKeyColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemKeyColor.Click
        Dim doc As UDocument = ActiveDocument()
        If doc Is Nothing Then Return
        Using dialog As New FormColorDialog
            ' The dialog starts with the document's current key colour. On OK the choice becomes
            ' the default and is applied to the document.
            dialog.MyColor = doc.DocumentData.Properties.MyKeyColor
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            AppSettings.DefaultKeyColor = dialog.MyColor
        End Using
        doc.ApplyGlobalKeyColorChange(AppSettings.DefaultKeyColor)
        UpdateAllButtons()
    End Sub
#End Region

#Region "Tools"
    Private Sub ButtonItemOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemOptions.Click
        Using dialog As New FormOptions
            ' The Options dialog is modal and is disposed when it closes. No buttons are refreshed
            ' afterwards.
            dialog.ShowDialog(Me)
        End Using
    End Sub

    Private Sub ButtonItemThesaurus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemThesaurus.Click
        Using dialog As New FormThesaurus
            ' The Thesaurus dialog is modal and is disposed when it closes.
            dialog.ShowDialog(Me)
        End Using
    End Sub

    Private Sub ButtonItemUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemUpdate.Click
        Using dialog As New FormUpdate
            ' The Update dialog is modal and is disposed when it closes.
            dialog.ShowDialog(Me)
        End Using
    End Sub
#End Region

#Region "Zoom"
    Private Sub SliderItemZoom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SliderItemZoom.ValueChanged
        ' The caption is updated before the block check, so it matches the slider even while zoom
        ' events are blocked.
        SliderItemZoom.Text = SliderItemZoom.Value & "%"
        If m_blockZoomEvents Then Return
        ' The value becomes the saved default zoom and is applied to the active document, if there
        ' is one.
        AppSettings.DocumentZoom = SliderItemZoom.Value
        ActiveDocument()?.ProcessDocumentZoom(SliderItemZoom.Value)
    End Sub

    Private Sub ButtonItemZoomWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemZoomWidth.Click
        Dim doc As UDocument = ActiveDocument()
        ' Only the slider is set here. The zoom itself is applied by SliderItemZoom_ValueChanged,
        ' which also stores it in AppSettings.
        If doc IsNot Nothing Then SliderItemZoom.Value = doc.CalculateDocumentZoom("width")
    End Sub

    Private Sub ButtonItemZoomPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemZoomPage.Click
        Dim doc As UDocument = ActiveDocument()
        ' The same as fit-to-width, except the zoom is worked out to fit the whole page.
        If doc IsNot Nothing Then SliderItemZoom.Value = doc.CalculateDocumentZoom("page")
    End Sub
#End Region

End Class
