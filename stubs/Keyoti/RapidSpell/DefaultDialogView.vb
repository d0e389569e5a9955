' Stand-in for Keyoti RapidSpell's built-in dialog view: the plain spell-check form RapidSpellDialog
' uses when no CreateDialogView handler supplies a view of its own.

Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Keyoti.RapidSpell.DialogViews

    Public Class DefaultDialogView
        Inherits Form
        Implements IDialogView

        Private ReadOnly m_notInDictionaryLabel As New Label()
        Private ReadOnly m_contextBox As New RichTextBox()
        Private ReadOnly m_changeToLabel As New Label()
        Private ReadOnly m_changeToBox As New TextBox()
        Private ReadOnly m_suggestionsLabel As New Label()
        Private ReadOnly m_suggestionsList As New ListBox()
        Private ReadOnly m_ignoreButton As New Button()
        Private ReadOnly m_ignoreAllButton As New Button()
        Private ReadOnly m_addButton As New Button()
        Private ReadOnly m_changeButton As New Button()
        Private ReadOnly m_changeAllButton As New Button()
        Private ReadOnly m_undoButton As New Button()
        Private ReadOnly m_optionsButton As New Button()
        Private ReadOnly m_cancelButton As New Button()

        Public Sub New()
            Text = "Spelling"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
            ClientSize = New Size(430, 300)

            m_notInDictionaryLabel.SetBounds(10, 8, 300, 16)
            m_contextBox.SetBounds(10, 26, 310, 60)
            m_contextBox.ReadOnly = True
            m_changeToLabel.SetBounds(10, 92, 300, 16)
            m_changeToLabel.Text = "Change to:"
            m_changeToBox.SetBounds(10, 110, 310, 22)
            m_suggestionsLabel.SetBounds(10, 138, 300, 16)
            m_suggestionsList.SetBounds(10, 156, 310, 134)
            m_suggestionsList.IntegralHeight = False

            Dim buttons() As Button = {m_ignoreButton, m_ignoreAllButton, m_addButton, m_changeButton, m_changeAllButton, m_undoButton, m_optionsButton, m_cancelButton}
            For i As Integer = 0 To buttons.Length - 1
                buttons(i).SetBounds(330, 26 + i * 33, 90, 26)
            Next
            m_cancelButton.DialogResult = DialogResult.Cancel
            CancelButton = m_cancelButton

            Controls.AddRange(New Control() {m_notInDictionaryLabel, m_contextBox, m_changeToLabel, m_changeToBox, m_suggestionsLabel, m_suggestionsList})
            Controls.AddRange(buttons)
            AddHandler m_suggestionsList.SelectedIndexChanged, AddressOf SuggestionSelected
        End Sub

        Private Sub SuggestionSelected(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim s As String = TryCast(m_suggestionsList.SelectedItem, String)
            If m_suggestionsList.Enabled AndAlso s IsNot Nothing Then m_changeToBox.Text = s
        End Sub

        Public Property QueryTextBoxMultiline As Boolean Implements IDialogView.QueryTextBoxMultiline
            Get
                Return m_contextBox.Multiline
            End Get
            Set(ByVal value As Boolean)
                m_contextBox.Multiline = value
            End Set
        End Property

        Public Sub UIThreadInvoke(ByVal d As [Delegate]) Implements IDialogView.UIThreadInvoke
            If IsHandleCreated Then Invoke(d)
        End Sub

        Public Sub UIThreadInvoke(ByVal d As [Delegate], ByVal parameters() As Object) Implements IDialogView.UIThreadInvoke
            If IsHandleCreated Then Invoke(d, parameters)
        End Sub

        Private Property IDialogView_Location As Point Implements IDialogView.Location
            Get
                Return Location
            End Get
            Set(ByVal value As Point)
                Location = value
            End Set
        End Property

        Private Sub IDialogView_Close() Implements IDialogView.Close
            Close()
        End Sub

        Private Sub IDialogView_Dispose() Implements IDialogView.Dispose
            Dispose()
        End Sub

        Private ReadOnly Property IDialogView_IsDisposed As Boolean Implements IDialogView.IsDisposed
            Get
                Return IsDisposed
            End Get
        End Property

        Private Sub IDialogView_Show() Implements IDialogView.Show
            Show()
        End Sub

        Private Property IDialogView_Visible As Boolean Implements IDialogView.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property

        Private Function IDialogView_ShowDialog(ByVal owner As Object) As DialogResult Implements IDialogView.ShowDialog
            Return ShowDialog(TryCast(owner, IWin32Window))
        End Function

        Private Function IDialogView_ShowDialog() As DialogResult Implements IDialogView.ShowDialog
            Return ShowDialog()
        End Function

        Private Function IDialogView_Focus() As Boolean Implements IDialogView.Focus
            Return Focus()
        End Function

        Public Function ShowMessageBox(ByVal message As String, ByVal title As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult Implements IDialogView.ShowMessageBox
            Return MessageBox.Show(Me, message, title, buttons, icon)
        End Function

        Public Property UndoButtonEnabled As Boolean Implements IDialogView.UndoButtonEnabled
            Get
                Return m_undoButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_undoButton.Enabled = value
            End Set
        End Property

        Public Sub SetQuery(ByVal beforeSentence As String, ByVal word As String, ByVal afterSentence As String) Implements IDialogView.SetQuery
            m_contextBox.Text = beforeSentence & word & afterSentence
            m_contextBox.Select(beforeSentence.Length, word.Length)
            m_contextBox.SelectionColor = HighlightFontColor
            m_contextBox.SelectionFont = New Font(m_contextBox.Font, HighlightFontStyle)
            m_contextBox.Select(0, 0)
            m_changeToBox.Text = word
        End Sub

        Public Function GetQueryCorrection() As String Implements IDialogView.GetQueryCorrection
            Return m_changeToBox.Text
        End Function

        Public Property HighlightFontColor As Color = Color.Red Implements IDialogView.HighlightFontColor
        Public Property HighlightFontStyle As FontStyle = FontStyle.Bold Implements IDialogView.HighlightFontStyle

        Public Property NotInDictionaryLabelText As String Implements IDialogView.NotInDictionaryLabelText
            Get
                Return m_notInDictionaryLabel.Text
            End Get
            Set(ByVal value As String)
                m_notInDictionaryLabel.Text = value
            End Set
        End Property

        Public Sub SuggestionsListDeselect() Implements IDialogView.SuggestionsListDeselect
            m_suggestionsList.SelectedIndex = -1
        End Sub

        Public Property SuggestionsListEnabled As Boolean Implements IDialogView.SuggestionsListEnabled
            Get
                Return m_suggestionsList.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_suggestionsList.Enabled = value
            End Set
        End Property

        Public Property SuggestionsLabelEnabled As Boolean Implements IDialogView.SuggestionsLabelEnabled
            Get
                Return m_suggestionsLabel.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_suggestionsLabel.Enabled = value
            End Set
        End Property

        Public Property IgnoreButtonText As String Implements IDialogView.IgnoreButtonText
            Get
                Return m_ignoreButton.Text
            End Get
            Set(ByVal value As String)
                m_ignoreButton.Text = value
            End Set
        End Property

        Public Property IgnoreAllButtonText As String Implements IDialogView.IgnoreAllButtonText
            Get
                Return m_ignoreAllButton.Text
            End Get
            Set(ByVal value As String)
                m_ignoreAllButton.Text = value
            End Set
        End Property

        Public Property AddButtonText As String Implements IDialogView.AddButtonText
            Get
                Return m_addButton.Text
            End Get
            Set(ByVal value As String)
                m_addButton.Text = value
            End Set
        End Property

        Public Property ChangeButtonText As String Implements IDialogView.ChangeButtonText
            Get
                Return m_changeButton.Text
            End Get
            Set(ByVal value As String)
                m_changeButton.Text = value
            End Set
        End Property

        Public Property ChangeAllButtonText As String Implements IDialogView.ChangeAllButtonText
            Get
                Return m_changeAllButton.Text
            End Get
            Set(ByVal value As String)
                m_changeAllButton.Text = value
            End Set
        End Property

        Public Property CancelButtonText As String Implements IDialogView.CancelButtonText
            Get
                Return m_cancelButton.Text
            End Get
            Set(ByVal value As String)
                m_cancelButton.Text = value
            End Set
        End Property

        Public Property SuggestionFinderCheckBoxText As String = String.Empty Implements IDialogView.SuggestionFinderCheckBoxText

        Public Property IgnoreAllButtonEnabled As Boolean Implements IDialogView.IgnoreAllButtonEnabled
            Get
                Return m_ignoreAllButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_ignoreAllButton.Enabled = value
            End Set
        End Property

        Public Property ChangeAllButtonEnabled As Boolean Implements IDialogView.ChangeAllButtonEnabled
            Get
                Return m_changeAllButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_changeAllButton.Enabled = value
            End Set
        End Property

        Public Property AddButtonEnabled As Boolean Implements IDialogView.AddButtonEnabled
            Get
                Return m_addButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_addButton.Enabled = value
            End Set
        End Property

        Public Property IgnoreButtonEnabled As Boolean Implements IDialogView.IgnoreButtonEnabled
            Get
                Return m_ignoreButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_ignoreButton.Enabled = value
            End Set
        End Property

        Public Property ChangeButtonEnabled As Boolean Implements IDialogView.ChangeButtonEnabled
            Get
                Return m_changeButton.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_changeButton.Enabled = value
            End Set
        End Property

        Public Property SuggestionFinderCheckBoxEnabled As Boolean Implements IDialogView.SuggestionFinderCheckBoxEnabled

        Public Property AddButtonVisible As Boolean Implements IDialogView.AddButtonVisible
            Get
                Return m_addButton.Visible
            End Get
            Set(ByVal value As Boolean)
                m_addButton.Visible = value
            End Set
        End Property

        Public Sub IgnoreButtonSelect() Implements IDialogView.IgnoreButtonSelect
            m_ignoreButton.Select()
        End Sub

        Public Sub SuggestionsListClear() Implements IDialogView.SuggestionsListClear
            m_suggestionsList.DataSource = Nothing
            m_suggestionsList.Items.Clear()
        End Sub

        Public ReadOnly Property SuggestionsListSelectedItem As String Implements IDialogView.SuggestionsListSelectedItem
            Get
                Return TryCast(m_suggestionsList.SelectedItem, String)
            End Get
        End Property

        Public Property SuggestionsListItems As Object Implements IDialogView.SuggestionsListItems
            Get
                Return m_suggestionsList.DataSource
            End Get
            Set(ByVal value As Object)
                m_suggestionsList.DataSource = value
            End Set
        End Property

        Public Property SuggestionsLabelText As String Implements IDialogView.SuggestionsLabelText
            Get
                Return m_suggestionsLabel.Text
            End Get
            Set(ByVal value As String)
                m_suggestionsLabel.Text = value
            End Set
        End Property

        Public Property SuggestionFinderCheckBoxChecked As Boolean Implements IDialogView.SuggestionFinderCheckBoxChecked

        Public Property Title As String Implements IDialogView.Title
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property ShowOptionsButton As Boolean Implements IDialogView.ShowOptionsButton
            Get
                Return m_optionsButton.Visible
            End Get
            Set(ByVal value As Boolean)
                m_optionsButton.Visible = value
            End Set
        End Property

        Public Property ShowUndoButton As Boolean Implements IDialogView.ShowUndoButton
            Get
                Return m_undoButton.Visible
            End Get
            Set(ByVal value As Boolean)
                m_undoButton.Visible = value
            End Set
        End Property

        Public Property OptionsButtonText As String Implements IDialogView.OptionsButtonText
            Get
                Return m_optionsButton.Text
            End Get
            Set(ByVal value As String)
                m_optionsButton.Text = value
            End Set
        End Property

        Public Property UndoButtonText As String Implements IDialogView.UndoButtonText
            Get
                Return m_undoButton.Text
            End Get
            Set(ByVal value As String)
                m_undoButton.Text = value
            End Set
        End Property

        Public Sub RegisterEvents(ByVal handler As IDialogViewEventHandler) Implements IDialogView.RegisterEvents
            AddHandler m_changeToBox.Enter, AddressOf handler.DialogView_QueryTextBoxEnter
            AddHandler Load, AddressOf handler.DialogView_Load
            AddHandler m_ignoreButton.Click, AddressOf handler.DialogView_IgnoreButtonClick
            AddHandler m_ignoreAllButton.Click, AddressOf handler.DialogView_IgnoreAllButtonClick
            AddHandler m_addButton.Click, AddressOf handler.DialogView_AddButtonClick
            AddHandler m_changeButton.Click, AddressOf handler.DialogView_ChangeButtonClick
            AddHandler m_changeAllButton.Click, AddressOf handler.DialogView_ChangeAllButtonClick
            AddHandler m_cancelButton.Click, AddressOf handler.DialogView_CancelButtonClick
            AddHandler m_changeToBox.TextChanged, AddressOf handler.DialogView_QueryTextBoxTextChanged
            AddHandler m_suggestionsList.DoubleClick, AddressOf handler.DialogView_SuggestionsListDoubleClick
            AddHandler Closing, AddressOf handler.DialogView_Closing
            AddHandler m_optionsButton.Click, AddressOf handler.DialogView_OptionsButtonClick
            AddHandler m_undoButton.Click, AddressOf handler.DialogView_UndoButtonClick
        End Sub

        Public Sub UnregisterEvents(ByVal handler As IDialogViewEventHandler) Implements IDialogView.UnregisterEvents
            RemoveHandler m_changeToBox.Enter, AddressOf handler.DialogView_QueryTextBoxEnter
            RemoveHandler Load, AddressOf handler.DialogView_Load
            RemoveHandler m_ignoreButton.Click, AddressOf handler.DialogView_IgnoreButtonClick
            RemoveHandler m_ignoreAllButton.Click, AddressOf handler.DialogView_IgnoreAllButtonClick
            RemoveHandler m_addButton.Click, AddressOf handler.DialogView_AddButtonClick
            RemoveHandler m_changeButton.Click, AddressOf handler.DialogView_ChangeButtonClick
            RemoveHandler m_changeAllButton.Click, AddressOf handler.DialogView_ChangeAllButtonClick
            RemoveHandler m_cancelButton.Click, AddressOf handler.DialogView_CancelButtonClick
            RemoveHandler m_changeToBox.TextChanged, AddressOf handler.DialogView_QueryTextBoxTextChanged
            RemoveHandler m_suggestionsList.DoubleClick, AddressOf handler.DialogView_SuggestionsListDoubleClick
            RemoveHandler Closing, AddressOf handler.DialogView_Closing
            RemoveHandler m_optionsButton.Click, AddressOf handler.DialogView_OptionsButtonClick
            RemoveHandler m_undoButton.Click, AddressOf handler.DialogView_UndoButtonClick
        End Sub

    End Class

End Namespace
