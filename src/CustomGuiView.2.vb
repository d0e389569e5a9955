' Provides a Windows Forms spell-check dialog that the spell-check library drives through its
' IDialogView interface, mapping each interface member onto a control or onto the form itself. The
' caller first passes text to SetQuery. SetQuery stores two offsets, editableStart and
' editableEndFromEnd, which mark the word under review inside the larger sentence. The selection
' and key handlers read those offsets to keep caret, selection and deletions inside that word, and
' GetQueryCorrection cuts the edited word back out using the same offsets. Button, list, load and
' closing events reach the library only after RegisterEvents has attached the supplied handler,
' and UnregisterEvents detaches the same set.
Imports Keyoti.RapidSpell.DialogViews

''' <summary>
''' Use this class as a starting point for your own GUI. You can just copy and paste this code and alter it. You should remove
''' everything in this class to just start with a blank slate.
''' <b>REMEMBER: when you make your gui you have to think carefullty about its designing, so that changes to the gui
''' of this class do not break the class. Do not change the method declarations, if you do it will likely not work.  
''' </b><br />
''' </summary>
Public Partial Class CustomGuiView
    Inherits Form
    Implements Keyoti.RapidSpell.DialogViews.IDialogView


    ''' <summary>
    ''' Initializes a new CustomGuiView
    ''' </summary>    
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so it replaces any font set in the designer; a new Font
        ' is built from the system message-box font's name, size and style.
        Me.Font = New Font(System.Drawing.SystemFonts.MessageBoxFont.Name, System.Drawing.SystemFonts.MessageBoxFont.Size, System.Drawing.SystemFonts.MessageBoxFont.Style)
    End Sub

    Public Property QueryTextBoxMultiline() As Boolean Implements IDialogView.QueryTextBoxMultiline
        Get
            Return queryWordPane.Multiline
        End Get
        Set(ByVal Value As Boolean)
            queryWordPane.Multiline = Value
        End Set
    End Property

    ''' <summary>
    ''' Marshals the delegate to the form's UI thread and waits for it to finish. When the window
    ''' handle does not exist yet, or no longer exists, the delegate is silently skipped instead of
    ''' raising an exception.
    ''' </summary>
    Public Sub UIThreadInvoke(ByVal d As [Delegate]) Implements IDialogView.UIThreadInvoke
        If IsHandleCreated Then
            Invoke(d)
        End If
    End Sub

    ''' <summary>
    ''' Same as the parameterless overload, but passes the argument array through to the delegate.
    ''' </summary>
    Public Sub UIThreadInvoke(ByVal d As [Delegate], ByVal parameters() As Object) Implements IDialogView.UIThreadInvoke
        If IsHandleCreated Then
            Invoke(d, parameters)
        End If
    End Sub

    ''' <summary>
    ''' Shadows Form.Location only so the interface member can be implemented; it reads and writes
    ''' the form's own position unchanged.
    ''' </summary>
    Public Shadows Property Location() As System.Drawing.Point Implements IDialogView.Location
        Get
            Return MyBase.Location
        End Get
        Set(ByVal Value As System.Drawing.Point)
            MyBase.Location = Value
        End Set
    End Property

    Public Overloads Sub Close() Implements IDialogView.Close
        MyBase.Close()
    End Sub

    Public Overloads Sub Dispose() Implements IDialogView.Dispose
        MyBase.Dispose()
    End Sub

    Public Overloads ReadOnly Property IsDisposed() As Boolean Implements IDialogView.IsDisposed
        Get
            Return MyBase.IsDisposed
        End Get
    End Property

    Public Overloads Sub Show() Implements IDialogView.Show
        MyBase.Show()
    End Sub

    Public Overloads Property Visible() As Boolean Implements IDialogView.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' An owner that is not an IWin32Window becomes Nothing through TryCast, so the dialog is then
    ''' shown without an explicit owner.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As Object) As System.Windows.Forms.DialogResult Implements IDialogView.ShowDialog
        Return MyBase.ShowDialog(TryCast(owner, IWin32Window))
    End Function

    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult Implements IDialogView.ShowDialog
        Return MyBase.ShowDialog()
    End Function


    Public Function ShowMessageBox(ByVal message As String, ByVal title As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon) As System.Windows.Forms.DialogResult Implements IDialogView.ShowMessageBox
        Return DialogResult.None
    End Function

    'UndoButtonEnabled
    Public Property UndoButtonEnabled() As Boolean Implements IDialogView.UndoButtonEnabled
        Get
            Return undoButton.Enabled
        End Get

        Set(ByVal Value As Boolean)
            undoButton.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' The query component in normal spell checking GUI 
    ''' </summary>
    ''' <param name="beforeSentence">the part of the query before the bit that needs to corrected</param>
    ''' <param name="word">the part of the query that needs to corrected</param>
    ''' <param name="afterSentence">the part of the query after the bit that needs to corrected</param>    
    Friend Sub SetQuery(ByVal beforeSentence As String, ByVal word As String, ByVal afterSentence As String)
        If beforeSentence Is Nothing Then
            Throw New ArgumentNullException("beforeSentence")
        End If
        If word Is Nothing Then
            Throw New ArgumentNullException("word")
        End If
        If afterSentence Is Nothing Then
            Throw New ArgumentNullException("afterSentence")
        End If
        ' Counted from the end rather than as an absolute index, so the offset stays valid when
        ' the user makes the word longer or shorter.
        editableStart = beforeSentence.Length
        editableEndFromEnd = afterSentence.Length
        queryWordPane.Text = beforeSentence + word + afterSentence
        queryWordPane.Select(editableStart, word.Length)
        queryWordPane.SelectionColor = HighlightFontColor
        queryWordPane.SelectionFont = New Font(queryWordPane.SelectionFont, HighlightFontStyle)
        ' Collapses the selection so the word is not replaced by the first keystroke. The caret
        ' keeps the highlight formatting, so new typing also appears highlighted.
        queryWordPane.Select(editableStart, 0)
        queryWordPane.ScrollToCaret()
    End Sub
    Private Sub IDialogView_SetQuery(ByVal beforeSentence As String, ByVal word As String, ByVal afterSentence As String) Implements IDialogView.SetQuery
        Me.SetQuery(beforeSentence, word, afterSentence)
    End Sub

    ''' <summary>
    ''' Alters the query with the chosen spell correction
    ''' 
    ''' </summary>    
    ''' <returns>a string that is the text typed into the query box with the correction (if there was one).
    ''' This should replace the word under consideration when spell checking.</returns>    
    Public Function GetQueryCorrection() As String Implements IDialogView.GetQueryCorrection
        ' Takes everything between the two stored offsets. Example: after "The quik fox" is edited
        ' to "The quick fox", the length is 13, so Substring(4, 13 - 4 - 4) returns "quick".
        ' SetQuery must have run first, and the text outside the word must not have changed since
        ' then.
        Return queryWordPane.Text.Substring(editableStart, queryWordPane.TextLength - editableEndFromEnd - editableStart)
    End Function
    'HighlightFontColor
    Public Property HighlightFontColor() As Color Implements IDialogView.HighlightFontColor
        Get
            Return _HighlightFontColor
        End Get
        Set(ByVal Value As Color)
            _HighlightFontColor = Value
        End Set
    End Property

    Private _HighlightFontStyle As FontStyle = System.Drawing.FontStyle.Bold
    'HighlightFontStyle
    Public Property HighlightFontStyle() As FontStyle Implements IDialogView.HighlightFontStyle
        Get
            Return _HighlightFontStyle
        End Get
        Set(ByVal Value As FontStyle)
            _HighlightFontStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Clamps the caret and selection into the editable range, which runs from editableStart to
    ''' TextLength minus editableEndFromEnd. Example with "The quik fox" (length 12, both offsets
    ''' 4): a caret at 1 moves to 4. A caret at 10 moves to 8, because 12 - 10 is less than 4. A
    ''' selection from 6 of length 5 ends at 11, so it is shrunk to length 12 - 4 - 6 = 2. The
    ''' adjusted values already pass all three checks, so a repeated call makes no further change.
    ''' </summary>
    Private Sub queryWordPane_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles queryWordPane.SelectionChanged
        'move start
        If queryWordPane.SelectionStart < editableStart Then
            queryWordPane.SelectionStart = editableStart
        End If
        'move end
        If queryWordPane.TextLength - queryWordPane.SelectionStart < editableEndFromEnd Then
            queryWordPane.SelectionStart = queryWordPane.TextLength - editableEndFromEnd
        End If
        'shrink selection
        If queryWordPane.TextLength - (queryWordPane.SelectionStart + queryWordPane.SelectionLength) < editableEndFromEnd Then
            queryWordPane.SelectionLength = queryWordPane.TextLength - editableEndFromEnd - queryWordPane.SelectionStart
        End If

        ' Reapplies the highlight colour and style to the current selection or caret. Text typed
        ' anywhere inside the word therefore keeps the highlighted look.
        queryWordPane.SelectionColor = HighlightFontColor
        ' The font is replaced only when the style differs, so a new Font object is not created on
        ' every selection change.
        If queryWordPane.SelectionFont.Style <> HighlightFontStyle Then
            queryWordPane.SelectionFont = New Font(queryWordPane.SelectionFont, HighlightFontStyle)
        End If

    End Sub

    ''' <summary>
    ''' Blocks keys that would delete across the boundary of the editable word, since
    ''' SelectionChanged only moves the caret and cannot undo a deletion. Backspace is blocked at
    ''' the start of the word and Delete at its end.
    ''' </summary>
    Private Sub queryWordPane_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles queryWordPane.KeyDown
        If e.KeyCode = Keys.Back AndAlso queryWordPane.SelectionStart = editableStart Then
            e.SuppressKeyPress = True
        End If
        If e.KeyCode = Keys.Delete AndAlso queryWordPane.TextLength - queryWordPane.SelectionStart = editableEndFromEnd Then
            e.SuppressKeyPress = True
        End If
        ' Enter is always swallowed, so no line break can enter the text that GetQueryCorrection
        ' returns.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Gets or sets the text in the notInDictionaryLabel
    ''' </summary>
    Public Property NotInDictionaryLabelText() As String Implements IDialogView.NotInDictionaryLabelText
        Get
            Return Me.notInDictionaryLabel.Text
        End Get

        Set(ByVal Value As String)
            Me.notInDictionaryLabel.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Deselects the currently selected element in the SuggestionsList
    ''' </summary>
    Public Sub SuggestionsListDeselect() Implements IDialogView.SuggestionsListDeselect
        ' An index of -1 leaves the list with no selected item.
        suggestionsList.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Gets or sets whether the suggestionsList is enabled
    ''' </summary>
    Public Property SuggestionsListEnabled() As Boolean Implements IDialogView.SuggestionsListEnabled
        Get
            Return suggestionsList.Enabled
        End Get

        Set(ByVal Value As Boolean)
            suggestionsList.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether the suggestionsLabel is enabled
    ''' </summary>
    Public Property SuggestionsLabelEnabled() As Boolean Implements IDialogView.SuggestionsLabelEnabled
        Get
            Return Me.suggestionsLabel.Enabled
        End Get

        Set(ByVal Value As Boolean)
            suggestionsLabel.Enabled = Value
        End Set
    End Property

    Public Property IgnoreButtonText() As String Implements IDialogView.IgnoreButtonText
        Get
            Return ignoreButton.Text
        End Get

        Set(ByVal Value As String)
            Me.ignoreButton.Text = Value
        End Set
    End Property

    'ignoreAllButton
    Public Property IgnoreAllButtonText() As String Implements IDialogView.IgnoreAllButtonText
        Get
            Return Me.ignoreAllButton.Text
        End Get

        Set(ByVal Value As String)
            ignoreAllButton.Text = Value
        End Set
    End Property

    'addButton
    Public Property AddButtonText() As String Implements IDialogView.AddButtonText
        Get
            Return Me.addButton.Text
        End Get

        Set(ByVal Value As String)
            addButton.Text = Value
        End Set
    End Property

    'ChangeButtonText
    Public Property ChangeButtonText() As String Implements IDialogView.ChangeButtonText
        Get
            Return Me.changeButton.Text
        End Get

        Set(ByVal Value As String)
            Me.changeButton.Text = Value
        End Set
    End Property

    'ChangeAllButtonText
    Public Property ChangeAllButtonText() As String Implements IDialogView.ChangeAllButtonText
        Get
            Return Me.changeAllButton.Text
        End Get

        Set(ByVal Value As String)
            Me.changeAllButton.Text = Value
        End Set
    End Property

    'CancelButtonText
    Public Property CancelButtonText() As String Implements IDialogView.CancelButtonText
        Get
            Return Me.cancelCheckButton.Text
        End Get

        Set(ByVal Value As String)
            Me.cancelCheckButton.Text = Value
        End Set
    End Property

    'SuggestionFinderCheckBoxText
    Public Property SuggestionFinderCheckBoxText() As String Implements IDialogView.SuggestionFinderCheckBoxText
        Get
            Return String.Empty
        End Get

        Set(ByVal Value As String)
        End Set
    End Property

    'IgnoreAllButtonEnabled
    Public Property IgnoreAllButtonEnabled() As Boolean Implements IDialogView.IgnoreAllButtonEnabled
        Get
            Return Me.ignoreAllButton.Enabled
        End Get

        Set(ByVal Value As Boolean)
            Me.ignoreAllButton.Enabled = Value
        End Set
    End Property

    'ChangeAllButtonEnabled
    Public Property ChangeAllButtonEnabled() As Boolean Implements IDialogView.ChangeAllButtonEnabled
        Get
            Return Me.changeAllButton.Enabled
        End Get

        Set(ByVal Value As Boolean)
            Me.changeAllButton.Enabled = Value
        End Set
    End Property

    'AddButtonEnabled
    Public Property AddButtonEnabled() As Boolean Implements IDialogView.AddButtonEnabled
        Get
            Return Me.addButton.Enabled
        End Get

        Set(ByVal Value As Boolean)
            Me.addButton.Enabled = Value
        End Set
    End Property

    'IgnoreButtonEnabled
    Public Property IgnoreButtonEnabled() As Boolean Implements IDialogView.IgnoreButtonEnabled
        Get
            Return Me.ignoreButton.Enabled
        End Get

        Set(ByVal Value As Boolean)
            Me.ignoreButton.Enabled = Value
        End Set
    End Property

    'ChangeButtonEnabled
    Public Property ChangeButtonEnabled() As Boolean Implements IDialogView.ChangeButtonEnabled
        Get
            Return Me.changeButton.Enabled
        End Get

        Set(ByVal Value As Boolean)
            Me.changeButton.Enabled = Value
        End Set
    End Property

    'SuggestionFinderCheckBoxEnabled
    Public Property SuggestionFinderCheckBoxEnabled() As Boolean Implements IDialogView.SuggestionFinderCheckBoxEnabled
        Get
            Return False
        End Get

        Set(ByVal Value As Boolean)
        End Set
    End Property

    'AddButtonVisible
    Public Property AddButtonVisible() As Boolean Implements IDialogView.AddButtonVisible
        Get
            Return Me.addButton.Visible
        End Get

        Set(ByVal Value As Boolean)
            Me.addButton.Visible = Value
        End Set
    End Property

    'IgnoreButtonSelect
    Public Sub IgnoreButtonSelect() Implements IDialogView.IgnoreButtonSelect
        ' Moves keyboard focus to the Ignore button.
        ignoreButton.[Select]()
    End Sub

    'SuggestionsListClear
    Public Sub SuggestionsListClear() Implements IDialogView.SuggestionsListClear
        ' Unbinding the data source empties the list. SuggestionsListItems then returns Nothing
        ' until a new source is assigned.
        suggestionsList.DataSource = Nothing
    End Sub

    'SuggestionsListSelectedItem
    Public ReadOnly Property SuggestionsListSelectedItem() As String Implements IDialogView.SuggestionsListSelectedItem
        Get
            ' Returns Nothing when no item is selected or the selected item is not a String.
            Return TryCast(suggestionsList.SelectedItem, String)
        End Get
    End Property

    'SuggestionsListItems
    Public Property SuggestionsListItems() As Object Implements IDialogView.SuggestionsListItems
        Get
            ' Returns the same object that was last assigned. The list displays whatever
            ' collection it is bound to.
            Return suggestionsList.DataSource
        End Get

        Set(ByVal Value As Object)
            suggestionsList.DataSource = Value
        End Set
    End Property

    'SuggestionsLabelText
    Public Property SuggestionsLabelText() As String Implements IDialogView.SuggestionsLabelText
        Get
            Return Me.suggestionsLabel.Text
        End Get

        Set(ByVal Value As String)
            Me.suggestionsLabel.Text = Value
        End Set
    End Property

    'SuggestionFinderCheckBoxChecked
    Public Property SuggestionFinderCheckBoxChecked() As Boolean Implements IDialogView.SuggestionFinderCheckBoxChecked
        Get
            Return False
        End Get

        Set(ByVal Value As Boolean)
        End Set
    End Property

    'Title
    Public Property Title() As String Implements IDialogView.Title
        Get
            ' The dialog title is the form's caption text.
            Return Me.Text
        End Get

        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

    'ShowOptionsButton
    Public Property ShowOptionsButton() As Boolean Implements IDialogView.ShowOptionsButton
        Get
            ' The two Show properties control visibility, while the Text properties set captions.
            ' Enabling the undo button is separate, through UndoButtonEnabled.
            Return Me.optionsButton.Visible
        End Get

        Set(ByVal Value As Boolean)
            Me.optionsButton.Visible = Value
        End Set
    End Property

    'ShowUndoButton
    Public Property ShowUndoButton() As Boolean Implements IDialogView.ShowUndoButton
        Get
            Return Me.undoButton.Visible
        End Get

        Set(ByVal Value As Boolean)
            Me.undoButton.Visible = Value
        End Set
    End Property

    'OptionsButtonText
    Public Property OptionsButtonText() As String Implements IDialogView.OptionsButtonText
        Get
            Return Me.optionsButton.Text
        End Get

        Set(ByVal Value As String)
            Me.optionsButton.Text = Value
        End Set
    End Property

    'UndoButtonText
    Public Property UndoButtonText() As String Implements IDialogView.UndoButtonText
        Get
            Return Me.undoButton.Text
        End Get

        Set(ByVal Value As String)
            Me.undoButton.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Routes every user-facing event to the matching method on the supplied handler, including the
    ''' Load and Closing events of the form itself. The handler must be registered before the form
    ''' loads, or the handler's Load method will not run. Calling this twice with the same handler
    ''' attaches each method twice, so every event would then fire it twice.
    ''' </summary>
    Public Sub RegisterEvents(ByVal handler As Keyoti.RapidSpell.DialogViews.IDialogViewEventHandler) Implements Keyoti.RapidSpell.DialogViews.IDialogView.RegisterEvents
        AddHandler Me.queryWordPane.Enter, New System.EventHandler(AddressOf handler.DialogView_QueryTextBoxEnter)
        AddHandler Me.Load, New System.EventHandler(AddressOf handler.DialogView_Load)
        AddHandler Me.ignoreButton.Click, New System.EventHandler(AddressOf handler.DialogView_IgnoreButtonClick)
        AddHandler Me.ignoreAllButton.Click, New System.EventHandler(AddressOf handler.DialogView_IgnoreAllButtonClick)
        AddHandler Me.addButton.Click, New System.EventHandler(AddressOf handler.DialogView_AddButtonClick)
        AddHandler Me.changeButton.Click, New System.EventHandler(AddressOf handler.DialogView_ChangeButtonClick)
        AddHandler Me.changeAllButton.Click, New System.EventHandler(AddressOf handler.DialogView_ChangeAllButtonClick)
        AddHandler Me.cancelCheckButton.Click, New System.EventHandler(AddressOf handler.DialogView_CancelButtonClick)
        AddHandler Me.queryWordPane.TextChanged, New System.EventHandler(AddressOf handler.DialogView_QueryTextBoxTextChanged)
        AddHandler Me.suggestionsList.DoubleClick, New System.EventHandler(AddressOf handler.DialogView_SuggestionsListDoubleClick)
        AddHandler Me.Closing, New System.ComponentModel.CancelEventHandler(AddressOf handler.DialogView_Closing)
        AddHandler Me.optionsButton.Click, New System.EventHandler(AddressOf handler.DialogView_OptionsButtonClick)
        AddHandler Me.undoButton.Click, New System.EventHandler(AddressOf handler.DialogView_UndoButtonClick)
    End Sub

    ''' <summary>
    ''' Removes exactly the set attached by RegisterEvents. A newly built delegate still matches the
    ''' attached one because delegates compare equal by target and method, so this list must stay in
    ''' step with RegisterEvents.
    ''' </summary>
    Public Sub UnregisterEvents(ByVal handler As Keyoti.RapidSpell.DialogViews.IDialogViewEventHandler) Implements Keyoti.RapidSpell.DialogViews.IDialogView.UnregisterEvents
        RemoveHandler Me.queryWordPane.Enter, New System.EventHandler(AddressOf handler.DialogView_QueryTextBoxEnter)
        RemoveHandler Me.Load, New System.EventHandler(AddressOf handler.DialogView_Load)
        RemoveHandler Me.ignoreButton.Click, New System.EventHandler(AddressOf handler.DialogView_IgnoreButtonClick)
        RemoveHandler Me.ignoreAllButton.Click, New System.EventHandler(AddressOf handler.DialogView_IgnoreAllButtonClick)
        RemoveHandler Me.addButton.Click, New System.EventHandler(AddressOf handler.DialogView_AddButtonClick)
        RemoveHandler Me.changeButton.Click, New System.EventHandler(AddressOf handler.DialogView_ChangeButtonClick)
        RemoveHandler Me.changeAllButton.Click, New System.EventHandler(AddressOf handler.DialogView_ChangeAllButtonClick)
        RemoveHandler Me.cancelCheckButton.Click, New System.EventHandler(AddressOf handler.DialogView_CancelButtonClick)
        RemoveHandler Me.queryWordPane.TextChanged, New System.EventHandler(AddressOf handler.DialogView_QueryTextBoxTextChanged)
        RemoveHandler Me.suggestionsList.DoubleClick, New System.EventHandler(AddressOf handler.DialogView_SuggestionsListDoubleClick)
        RemoveHandler Me.Closing, New System.ComponentModel.CancelEventHandler(AddressOf handler.DialogView_Closing)
        RemoveHandler Me.optionsButton.Click, New System.EventHandler(AddressOf handler.DialogView_OptionsButtonClick)
        RemoveHandler Me.undoButton.Click, New System.EventHandler(AddressOf handler.DialogView_UndoButtonClick)
    End Sub

    ''' <summary>
    ''' Setting Cancel stops the form's default handling of the title-bar help button, which would
    ''' otherwise enter context-help mode. The help file opens directly at the spell-checker topic
    ''' instead.
    ''' </summary>
    Private Sub CustomGuiView_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        e.Cancel = True
        ' The startup path and the help file name are joined with no separator added, so the file
        ' name must supply its own leading separator.
        Help.ShowHelp(Me, Application.StartupPath & My.Forms.FormWorkspace.HelpFile, "SpellChecker.htm")
    End Sub

    ''' <summary>
    ''' Handles F1 and other help requests by opening the same help topic as the title-bar help
    ''' button.
    ''' </summary>
    Private Sub CustomGuiView_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & My.Forms.FormWorkspace.HelpFile, "SpellChecker.htm")
    End Sub
End Class
