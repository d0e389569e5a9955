' Provides a text-editing control shown as a drop-down through an IWindowsFormsEditorService, with
' OK and Cancel buttons and a context menu for undo, cut, copy, paste and select-all. The host
' must assign EditorService before either button is clicked, because both buttons close the
' drop-down through it. Cancel also sets Cancelled, so the caller can tell the two ways of closing
' apart. The menu items are enabled or disabled from the text box and clipboard state each time
' the menu opens.
Namespace Properties.Editors
Public Class EditorTextControl

    Private _cancelled As Boolean

    Public Property Cancelled() As Boolean
        Get
            Return _cancelled
        End Get
        Set(ByVal value As Boolean)
            _cancelled = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim menuFont As Font = System.Drawing.SystemFonts.MessageBoxFont
        ' New Font objects copy the system message-box font's name and style, so the control holds
        ' its own font instances; the text box keeps that face but at a fixed 9.75 point.
        Me.Font = New Font(menuFont.Name, menuFont.Size, menuFont.Style)
        TextBox1.Font = New Font(menuFont.Name, 9.75F, menuFont.Style)
    End Sub

    Private _editorService As System.Windows.Forms.Design.IWindowsFormsEditorService

    Friend Property EditorService() As System.Windows.Forms.Design.IWindowsFormsEditorService
        Get
            Return Me._editorService
        End Get
        Set(ByVal value As System.Windows.Forms.Design.IWindowsFormsEditorService)
            Me._editorService = value
        End Set
    End Property

    Private Sub TextBox1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.VisibleChanged
        ' Each time the text box is shown or hidden, the caret moves to the start with nothing
        ' selected.
        TextBox1.SelectionLength = 0
        TextBox1.SelectionStart = 0
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        EditorService.CloseDropDown()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Cancelled is set before the drop-down closes, so it is already true when the drop-down
        ' ends.
        Cancelled = True
        EditorService.CloseDropDown()
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        ' Undo runs only when the text box reports it can undo, and the items are then refreshed
        ' to the new state.
        If TextBox1.CanUndo Then TextBox1.Undo()
        UpdateEditButtons()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        TextBox1.Cut()
        UpdateEditButtons()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        TextBox1.Copy()
        UpdateEditButtons()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        TextBox1.Paste()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        ' Focus is taken first so that the selection is visible.
        TextBox1.Focus()
        TextBox1.SelectAll()
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        UpdateEditButtons()
    End Sub

    Private Sub UpdateEditButtons()
        ' Every item starts disabled and each one is re-enabled only by its own check, so none
        ' stays enabled from an earlier state.
        UndoToolStripMenuItem.Enabled = False
        CutToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False
        PasteToolStripMenuItem.Enabled = False

        If TextBox1.CanUndo Then
            UndoToolStripMenuItem.Enabled = True
        End If

        If TextBox1.SelectionLength <> 0 Then
            CutToolStripMenuItem.Enabled = True
            CopyToolStripMenuItem.Enabled = True
        End If

        ' Paste is enabled only when ClipboardWrapper.ContainsAnyText returns true.
        If ClipboardWrapper.ContainsAnyText() Then
            PasteToolStripMenuItem.Enabled = True
        End If
    End Sub
End Class
End Namespace
