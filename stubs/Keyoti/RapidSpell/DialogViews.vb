' Stand-in for Keyoti RapidSpell's dialog-view contract (Keyoti.RapidSpell.DialogViews): the
' IDialogView a spell-check form implements (the program's CustomGuiView does) and the
' IDialogViewEventHandler (the presenter) whose handlers the view wires to its buttons.

Namespace Global.Keyoti.RapidSpell.DialogViews

    ''' <summary>
    ''' Every member here is only declared, so all behaviour comes from the implementing view.
    ''' DialogPresenter sets texts, enabled states and the query through IDialogView, and passes
    ''' itself to RegisterEvents and, at cleanup, to UnregisterEvents.
    ''' </summary>
    Public Interface IDialogView
        Property QueryTextBoxMultiline As Boolean
        Sub UIThreadInvoke(ByVal d As [Delegate])
        Sub UIThreadInvoke(ByVal d As [Delegate], ByVal parameters() As Object)
        Property Location As System.Drawing.Point
        Sub Close()
        Sub Dispose()
        ReadOnly Property IsDisposed As Boolean
        Sub Show()
        Property Visible As Boolean
        Function ShowDialog(ByVal owner As Object) As System.Windows.Forms.DialogResult
        Function ShowDialog() As System.Windows.Forms.DialogResult
        Function Focus() As Boolean
        Function ShowMessageBox(ByVal message As String, ByVal title As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon) As System.Windows.Forms.DialogResult
        Property UndoButtonEnabled As Boolean
        Sub SetQuery(ByVal beforeSentence As String, ByVal word As String, ByVal afterSentence As String)
        Function GetQueryCorrection() As String
        Property HighlightFontColor As System.Drawing.Color
        Property HighlightFontStyle As System.Drawing.FontStyle
        Property NotInDictionaryLabelText As String
        Sub SuggestionsListDeselect()
        Property SuggestionsListEnabled As Boolean
        Property SuggestionsLabelEnabled As Boolean
        Property IgnoreButtonText As String
        Property IgnoreAllButtonText As String
        Property AddButtonText As String
        Property ChangeButtonText As String
        Property ChangeAllButtonText As String
        Property CancelButtonText As String
        Property SuggestionFinderCheckBoxText As String
        Property IgnoreAllButtonEnabled As Boolean
        Property ChangeAllButtonEnabled As Boolean
        Property AddButtonEnabled As Boolean
        Property IgnoreButtonEnabled As Boolean
        Property ChangeButtonEnabled As Boolean
        Property SuggestionFinderCheckBoxEnabled As Boolean
        Property AddButtonVisible As Boolean
        Sub IgnoreButtonSelect()
        Sub SuggestionsListClear()
        ReadOnly Property SuggestionsListSelectedItem As String
        Property SuggestionsListItems As Object
        Property SuggestionsLabelText As String
        Property SuggestionFinderCheckBoxChecked As Boolean
        Property Title As String
        Property ShowOptionsButton As Boolean
        Property ShowUndoButton As Boolean
        Property OptionsButtonText As String
        Property UndoButtonText As String
        Sub RegisterEvents(ByVal handler As IDialogViewEventHandler)
        Sub UnregisterEvents(ByVal handler As IDialogViewEventHandler)
    End Interface

    Public Interface IDialogViewEventHandler
        Sub DialogView_QueryTextBoxEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_IgnoreButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_IgnoreAllButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_AddButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_ChangeButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_ChangeAllButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_QueryTextBoxTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_SuggestionsListDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Sub DialogView_OptionsButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Sub DialogView_UndoButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Interface

End Namespace
