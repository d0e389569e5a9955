Imports System.Globalization

Namespace TextActivities
    ''' <summary>
    ''' The cloze editor: the passage of a Cloze activity, in which a click on a word makes it a
    ''' blank or takes the blank away. The tools at the right mark words by rule (an increment with
    ''' a minimum word length, a list of words); their values are kept in
    ''' AppSettings.ClozeEditorSettings and the window's place in AppSettings.ClozeEditorLocationSize.
    ''' </summary>
    Public Class FormClozeEditor
        Inherits Form

        Private ReadOnly m_cloze As Cloze
        ''' <summary>
        ''' The passage's words in text order; a word's index here is its number everywhere, and
        ''' m_wordTexts and m_wordColors hold one entry per word at the same index.
        ''' </summary>
        Private ReadOnly m_words As List(Of TextWord)
        Private ReadOnly m_wordTexts As New List(Of String)
        ''' <summary>
        ''' Numbers of the words that carried the mark character; Mark Words always brings them back
        ''' as blanks, though a click or Clear All Blanks can still drop them.
        ''' </summary>
        Private ReadOnly m_marked As New List(Of Integer)
        ''' <summary>
        ''' A sorted set, so a click is a single add or remove, a repeated number adds nothing, and
        ''' PickedWords comes out in text order without sorting.
        ''' </summary>
        Private ReadOnly m_picked As New SortedSet(Of Integer)
        ''' <summary>
        ''' The colour each word had before any highlight, so HighlightWord can give it back when
        ''' the blank is taken away.
        ''' </summary>
        Private ReadOnly m_wordColors As New List(Of Color)

        Friend WithEvents RichTextBox1 As New RichTextBox
        Friend WithEvents ComboBoxIncrement As New ComboBox
        Friend WithEvents NumericUpDownMinimumLength As New NumericUpDown
        Friend WithEvents CheckBoxSpecificRemove As New CheckBox
        Friend WithEvents TextBoxSpecificRemove As New TextBox
        Friend WithEvents CheckBoxNumbered As New CheckBox
        Friend WithEvents ButtonMarkWords As New Button
        Friend WithEvents ButtonClear As New Button
        Friend WithEvents ButtonOK As New Button
        Friend WithEvents ButtonCancel As New Button
        Private ReadOnly LabelCount As New Label

        ''' <summary>
        ''' The editor shows the cloze's passage (without its mark characters) with the cloze's
        ''' blanks highlighted.
        ''' </summary>
        Public Sub New(ByVal cloze As Cloze)
            If cloze Is Nothing Then Throw New ArgumentNullException("cloze")
            m_cloze = cloze
            InitializeComponent()

            ' LoadPassage puts the passage into this box without its mark characters, the same
            ' text Cloze builds its blanks from, so word numbers agree between the two.
            m_words = cloze.LoadPassage(RichTextBox1, m_marked)
            Dim text As String = RichTextBox1.Text
            For Each word As TextWord In m_words
                m_wordTexts.Add(text.Substring(word.Start, word.Length))
                RichTextBox1.Select(word.Start, word.Length)
                ' SelectionColor is Color.Empty when the selected word has more than one colour;
                ' the box's ForeColor stands in then.
                m_wordColors.Add(If(RichTextBox1.SelectionColor.IsEmpty, RichTextBox1.ForeColor, RichTextBox1.SelectionColor))
            Next
            ' Saved numbers outside the passage, such as 12 in a ten-word passage, are dropped.
            For Each number As Integer In TextWords.SplitNumbers(cloze.ClozeWords)
                If number >= 0 AndAlso number < m_words.Count Then m_picked.Add(number)
            Next
            CheckBoxNumbered.Checked = cloze.ShowNumbering
        End Sub

        ''' <summary>
        ''' The numbers of the words that are blanks, in text order.
        ''' </summary>
        Public ReadOnly Property PickedWords() As List(Of Integer)
            Get
                ' A new list, so the caller keeps its numbers whatever later happens to the
                ' editor's set.
                Return New List(Of Integer)(m_picked)
            End Get
        End Property

        Public ReadOnly Property Numbered() As Boolean
            Get
                Return CheckBoxNumbered.Checked
            End Get
        End Property

        Private Sub InitializeComponent()
            Dim toolsPanel As New Panel
            Dim buttonsPanel As New FlowLayoutPanel
            Dim hint As New Label
            Dim labelIncrement As New Label
            Dim labelMinimum As New Label

            SuspendLayout()

            hint.Text = "Click a word to make it a blank, or click a blank to put the word back."
            hint.Dock = DockStyle.Top
            hint.Height = 24
            hint.TextAlign = ContentAlignment.MiddleLeft

            RichTextBox1.Dock = DockStyle.Fill
            RichTextBox1.ReadOnly = True
            RichTextBox1.BackColor = SystemColors.Window
            RichTextBox1.HideSelection = True

            labelIncrement.SetBounds(8, 8, 200, 18)
            labelIncrement.Text = "Blank every nth word:"
            ComboBoxIncrement.SetBounds(8, 28, 200, 24)
            ComboBoxIncrement.DropDownStyle = ComboBoxStyle.DropDownList
            ComboBoxIncrement.Items.Add("None")
            For i As Integer = 1 To 10
                ComboBoxIncrement.Items.Add(i.ToString(CultureInfo.InvariantCulture))
            Next
            labelMinimum.SetBounds(8, 60, 200, 18)
            labelMinimum.Text = "Minimum word length:"
            NumericUpDownMinimumLength.SetBounds(8, 80, 200, 24)
            NumericUpDownMinimumLength.Minimum = 1
            NumericUpDownMinimumLength.Maximum = 15
            CheckBoxSpecificRemove.SetBounds(8, 114, 200, 22)
            CheckBoxSpecificRemove.Text = "Blank these words:"
            TextBoxSpecificRemove.SetBounds(8, 138, 200, 80)
            TextBoxSpecificRemove.Multiline = True
            TextBoxSpecificRemove.ScrollBars = ScrollBars.Vertical
            ButtonMarkWords.SetBounds(8, 226, 200, 28)
            ButtonMarkWords.Text = "Mark Words"
            ButtonMarkWords.Image = My.Resources.Cloze16
            ButtonMarkWords.ImageAlign = ContentAlignment.MiddleLeft
            ButtonClear.SetBounds(8, 258, 200, 28)
            ButtonClear.Text = "Clear All Blanks"
            CheckBoxNumbered.SetBounds(8, 298, 200, 22)
            CheckBoxNumbered.Text = "Number the blanks"
            LabelCount.SetBounds(8, 326, 200, 18)

            toolsPanel.Dock = DockStyle.Right
            toolsPanel.Width = 220
            toolsPanel.Controls.AddRange(New Control() {labelIncrement, ComboBoxIncrement, labelMinimum, NumericUpDownMinimumLength, _
                                                        CheckBoxSpecificRemove, TextBoxSpecificRemove, ButtonMarkWords, ButtonClear, _
                                                        CheckBoxNumbered, LabelCount})

            ButtonOK.Text = "OK"
            ButtonOK.DialogResult = DialogResult.OK
            ButtonCancel.Text = "Cancel"
            ButtonCancel.DialogResult = DialogResult.Cancel
            buttonsPanel.Dock = DockStyle.Bottom
            buttonsPanel.Height = 36
            buttonsPanel.FlowDirection = FlowDirection.RightToLeft
            buttonsPanel.Controls.AddRange(New Control() {ButtonCancel, ButtonOK})

            Controls.Add(RichTextBox1)
            Controls.Add(toolsPanel)
            Controls.Add(hint)
            Controls.Add(buttonsPanel)

            AcceptButton = ButtonOK
            CancelButton = ButtonCancel
            Text = "Cloze Editor"
            ClientSize = New Size(760, 480)
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ResumeLayout(False)
        End Sub

#Region " Form "

        ''' <summary>
        ''' The tools take the saved settings, the window its saved place; the blanks are shown.
        ''' </summary>
        Private Sub FormClozeEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
            Dim settings As ClozeEditorSettings = FormWorkspace.AppSettings.ClozeEditorSettings
            ' The increment is "None" or a number kept as text.
            Dim index As Integer = ComboBoxIncrement.FindStringExact(settings.ClozeWordIncrement)
            ' A saved value that matches no item, such as "12", selects item 0, "None".
            ComboBoxIncrement.SelectedIndex = If(index < 0, 0, index)
            Dim minimumLength As Integer
            ' Text that does not parse falls back to 5; the clamp below is needed because
            ' NumericUpDown.Value throws outside Minimum and Maximum, so a saved "20" becomes 15.
            If Not Integer.TryParse(settings.MinimumWordLength, NumberStyles.Integer, CultureInfo.InvariantCulture, minimumLength) Then minimumLength = 5
            NumericUpDownMinimumLength.Value = Math.Max(1, Math.Min(15, minimumLength))
            TextBoxSpecificRemove.Text = settings.SpecificRemove
            CheckBoxSpecificRemove.Checked = settings.SpecificRemoveActive
            TextBoxSpecificRemove.Enabled = CheckBoxSpecificRemove.Checked

            With FormWorkspace.AppSettings.ClozeEditorLocationSize
                ' A zero width or height means no place has been saved yet, so the window keeps
                ' its centred start position.
                If .Width > 0 AndAlso .Height > 0 Then
                    StartPosition = FormStartPosition.Manual
                    Bounds = New Rectangle(.Left, .Top, .Width, .Height)
                End If
                If .WindowState = FormWindowState.Maximized Then WindowState = FormWindowState.Maximized
            End With

            ShowBlanks()
        End Sub

        ''' <summary>
        ''' The tools' values and the window's place are kept for the next time, whichever button
        ''' closed the editor.
        ''' </summary>
        Private Sub FormClozeEditor_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            Dim settings As ClozeEditorSettings = FormWorkspace.AppSettings.ClozeEditorSettings
            ' The item's text, "None" or "1" to "10", is saved, which is what FindStringExact
            ' looks for on Load.
            settings.ClozeWordIncrement = CStr(ComboBoxIncrement.SelectedItem)
            settings.MinimumWordLength = CInt(NumericUpDownMinimumLength.Value).ToString(CultureInfo.InvariantCulture)
            settings.SpecificRemove = TextBoxSpecificRemove.Text
            settings.SpecificRemoveActive = CheckBoxSpecificRemove.Checked
            settings.Numbered = CheckBoxNumbered.Checked

            With FormWorkspace.AppSettings.ClozeEditorLocationSize
                ' The state is always kept but the bounds only in the normal state, so closing
                ' while maximized or minimized keeps the last normal size and place.
                .WindowState = WindowState
                If WindowState = FormWindowState.Normal Then
                    .Left = Left
                    .Top = Top
                    .Width = Width
                    .Height = Height
                End If
            End With
        End Sub

#End Region

#Region " Blanks "

        ''' <summary>
        ''' A click on a word turns its blank on or off.
        ''' </summary>
        Private Sub RichTextBox1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RichTextBox1.MouseUp
            ' A right or middle click, or a drag that selected text, toggles nothing.
            If e.Button <> MouseButtons.Left OrElse RichTextBox1.SelectionLength > 0 Then Return
            Dim position As Integer = RichTextBox1.GetCharIndexFromPosition(e.Location)
            For i As Integer = 0 To m_words.Count - 1
                ' A word covers Start up to but not including Start + Length, so a click outside
                ' every word changes nothing.
                If position >= m_words(i).Start AndAlso position < m_words(i).Start + m_words(i).Length Then
                    ' Remove returns False when the word was not a blank, and then it is added:
                    ' one click makes a blank, the next takes it away.
                    If Not m_picked.Remove(i) Then m_picked.Add(i)
                    HighlightWord(i)
                    ShowCount()
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' The blanks are the marked words and the words the tools pick; words picked by hand
        ''' before are let go.
        ''' </summary>
        Private Sub ButtonMarkWords_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMarkWords.Click
            Dim increment As Integer
            ' Item n is "n" after "None" at 0, so the selected index is the increment itself;
            ' "None" leaves 0, which PickWords treats as no increment.
            If ComboBoxIncrement.SelectedIndex > 0 Then increment = ComboBoxIncrement.SelectedIndex
            Dim specificWords As String = String.Empty
            ' Each line becomes one entry of PickWords' comma list; CRLF is replaced before LF, so
            ' the lines "river" and "bank" give "river,bank" with no stray carriage return.
            If CheckBoxSpecificRemove.Checked Then specificWords = TextBoxSpecificRemove.Text.Replace(vbCrLf, ",").Replace(vbLf, ",")
            ' Cleared first, so blanks picked by hand go; the marked words come back through
            ' m_marked.
            m_picked.Clear()
            For Each number As Integer In Cloze.PickWords(m_wordTexts, m_marked, increment, CInt(NumericUpDownMinimumLength.Value), specificWords)
                m_picked.Add(number)
            Next
            ShowBlanks()
        End Sub

        Private Sub ButtonClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
            m_picked.Clear()
            ShowBlanks()
        End Sub

        Private Sub CheckBoxSpecificRemove_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxSpecificRemove.CheckedChanged
            TextBoxSpecificRemove.Enabled = CheckBoxSpecificRemove.Checked
        End Sub

        Private Sub ShowBlanks()
            For i As Integer = 0 To m_words.Count - 1
                HighlightWord(i)
            Next
            ' Leaves the caret at the start with nothing selected.
            RichTextBox1.Select(0, 0)
            ShowCount()
        End Sub

        ''' <summary>
        ''' A blank is shown in red on gold; a word that is not a blank gets its own colour back.
        ''' </summary>
        Private Sub HighlightWord(ByVal index As Integer)
            Dim picked As Boolean = m_picked.Contains(index)
            RichTextBox1.Select(m_words(index).Start, m_words(index).Length)
            ' A word that is not a blank takes the box's background again.
            RichTextBox1.SelectionBackColor = If(picked, Color.Gold, RichTextBox1.BackColor)
            RichTextBox1.SelectionColor = If(picked, Color.Red, m_wordColors(index))
            ' Collapses the selection so the word is not left selected after its colours change.
            RichTextBox1.Select(m_words(index).Start, 0)
        End Sub

        Private Sub ShowCount()
            LabelCount.Text = m_picked.Count.ToString(CultureInfo.CurrentCulture) & " blank(s)"
        End Sub

#End Region

    End Class
End Namespace
