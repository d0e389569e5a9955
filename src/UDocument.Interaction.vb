' Handles user interaction for the document control: loading the selected object into the property
' grid, undo and redo through UndoRedo snapshots, zoom, close checks, and the display context menu
' with its shortcut keys. Undo and Redo replace DocumentData with a snapshot clone, reload the
' grid for the active section or element, and then rebuild the document. Menu clicks and shortcut
' keys both end in ContextMenuStripDisplay_ItemClicked or the Paste handlers, which act through
' FormWorkspace and then refresh its buttons. Ctrl with the mouse wheel changes the shared zoom
' setting and pauses auto-scroll, and CaptureScrollPosition and TurnOnScroll keep the vertical
' scroll position across that.
Imports ZallaLor.VocabularyWF5.EventArgs
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.Items
Imports DevComponents.DotNetBar

Partial Public Class UDocument
    Inherits System.Windows.Forms.UserControl

#Region "Property Grids"

    ''' <summary>
    ''' Nothing clears the grid, sets the bar title back to "Options" and disables the option
    ''' controls. Any other object loads the grid and uses the object's Key as the bar title.
    ''' </summary>
    Public Sub LoadElementPropertyGrid(ByVal docObject As DocData.DocObject)
        If docObject Is Nothing Then
            ElementPropertyGrid.LoadProperties(Nothing)
            BarOptions.Text = "Options"
            CheckBoxItemSaveOptions.Enabled = False
            ButtonItemExpandAll.Enabled = False
            ButtonItemCollapseAll.Enabled = False
        Else
            ElementPropertyGrid.LoadProperties(docObject)
            BarOptions.Text = docObject.Key
            CheckBoxItemSaveOptions.Enabled = True
            ButtonItemExpandAll.Enabled = True
            ButtonItemCollapseAll.Enabled = True
        End If
    End Sub
#End Region

#Region "Undo Redo"
    Public Sub AddUndo()
        ' When undo is not blocked and a baseline exists, AddToStack clears redo, pushes the old
        ' baseline onto the undo stack, stores a clone of DocumentData as the new baseline and
        ' trims the stack to five entries. For example, a sixth push gives six entries, and index
        ' 0 is removed. Otherwise the baseline is only replaced, so a change made while blocked
        ' can't be undone on its own.
        If Not BlockUndoAdd And UndoRedo.CurrentDocData IsNot Nothing Then
            UndoRedo.AddToStack(DocumentData)
            FormWorkspace.UpdateUndoButtons()
        Else
            'if currentsource is nothing then we need to set the current 
            UndoRedo.SetCurrent(DocumentData)
        End If
    End Sub

    Public Sub Undo()
        ' UndoPull returns a clone, so later edits to DocumentData leave the stored snapshot
        ' unchanged.
        DocumentData = UndoRedo.UndoPull()
        ' The grid is reloaded for the active element if one exists, otherwise for the active
        ' section. It is left as it is when no section is active; BuildDocument then redraws from
        ' the restored data.
        Dim s As DocData.Section = AcquireActiveDataSection()
        If s IsNot Nothing Then
            Dim e As DocData.Element = s.AcquireActiveElement()
            If e IsNot Nothing Then
                LoadElementPropertyGrid(e)
            Else
                LoadElementPropertyGrid(s)
            End If
        End If
        BuildDocument()
    End Sub

    Public Sub Redo()
        ' RedoPull moves the current baseline onto the undo stack and returns a clone of the
        ' newest redo entry. After that, the same grid reload and rebuild as in Undo take place.
        DocumentData = UndoRedo.RedoPull()
        Dim s As DocData.Section = AcquireActiveDataSection()
        If s IsNot Nothing Then
            Dim e As DocData.Element = s.AcquireActiveElement()
            If e IsNot Nothing Then
                LoadElementPropertyGrid(e)
            Else
                LoadElementPropertyGrid(s)
            End If
        End If
        BuildDocument()
    End Sub
#End Region

#Region "Zoom"

    ''' <summary>
    ''' "width" fits the document width plus a 40-unit margin into the viewport, for example 800 /
    ''' (760 + 40) * 100 = 100. "page" uses whichever axis has the smaller ratio: for an 800x600
    ''' viewport and a 760x1000 document, 600/1000 is below 800/760, so 600 / 1040 * 100 rounds to
    ''' 58. Any other string returns 0.
    ''' </summary>
    Public Function CalculateDocumentZoom(ByVal zoomValue As String) As Integer
        Dim value As Integer
        Dim viewportWidth, viewportHeight, documentWidth, documentHeight As Integer
        Select Case zoomValue
            Case "width"
                viewportWidth = PanelDocumentViewDocumentBase.Width
                documentWidth = BoundsWidth
                value = CType(viewportWidth / (documentWidth + 40) * 100, Integer)
            Case "page"
                viewportWidth = PanelDocumentViewDocumentBase.Width
                viewportHeight = PanelDocumentViewDocumentBase.Height
                documentWidth = BoundsWidth
                documentHeight = BoundsHeight
                If (viewportWidth / documentWidth) < (viewportHeight / documentHeight) Then
                    value = CType(viewportWidth / (documentWidth + 40) * 100, Integer)
                Else
                    value = CType(viewportHeight / (documentHeight + 40) * 100, Integer)
                End If
        End Select
        Return value
    End Function

    Public Sub ProcessDocumentZoom(ByVal zoomValue As Integer)
        ' The new zoom is stored before the redraw, because DrawPageWithResize draws the current
        ' page at that zoom.
        Zoom = zoomValue
        DrawPageWithResize(CurrentPageIndex)
    End Sub

#End Region

#Region "Close"
    Public Function IsOkToClose() As DialogResult
        ' OK means the document may close: it has no changes, the user chose No, or the save
        ' succeeded. Cancel means the user cancelled or the save failed.
        If IsChanged Then
            Dim dr As DialogResult = Utilities.ShowQuestionMessageYesNoCancel(Me, "Do you want to save the changes to " & Title & ".")
            Select Case dr
                Case DialogResult.Yes
                    If Save() = False Then
                        Return DialogResult.Cancel
                    Else
                        Return DialogResult.OK
                    End If
                Case DialogResult.No
                    Return DialogResult.OK
                Case DialogResult.Cancel
                    Return DialogResult.Cancel
            End Select
            ' Reached only for a dialog result other than Yes, No or Cancel, and treated as
            ' Cancel.
            Return DialogResult.Cancel
        Else
            Return DialogResult.OK
        End If
    End Function

    Public Overloads Sub Close()
        ' Item options are saved before the handlers are detached. Removing these handlers stops
        ' the property grid from calling back into this control after it closes.
        If CheckBoxItemSaveOptions.Checked Then SaveItemOptions()
        RemoveHandler ElementPropertyGrid.OnDocumentRefresh, AddressOf OnDocumentRefresh
        RemoveHandler ElementPropertyGrid.OnChangePage, AddressOf OnChangePage
        RemoveHandler ElementPropertyGrid.OnExerciseSetGenerate, AddressOf OnExerciseSetGenerate
        RemoveHandler ElementPropertyGrid.OnExerciseSetUpdate, AddressOf OnExerciseSetUpdate
        RemoveHandler ElementPropertyGrid.OnExerciseSetUpdateSecondary, AddressOf OnExerciseSetUpdateSecondary
        RemoveHandler ElementPropertyGrid.OnEdit, AddressOf OnEdit
    End Sub
#End Region


#Region "Context Menu Strip Display"

    Private Sub ContextMenuStripDisplay_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStripDisplay.ItemClicked
        If e.ClickedItem Is PasteToolStripMenuItem Then Return ' a click on Paste opens its sub-menu
        ' The menu is hidden and a 50 ms pause runs before the command, so the command starts with
        ' the menu already closed.
        ContextMenuStripDisplay.Hide()
        Utilities.PauseForEvents(50)
        ' Commands are chosen by the item's Name string, so renaming a menu item makes its case
        ' stop matching without any error.
        Select Case e.ClickedItem.Name
            Case "GenerateActiveSetToolStripMenuItem"
                GenerateActivity()
            Case "GenerateAllSetsToolStripMenuItem"
                Dim dr As DialogResult = Utilities.ShowWarningMessageYesNo("New values will be generated for all activities in the document." & vbCrLf & vbCrLf & "Do you want to continue?")
                If dr = Windows.Forms.DialogResult.Yes Then GenerateActivities()
            Case "AnswerKeyToolStripMenuItem"
                ShowKey()
            Case "CutToolStripMenuItem"
                Cursor.Current = Cursors.WaitCursor
                ' Cut changes the document, so the undo buttons are refreshed as well. Copy below
                ' leaves them alone.
                FormWorkspace.ClipboardItem = CutSelectedObject()
                FormWorkspace.UpdateEditButtons()
                FormWorkspace.UpdateMoveButtons()
                FormWorkspace.UpdateUndoButtons()
                Cursor.Current = Cursors.Default
            Case "CopyToolStripMenuItem"
                Cursor.Current = Cursors.WaitCursor
                FormWorkspace.ClipboardItem = CopyActiveObject()
                FormWorkspace.UpdateEditButtons()
                FormWorkspace.UpdateMoveButtons()
                Cursor.Current = Cursors.Default
            Case "DeleteToolStripMenuItem"
                Cursor.Current = Cursors.WaitCursor
                DeleteObject()
                FormWorkspace.UpdateUndoButtons()
                FormWorkspace.UpdateEditButtons()
                FormWorkspace.UpdateMoveButtons()
                Cursor.Current = Cursors.Default
            Case "SaveToolStripMenuItem"
                ContextMenuStripDisplay.Hide()
                If Save() Then
                    FormWorkspace.TabControlDocuments.SelectedTab.Tooltip = FilePath
                    FormWorkspace.TabControlDocuments.SelectedTab.Text = Title
                End If
            Case "SaveAsToolStripMenuItem"
                ContextMenuStripDisplay.Hide()
                If SaveAs() Then
                    FormWorkspace.TabControlDocuments.SelectedTab.Tooltip = FilePath
                    FormWorkspace.TabControlDocuments.SelectedTab.Text = Title
                End If
            Case "SaveAsTemplateToolStripMenuItem"
                ' Unlike Save and Save As, this case does not hide the menu again; the tab's
                ' tooltip and title change only when the save succeeds.
                If SaveAsTemplate() Then
                    FormWorkspace.TabControlDocuments.SelectedTab.Tooltip = FilePath
                    FormWorkspace.TabControlDocuments.SelectedTab.Text = Title
                End If
            Case "PrintToolStripMenuItem"
                Print()
            Case "CloseToolStripMenuItem"
                FormWorkspace.CloseActiveDocument()
        End Select
    End Sub

    ''' <summary>
    ''' The two Paste handlers differ only in the paste position they pass. Both refresh the undo,
    ''' edit and move buttons afterwards, because a paste changes the document.
    ''' </summary>
    Private Sub PasteAfterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteAfterToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        ContextMenuStripDisplay.Hide()
        Utilities.PauseForEvents(50)
        PasteObject(FormWorkspace.ClipboardItem, Enumerations.PastePositionEnumeration.PasteAfter)
        FormWorkspace.UpdateUndoButtons()
        FormWorkspace.UpdateEditButtons()
        FormWorkspace.UpdateMoveButtons()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PasteBeforeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteBeforeToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        ContextMenuStripDisplay.Hide()
        Utilities.PauseForEvents(50)
        PasteObject(FormWorkspace.ClipboardItem, Enumerations.PastePositionEnumeration.PasteBefore)
        FormWorkspace.UpdateUndoButtons()
        FormWorkspace.UpdateEditButtons()
        FormWorkspace.UpdateMoveButtons()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The menu's keys act only while the page has the focus, as on Windows, and do once what a
    ''' click on their item does: Mono keeps only the Paste keys of this menu and raises no
    ''' ItemClicked for a key.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Key presses outside the document panel go straight to the base handler.
        If PanelDocumentViewDocumentBase.ContainsFocus Then
            ' States are refreshed first because the menu may never have been opened, and the
            ' Enabled checks below must match the document's current state.
            UpdateSaveButton()
            UpdateEditButtons()
            For Each item As ToolStripItem In ContextMenuStripDisplay.Items
                Dim menuItem As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
                ' Only an enabled item whose ShortcutKeys equal keyData exactly is matched. The
                ' first match runs its command and returns True, so the key goes no further.
                If menuItem IsNot Nothing AndAlso menuItem.Enabled AndAlso menuItem.ShortcutKeys = keyData Then
                    ContextMenuStripDisplay_ItemClicked(ContextMenuStripDisplay, New ToolStripItemClickedEventArgs(item))
                    Return True
                End If
            Next
            ' The Paste sub-items are not in ContextMenuStripDisplay.Items, so they are checked on
            ' their own, and only while their parent Paste item is enabled.
            If PasteToolStripMenuItem.Enabled Then
                If keyData = PasteAfterToolStripMenuItem.ShortcutKeys Then PasteAfterToolStripMenuItem_Click(PasteAfterToolStripMenuItem, System.EventArgs.Empty) : Return True
                If keyData = PasteBeforeToolStripMenuItem.ShortcutKeys Then PasteBeforeToolStripMenuItem_Click(PasteBeforeToolStripMenuItem, System.EventArgs.Empty) : Return True
            End If
        End If
        ' Keys that match no enabled item go on to normal processing.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub ContextMenuStripDisplay_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStripDisplay.VisibleChanged
        UpdateSaveButton()
        UpdateEditButtons()
        ' Mono offers the Paste keys to every control of the window, so the Paste items are on
        ' only while the menu shows, and go off once a click on one of them has run.
        If ContextMenuStripDisplay.Visible Then
            PasteToolStripMenuItem.DropDown.Enabled = True
        Else
            ' Disabling the items at once could turn them off before the click that hid the menu
            ' is handled. BeginInvoke queues the change behind that click.
            BeginInvoke(New MethodInvoker(Sub() PasteToolStripMenuItem.DropDown.Enabled = False))
        End If
    End Sub

    Private Sub UpdateSaveButton()
        SaveToolStripMenuItem.Enabled = IsChanged
    End Sub

    Private Sub UpdateEditButtons()
        ' Cut, Copy and Delete need only at least one section. Paste depends only on whether the
        ' workspace clipboard holds an item.
        If DocumentData.Sections.Count > 0 Then
            CutToolStripMenuItem.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            DeleteToolStripMenuItem.Enabled = True
        Else
            CutToolStripMenuItem.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            DeleteToolStripMenuItem.Enabled = False
        End If

        If FormWorkspace.ClipboardItem IsNot Nothing Then
            PasteToolStripMenuItem.Enabled = True
        Else
            PasteToolStripMenuItem.Enabled = False
        End If
    End Sub
#End Region

#Region "Panel Documents Click"
    Private Sub PanelDocumentViewDocumentBase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelDocumentViewDocumentBase.Click
        ' Giving the panel focus on click lets ProcessCmdKey's ContainsFocus check pass, so the
        ' menu's shortcut keys work on the page.
        PanelDocumentViewDocumentBase.Focus()
    End Sub
#End Region

#Region "Panel Documents MouseWheel"
    Private Sub PanelDocumentViewDocumentBase_MouseWheel(sender As Object, e As MouseEventArgs) Handles PanelDocumentViewDocumentBase.MouseWheel
        ' Without Ctrl the wheel does nothing here. Only the first zoom notch saves the vertical
        ' scroll position, turns AutoScroll off and sets ZoomIsOn; later notches find AutoScroll
        ' already off and keep the saved position.
        If FormWorkspace.CtrlIsDown Then
            If PanelDocumentViewDocumentBase.AutoScroll Then
                m_scrollPosition.Y = PanelDocumentViewDocumentBase.AutoScrollPosition.Y
                PanelDocumentViewDocumentBase.AutoScroll = False
                FormWorkspace.ZoomIsOn = True
            End If

            ' Math.Sign gives -1, 0 or 1, so any size of wheel delta counts as one notch, and a
            ' zero delta does nothing.
            Select Case Math.Sign(e.Delta)
                Case Is < 0 'Zoom out
                    ProcessMouseWheelZoom(1)
                Case Is > 0 'Zoom in
                    ProcessMouseWheelZoom(2)
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Each notch changes the shared zoom setting by 2 and moves the slider to match; for example,
    ''' 100 becomes 98 on a downward notch. Nothing changes while the control is loading, and a
    ''' direction other than 1 or 2 adds 0.
    ''' </summary>
    Private Sub ProcessMouseWheelZoom(ByVal zoomDirection As Int32)
        Dim newZoom As Int32
        Select Case zoomDirection
            Case 1 'Zoom out
                newZoom = -2
            Case 2 'Zoom in
                newZoom = 2
        End Select

        If m_isLoading = False Then
            FormWorkspace.AppSettings.DocumentZoom += newZoom
            FormWorkspace.SliderItemZoom.Value = FormWorkspace.AppSettings.DocumentZoom
        End If
    End Sub

#End Region

    Public Sub TurnOnScroll()
        PanelDocumentViewDocumentBase.AutoScroll = True
        ' AutoScrollPosition reads back as negative offsets but must be set with positive ones,
        ' hence Math.Abs. X comes from the current position, and Y comes from the value saved
        ' before zooming.
        PanelDocumentViewDocumentBase.AutoScrollPosition = New Point(Math.Abs(PanelDocumentViewDocumentBase.AutoScrollPosition.X), Math.Abs(m_scrollPosition.Y))
    End Sub

    Public Sub CaptureScrollPosition()
        ' The position is captured only while AutoScroll is on, so a value saved when zooming
        ' began is not overwritten during zoom.
        If PanelDocumentViewDocumentBase.AutoScroll Then m_scrollPosition.Y = PanelDocumentViewDocumentBase.AutoScrollPosition.Y
    End Sub

End Class
