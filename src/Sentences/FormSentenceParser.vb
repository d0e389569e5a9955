Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Sentences
    ''' <summary>
    ''' The sentence parser of the Sentence Parsing activity. The upper list holds the activity's
    ''' sentences, checked when the activity uses them; the lower list the words of the selected
    ''' sentence, checked when they are removed from it (at most eight). Below them the sentence
    ''' as the worksheet shows it. OK hands the edited entries back through ParsedSentences. Size
    ''' and place are kept in AppSettings.SentencesParserLocationSize.
    ''' </summary>
    Public Class FormSentenceParser
        Inherits Form

        ''' <summary>
        ''' WithEvents lets the Handles clauses below attach the ItemCheck and SelectedIndexChanged
        ''' handlers.
        ''' </summary>
        Private WithEvents CheckedListBoxSentences As New CheckedListBox
        Private WithEvents CheckedListBoxWords As New CheckedListBox
        Private ReadOnly TextBoxParsed As New TextBox
        Private ReadOnly ButtonOK As New Button
        Private ReadOnly ButtonCancel As New Button

        ''' <summary>
        ''' Set while the lists are filled, so that filling them changes no entry.
        ''' </summary>
        Private m_blockEvents As Boolean

        ''' <summary>
        ''' Starts empty, and the setter swaps Nothing for an empty collection, so ParsedSentences
        ''' is never Nothing.
        ''' </summary>
        Private _parsedSentences As New TCollection(Of ParsedSentenceItem)
        ''' <summary>
        ''' The entries the parser edits in place; set before the dialog is shown.
        ''' </summary>
        Public Property ParsedSentences() As TCollection(Of ParsedSentenceItem)
            Get
                Return _parsedSentences
            End Get
            Set(ByVal value As TCollection(Of ParsedSentenceItem))
                If value Is Nothing Then value = New TCollection(Of ParsedSentenceItem)
                _parsedSentences = value
            End Set
        End Property

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub InitializeComponent()
            Dim layout As New TableLayoutPanel
            layout.Dock = DockStyle.Fill
            layout.ColumnCount = 1
            layout.Padding = New Padding(8)
            layout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))

            Dim labelSentences As New Label
            labelSentences.AutoSize = True
            labelSentences.Text = "Sentences (check the sentences the activity uses):"
            Dim labelWords As New Label
            labelWords.AutoSize = True
            labelWords.Text = "Words of the selected sentence (check the words to remove, at most " & CStr(SentenceParsing.MaximumRemovals) & "):"
            Dim labelParsed As New Label
            labelParsed.AutoSize = True
            labelParsed.Text = "The sentence on the worksheet:"

            CheckedListBoxSentences.Dock = DockStyle.Fill
            CheckedListBoxSentences.CheckOnClick = True
            CheckedListBoxSentences.IntegralHeight = False
            CheckedListBoxWords.Dock = DockStyle.Fill
            CheckedListBoxWords.CheckOnClick = True
            CheckedListBoxWords.IntegralHeight = False
            CheckedListBoxWords.MultiColumn = True
            CheckedListBoxWords.ColumnWidth = 140
            TextBoxParsed.Dock = DockStyle.Fill
            TextBoxParsed.ReadOnly = True

            ButtonOK.Text = "OK"
            ButtonOK.DialogResult = DialogResult.OK
            ButtonCancel.Text = "Cancel"
            ButtonCancel.DialogResult = DialogResult.Cancel
            Dim buttons As New FlowLayoutPanel
            buttons.FlowDirection = FlowDirection.RightToLeft
            buttons.Dock = DockStyle.Fill
            buttons.AutoSize = True
            buttons.Controls.Add(ButtonCancel)
            buttons.Controls.Add(ButtonOK)

            layout.RowCount = 7
            layout.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            layout.RowStyles.Add(New RowStyle(SizeType.Percent, 55))
            layout.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            layout.RowStyles.Add(New RowStyle(SizeType.Percent, 45))
            layout.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            layout.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            layout.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            layout.Controls.Add(labelSentences, 0, 0)
            layout.Controls.Add(CheckedListBoxSentences, 0, 1)
            layout.Controls.Add(labelWords, 0, 2)
            layout.Controls.Add(CheckedListBoxWords, 0, 3)
            layout.Controls.Add(labelParsed, 0, 4)
            layout.Controls.Add(TextBoxParsed, 0, 5)
            layout.Controls.Add(buttons, 0, 6)

            Controls.Add(layout)
            Text = "Sentence Parser"
            AcceptButton = ButtonOK
            CancelButton = ButtonCancel
            ShowInTaskbar = False
            MinimizeBox = False
            MinimumSize = New Size(400, 300)
            StartPosition = FormStartPosition.CenterParent
        End Sub

        ''' <summary>
        ''' A saved Left of 0 means no place was stored; the dialog then opens over its owner.
        ''' </summary>
        Private Sub FormSentenceParser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            With FormWorkspace.AppSettings.SentencesParserLocationSize
                If .Left <> 0 Then
                    StartPosition = FormStartPosition.Manual
                    Location = New Point(.Left, .Top)
                End If
                ' Size is applied even when no place is stored; MinimumSize holds it to at least
                ' 400 by 300, so a stored 0 by 0 opens at 400 by 300.
                Size = New Size(.Width, .Height)
            End With

            m_blockEvents = True
            For Each item As ParsedSentenceItem In ParsedSentences
                CheckedListBoxSentences.Items.Add(item.Sentence, item.IsActive)
            Next
            ' The flag is cleared before the first sentence is selected, so that selection fills
            ' the word list through SelectedIndexChanged.
            m_blockEvents = False
            If CheckedListBoxSentences.Items.Count > 0 Then CheckedListBoxSentences.SelectedIndex = 0
        End Sub

        Private Sub FormSentenceParser_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            ' Only a Normal window's bounds are stored, so closing while maximized or minimized
            ' keeps the last stored bounds.
            If WindowState = FormWindowState.Normal Then
                With FormWorkspace.AppSettings.SentencesParserLocationSize
                    .Left = Left
                    .Top = Top
                    .Width = Width
                    .Height = Height
                End With
            End If
        End Sub

        Private Sub CheckedListBoxSentences_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles CheckedListBoxSentences.ItemCheck
            If m_blockEvents Then Return
            ' e.Index is also the entry's index, because the list was filled in ParsedSentences
            ' order. NewValue is the state the item is about to take.
            ParsedSentences(e.Index).IsActive = (e.NewValue = CheckState.Checked)
        End Sub

        ''' <summary>
        ''' Shows the words of the selected sentence, the removed ones checked.
        ''' </summary>
        Private Sub CheckedListBoxSentences_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBoxSentences.SelectedIndexChanged
            ' The handler sets the flag itself, so adding checked words here reparses nothing.
            m_blockEvents = True
            CheckedListBoxWords.Items.Clear()
            TextBoxParsed.Text = String.Empty
            Dim index As Integer = CheckedListBoxSentences.SelectedIndex
            If index >= 0 Then
                Dim item As ParsedSentenceItem = ParsedSentences(index)
                Dim removed As List(Of Integer) = SentenceParsing.AcquireRemovedIndexes(item)
                Dim words() As String = SplitWords(item.Sentence)
                For wordIndex As Integer = 0 To words.Length - 1
                    ' The word at position wordIndex is checked when the entry's removed indexes
                    ' contain that position.
                    CheckedListBoxWords.Items.Add(words(wordIndex), removed.Contains(wordIndex))
                Next
                TextBoxParsed.Text = item.ParsedSentence
            End If
            m_blockEvents = False
        End Sub

        ''' <summary>
        ''' Parses the selected sentence again with the new set of removed words. A check beyond
        ''' the most removals an entry holds is refused.
        ''' </summary>
        Private Sub CheckedListBoxWords_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles CheckedListBoxWords.ItemCheck
            If m_blockEvents OrElse CheckedListBoxSentences.SelectedIndex < 0 Then Return
            Dim removed As New List(Of Integer)
            ' ItemCheck fires before the state changes, so CheckedIndices still holds the old
            ' checks. The item being changed is dropped here and re-added only if it is becoming
            ' checked: with 1 and 6 checked, checking 4 gives {1, 6, 4}, unchecking 6 gives {1}.
            For Each checkedIndex As Integer In CheckedListBoxWords.CheckedIndices
                If checkedIndex <> e.Index Then removed.Add(checkedIndex)
            Next
            If e.NewValue = CheckState.Checked Then removed.Add(e.Index)
            If removed.Count > SentenceParsing.MaximumRemovals Then
                ' Restoring NewValue cancels the check; with a limit of 8, a ninth check is undone
                ' and the entry is left as it was.
                e.NewValue = e.CurrentValue
                Return
            End If
            Dim item As ParsedSentenceItem = ParsedSentences(CheckedListBoxSentences.SelectedIndex)
            ' ParseSentence is given the indexes in the order built above, not sorted. The box is
            ' then refreshed from the updated entry.
            SentenceParsing.ParseSentence(item, removed)
            TextBoxParsed.Text = item.ParsedSentence
        End Sub

    End Class
End Namespace
