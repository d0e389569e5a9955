''' <summary>
''' Implements RapidSpell's IDialogView as a Windows Forms spell-check dialog, so a presenter
''' outside this form drives it only through the interface. The presenter pushes text and state in
''' through the properties, and SetQuery shows the sentence with the flagged word. It wires itself
''' to the control events with RegisterEvents and later removes them with UnregisterEvents, passing
''' the same handler. SetQuery records the lengths of the text before and after the word in
''' editableStart and editableEndFromEnd. The SelectionChanged and KeyDown handlers then use those
''' two values to keep the caret and edits inside the word, and GetQueryCorrection reads back only
''' that span. Members the interface requires but this form doesn't use return fixed values and
''' ignore their setters.
''' </summary>
Public Class CustomGuiView
    Implements Keyoti.RapidSpell.DialogViews.IDialogView

    Public Sub New()
        Me.InitializeComponent()
        'Bug fix for font on some machines:
        Dim defaultFont As Font = System.Drawing.SystemFonts.MessageBoxFont()
        ' Builds a new Font from the system message box font's name, size and style and gives it
        ' to the form, so child controls that inherit the form's font pick it up.
        Me.Font = New Font(defaultFont.Name, defaultFont.Size, defaultFont.Style)
    End Sub

    Property QueryTextBoxMultiline() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.QueryTextBoxMultiline
        Get
            ' Passes straight through to the query pane's Multiline flag; SetQuery and the
            ' clamping handlers work on character offsets either way.
            Return Me.queryWordPane.Multiline
        End Get
        Set(ByVal value As Boolean)
            Me.queryWordPane.Multiline = value
        End Set
    End Property
    Sub UIThreadInvoke(ByVal d As [Delegate]) Implements Keyoti.RapidSpell.DialogViews.IDialogView.UIThreadInvoke
        ' Invoke needs a window handle, so before the handle exists or after it is destroyed the
        ' delegate is dropped silently rather than run or queued. When it does run, Invoke blocks
        ' the caller until the UI thread has finished it.
        If Me.IsHandleCreated Then
            Me.Invoke(d)
        End If
    End Sub
    Sub UIThreadInvoke(ByVal d As [Delegate], ByVal parameters() As [Object]) Implements Keyoti.RapidSpell.DialogViews.IDialogView.UIThreadInvoke
        ' Same handle guard as the single-argument overload; the parameters array is passed to the
        ' delegate in order.
        If Me.IsHandleCreated Then
            Me.Invoke(d, parameters)
        End If
    End Sub
    Shadows Property Location() As Point Implements Keyoti.RapidSpell.DialogViews.IDialogView.Location
        Get
            ' Shadows re-exposes the base Form member under the interface's name; each of these
            ' wrappers only forwards to MyBase.
            Return MyBase.Location
        End Get
        Set(ByVal value As Point)
            MyBase.Location = value
        End Set
    End Property
    Shadows Sub Close() Implements Keyoti.RapidSpell.DialogViews.IDialogView.Close
        MyBase.Close()
    End Sub
    Overloads Sub Dispose() Implements Keyoti.RapidSpell.DialogViews.IDialogView.Dispose
        MyBase.Dispose()
    End Sub
    Shadows ReadOnly Property IsDisposed() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.IsDisposed
        Get
            Return MyBase.IsDisposed
        End Get
    End Property
    Shadows Sub Show() Implements Keyoti.RapidSpell.DialogViews.IDialogView.Show
        MyBase.Show()
    End Sub
    Shadows Property Visible() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property
    Overloads Function ShowDialog(ByVal owner As Object) As System.Windows.Forms.DialogResult Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowDialog
        ' TryCast turns an owner that isn't an IWin32Window into Nothing instead of raising a cast
        ' error, so the dialog then opens as if no owner was given.
        Return MyBase.ShowDialog(TryCast(owner, Windows.Forms.IWin32Window))
    End Function
    Overloads Function ShowDialog() As System.Windows.Forms.DialogResult Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowDialog
        Return MyBase.ShowDialog()
    End Function
    Overloads Function Focus() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.Focus
        Return MyBase.Focus()
    End Function
    Overloads Function ShowMessageBox(ByVal message As String, ByVal title As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon) As System.Windows.Forms.DialogResult Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowMessageBox
        ' Shows nothing and returns DialogResult.None for every call, whatever message, buttons or
        ' icon are passed.
        Return Windows.Forms.DialogResult.None
    End Function
    '
    ' Buttons on dialog
    '
    Property UndoButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.UndoButtonEnabled
        Get
            Return undoButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            undoButton.Enabled = value
        End Set
    End Property

    'Set and Get query text functions are so that 
    'unchanged text is protected from user editing.
    Dim editableStart As Integer, editableEndFromEnd As Integer
    ''' <summary>
    ''' Nulls are rejected up front because the lengths of all three parts are read below. An empty
    ''' string before or after is allowed and simply makes that locked region zero-length.
    ''' </summary>
    Friend Sub SetQuery(ByVal beforeSentence As String, ByVal word As String, ByVal afterSentence As String) Implements Keyoti.RapidSpell.DialogViews.IDialogView.SetQuery
        If beforeSentence Is Nothing Then
            Throw New ArgumentNullException("beforeSentence")
        End If
        If word Is Nothing Then
            Throw New ArgumentNullException("word")
        End If
        If afterSentence Is Nothing Then
            Throw New ArgumentNullException("afterSentence")
        End If
        ' The end boundary is stored as a distance from the end of the text, not as an absolute
        ' index, so it stays correct when typing changes the word's length.
        editableStart = beforeSentence.Length
        editableEndFromEnd = afterSentence.Length
        ' Example: before "The ", word "kat", after " sat." gives editableStart 4,
        ' editableEndFromEnd 5 and pane text "The kat sat." with 12 characters.
        queryWordPane.Text = String.Concat(beforeSentence, word, afterSentence)
        'Select word and highlight word
        queryWordPane.Select(editableStart, word.Length)
        ' Colour and style are applied to the selected word only; the selection is then collapsed
        ' to the word's start so the user isn't typing over a highlighted selection.
        queryWordPane.SelectionColor = Me.HighlightFontColor
        queryWordPane.SelectionFont = New Font(queryWordPane.SelectionFont, Me.HighlightFontStyle)
        'Clear selection
        queryWordPane.[Select](editableStart, 0)
        ' Scrolls the pane so the caret, now at the start of the word, is in view when the
        ' sentence is longer than the pane.
        queryWordPane.ScrollToCaret()
    End Sub
    Function GetQueryCorrection() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.GetQueryCorrection
        ' Cuts out the editable middle by length. For "The kat sat.", 12-5-4 gives 3, so the
        ' result is "kat". If the word was edited to "cats" the text has 13 characters, 13-5-4
        ' gives 4, and the result is "cats".
        Return queryWordPane.Text.Substring(editableStart, queryWordPane.TextLength - editableEndFromEnd - editableStart)
    End Function

    ''' <summary>
    ''' Default highlight colour; SetQuery and the SelectionChanged handler both read it through the
    ''' property, so a new value only shows on the next query or selection change.
    ''' </summary>
    Private _HighlightFontColor As Color = Color.Red
    Property HighlightFontColor() As Color Implements Keyoti.RapidSpell.DialogViews.IDialogView.HighlightFontColor
        Get
            Return _HighlightFontColor
        End Get
        Set(ByVal value As Color)
            _HighlightFontColor = value
        End Set
    End Property


    ''' <summary>
    ''' Default highlight style, combined with the current selection font to make a new Font
    ''' wherever the word is highlighted.
    ''' </summary>
    Private _HighlightFontStyle As FontStyle = FontStyle.Bold
    Property HighlightFontStyle() As FontStyle Implements Keyoti.RapidSpell.DialogViews.IDialogView.HighlightFontStyle
        Get
            Return _HighlightFontStyle
        End Get
        Set(ByVal value As FontStyle)
            _HighlightFontStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Clamps the caret and selection into the editable word after every move. With 12 characters,
    ''' editableEndFromEnd 5 and the caret at 10, 12-10 is less than 5, so the caret moves to 7. A
    ''' selection starting at 5 with length 5 would end 2 from the end, so its length is cut to
    ''' 12-5-5, which is 2.
    ''' </summary>
    Private Sub queryWordPane_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles queryWordPane.SelectionChanged
        If queryWordPane.SelectionStart < editableStart Then
            queryWordPane.SelectionStart = editableStart
        End If
        If queryWordPane.TextLength - queryWordPane.SelectionStart < editableEndFromEnd Then
            queryWordPane.SelectionStart = queryWordPane.TextLength - editableEndFromEnd
        End If
        If queryWordPane.TextLength - (queryWordPane.SelectionStart + queryWordPane.SelectionLength) < editableEndFromEnd Then
            queryWordPane.SelectionLength = queryWordPane.TextLength - editableEndFromEnd - queryWordPane.SelectionStart
        End If
        ' Re-colours the current selection each time, so characters typed at the caret take the
        ' highlight colour and style instead of the surrounding sentence's format.
        queryWordPane.SelectionColor = Me.HighlightFontColor
        ' SelectionFont can be Nothing when the selection mixes fonts, and building a Font from
        ' Nothing would throw, so that case is skipped. The style check avoids creating a Font
        ' object on every caret move.
        If queryWordPane.SelectionFont IsNot Nothing AndAlso queryWordPane.SelectionFont.Style <> Me.HighlightFontStyle Then
            queryWordPane.SelectionFont = New Font(queryWordPane.SelectionFont, Me.HighlightFontStyle)
        End If
    End Sub
    Private Sub queryWordPane_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles queryWordPane.KeyDown
        ' Backspace with the caret at the word's start would delete the last locked character
        ' before the word, so the keystroke is dropped.
        If e.KeyCode = Keys.Back AndAlso queryWordPane.SelectionStart = editableStart Then
            e.SuppressKeyPress = True
        End If
        ' Delete at the end boundary would remove the first locked character after the word, so it
        ' is suppressed there too.
        If e.KeyCode = Keys.[Delete] AndAlso queryWordPane.TextLength - queryWordPane.SelectionStart = editableEndFromEnd Then
            e.SuppressKeyPress = True
        End If
        ' Return is always swallowed so no line break can be typed into the query text, whether or
        ' not the pane is multiline.
        If e.KeyCode = Keys.Return Then
            e.SuppressKeyPress = True
        End If
    End Sub
    '
    ' "Not in dictionary" label
    '
    Property NotInDictionaryLabelText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.NotInDictionaryLabelText
        Get
            ' Label text is set wholly by the presenter; this form only forwards it.
            Return notInDictionaryLabel.Text
        End Get
        Set(ByVal value As String)
            notInDictionaryLabel.Text = value
        End Set
    End Property

    '
    'Suggestions List
    '
    Sub SuggestionsListDeselect() Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListDeselect
        'should set selected item to null, so that change button knows that the
        'unchanged word is in the Text of the query pane when change is pressed
        suggestionsList.SelectedIndex = -1
    End Sub
    Property SuggestionsListEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListEnabled
        Get
            ' Enables the list control itself; the matching label is switched separately through
            ' SuggestionsLabelEnabled.
            Return suggestionsList.Enabled
        End Get
        Set(ByVal value As Boolean)
            suggestionsList.Enabled = value
        End Set
    End Property
    Property SuggestionsLabelEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsLabelEnabled
        Get
            Return suggestionsLabel.Enabled
        End Get
        Set(ByVal value As Boolean)
            suggestionsLabel.Enabled = value
        End Set
    End Property
    '
    ' all of the buttons  
    '
    Property IgnoreButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreButtonText
        Get
            Return ignoreButton.Text
        End Get
        Set(ByVal value As String)
            ignoreButton.Text = value
        End Set
    End Property
    Property IgnoreAllButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreAllButtonText
        Get
            Return ignoreAllButton.Text
        End Get
        Set(ByVal value As String)
            ignoreAllButton.Text = value
        End Set
    End Property
    Property AddButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.AddButtonText
        Get
            Return addButton.Text
        End Get
        Set(ByVal value As String)
            addButton.Text = value
        End Set
    End Property
    Property ChangeButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.ChangeButtonText
        Get
            Return changeButton.Text
        End Get
        Set(ByVal value As String)
            changeButton.Text = value
        End Set
    End Property
    Property ChangeAllButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.ChangeAllButtonText
        Get
            Return changeAllButton.Text
        End Get
        Set(ByVal value As String)
            changeAllButton.Text = value
        End Set
    End Property
    Property CancelButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.CancelButtonText
        Get
            Return cancelCheckButton.Text
        End Get
        Set(ByVal value As String)
            cancelCheckButton.Text = value
        End Set
    End Property
    Property SuggestionFinderCheckBoxText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionFinderCheckBoxText
        Get
            ' Returns an empty string and discards whatever is set, so callers see the same value
            ' whatever they assign.
            Return String.Empty
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property IgnoreAllButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreAllButtonEnabled
        Get
            Return ignoreAllButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            ignoreAllButton.Enabled = value
        End Set
    End Property
    Property ChangeAllButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.ChangeAllButtonEnabled
        Get
            Return changeAllButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            changeAllButton.Enabled = value
        End Set
    End Property
    Property AddButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.AddButtonEnabled
        Get
            Return addButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            addButton.Enabled = value
        End Set
    End Property
    Property IgnoreButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreButtonEnabled
        Get
            Return ignoreButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            ignoreButton.Enabled = value
        End Set
    End Property
    Property ChangeButtonEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.ChangeButtonEnabled
        Get
            Return changeButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            changeButton.Enabled = value
        End Set
    End Property
    Property SuggestionFinderCheckBoxEnabled() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionFinderCheckBoxEnabled
        Get
            ' Reports False and ignores any value set.
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Property AddButtonVisible() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.AddButtonVisible
        Get
            Return addButton.Visible
        End Get
        Set(ByVal value As Boolean)
            addButton.Visible = value
        End Set
    End Property
    Sub IgnoreButtonSelect() Implements Keyoti.RapidSpell.DialogViews.IDialogView.IgnoreButtonSelect
        ' Gives keyboard focus to the Ignore button, so Enter or Space then act on it.
        ignoreButton.Select()
    End Sub
    Sub SuggestionsListClear() Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListClear
        ' Clearing works by unbinding the data source, so SuggestionsListItems reads Nothing
        ' afterwards until new items are bound.
        suggestionsList.DataSource = Nothing
    End Sub
    ReadOnly Property SuggestionsListSelectedItem() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListSelectedItem
        Get
            ' TryCast yields Nothing both when no item is selected and when the bound item isn't a
            ' String.
            Return TryCast(suggestionsList.SelectedItem, String)
        End Get
    End Property

    Property SuggestionsListItems() As Object Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsListItems
        Get
            ' Suggestions are shown by data binding; whatever object is assigned becomes the
            ' list's DataSource and is handed back unchanged by the getter.
            Return suggestionsList.DataSource
        End Get
        Set(ByVal value As Object)
            suggestionsList.DataSource = value
        End Set
    End Property
    Property SuggestionsLabelText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionsLabelText
        Get
            Return suggestionsLabel.Text
        End Get
        Set(ByVal value As String)
            suggestionsLabel.Text = value
        End Set
    End Property
    '
    ' Spell in text box checkbox
    '
    Property SuggestionFinderCheckBoxChecked() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.SuggestionFinderCheckBoxChecked
        Get
            ' Always False; the setter does nothing, so the presenter can't turn this option on
            ' through this form.
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Property Title() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.Title
        Get
            ' Maps the interface title to the form's caption text.
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property
    'Added for 2.5.1.3
    Property ShowOptionsButton() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowOptionsButton
        Get
            ' Visibility only; the click is routed to the presenter through RegisterEvents.
            Return optionsButton.Visible
        End Get
        Set(ByVal value As Boolean)
            optionsButton.Visible = value
        End Set
    End Property
    'Added for 2.5.1.3
    Property ShowUndoButton() As Boolean Implements Keyoti.RapidSpell.DialogViews.IDialogView.ShowUndoButton
        Get
            Return undoButton.Visible
        End Get
        Set(ByVal value As Boolean)
            undoButton.Visible = value
        End Set
    End Property
    Property OptionsButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.OptionsButtonText
        Get
            Return optionsButton.Text
        End Get
        Set(ByVal value As String)
            optionsButton.Text = value
        End Set
    End Property
    Property UndoButtonText() As String Implements Keyoti.RapidSpell.DialogViews.IDialogView.UndoButtonText
        Get
            Return undoButton.Text
        End Get
        Set(ByVal value As String)
            undoButton.Text = value
        End Set
    End Property
    '
    ' Sub RegisterEvents
    '   adds all button and control events for the interface with Dialog Presenter
    '
    Sub RegisterEvents(ByVal handler As Keyoti.RapidSpell.DialogViews.IDialogViewEventHandler) Implements Keyoti.RapidSpell.DialogViews.IDialogView.RegisterEvents
        ' Each AddressOf creates a delegate bound to this handler instance. Calling RegisterEvents
        ' twice with the same handler adds a second set of delegates, so every event would reach
        ' the presenter twice.
        AddHandler queryWordPane.Enter, AddressOf handler.DialogView_QueryTextBoxEnter
        AddHandler Me.Load, AddressOf handler.DialogView_Load
        AddHandler ignoreButton.Click, AddressOf handler.DialogView_IgnoreButtonClick
        AddHandler ignoreAllButton.Click, AddressOf handler.DialogView_IgnoreAllButtonClick
        AddHandler addButton.Click, AddressOf handler.DialogView_AddButtonClick
        AddHandler changeButton.Click, AddressOf handler.DialogView_ChangeButtonClick
        AddHandler changeAllButton.Click, AddressOf handler.DialogView_ChangeAllButtonClick
        AddHandler cancelCheckButton.Click, AddressOf handler.DialogView_CancelButtonClick
        AddHandler queryWordPane.TextChanged, AddressOf handler.DialogView_QueryTextBoxTextChanged
        AddHandler suggestionsList.DoubleClick, AddressOf handler.DialogView_SuggestionsListDoubleClick
        AddHandler Me.Closing, AddressOf handler.DialogView_Closing
        'Added for 2.5.1.3
        AddHandler optionsButton.Click, AddressOf handler.DialogView_OptionsButtonClick
        AddHandler undoButton.Click, AddressOf handler.DialogView_UndoButtonClick
    End Sub

    '<summary> Sub UnRegisterEvents
    '   removes all button and control events for the interface with Dialog Presenter
    '   </summary>
    Sub UnregisterEvents(ByVal handler As Keyoti.RapidSpell.DialogViews.IDialogViewEventHandler) Implements Keyoti.RapidSpell.DialogViews.IDialogView.UnregisterEvents
        ' Removal matches delegates by target and method, so this must get the same handler
        ' instance that was registered, or nothing is removed.
        RemoveHandler queryWordPane.Enter, AddressOf handler.DialogView_QueryTextBoxEnter
        RemoveHandler Me.Load, AddressOf handler.DialogView_Load
        RemoveHandler ignoreButton.Click, AddressOf handler.DialogView_IgnoreButtonClick
        RemoveHandler ignoreAllButton.Click, AddressOf handler.DialogView_IgnoreAllButtonClick
        RemoveHandler addButton.Click, AddressOf handler.DialogView_AddButtonClick
        RemoveHandler changeButton.Click, AddressOf handler.DialogView_ChangeButtonClick
        RemoveHandler changeAllButton.Click, AddressOf handler.DialogView_ChangeAllButtonClick
        RemoveHandler cancelCheckButton.Click, AddressOf handler.DialogView_CancelButtonClick
        RemoveHandler queryWordPane.TextChanged, AddressOf handler.DialogView_QueryTextBoxTextChanged
        RemoveHandler suggestionsList.DoubleClick, AddressOf handler.DialogView_SuggestionsListDoubleClick
        RemoveHandler Me.Closing, AddressOf handler.DialogView_Closing
        RemoveHandler optionsButton.Click, AddressOf handler.DialogView_OptionsButtonClick
        RemoveHandler undoButton.Click, AddressOf handler.DialogView_UndoButtonClick
    End Sub

    Private Sub CustomGuiView_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Setting Cancel stops the title-bar help button from entering its default context-help
        ' mode; the help file is opened instead.
        e.Cancel = True
        ' The path is StartupPath joined to FormWorkspace.HelpFile with no separator added, so
        ' HelpFile must carry its own leading separator. The keyword argument selects the
        ' SpellChecker.htm topic.
        Help.ShowHelp(Me, Application.StartupPath & My.Forms.FormWorkspace.HelpFile, "SpellChecker.htm")
    End Sub

    Private Sub CustomGuiView_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' F1 and other help requests open the same file and topic as the title-bar help button.
        Help.ShowHelp(Me, Application.StartupPath & My.Forms.FormWorkspace.HelpFile, "SpellChecker.htm")
    End Sub
End Class
