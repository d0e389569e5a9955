' Stand-in for Keyoti Thesaurus's component (Keyoti.Thesaurus.Windows.Thesaurus): synonyms for the
' word at the caret of a text box, as menu items or through the thesaurus dialog, and the engine
' (ThesaurusEngine, MyThes data) for direct look-ups.

Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.Keyoti.Thesaurus.Windows

    Public Class Thesaurus
        Inherits Component

        Private ReadOnly m_engine As New ThesaurusEngine()
        Private m_dialogForm As ThesaurusDialogForm
        Private ReadOnly m_history As New Stack(Of String)
        Private m_currentWord As String = String.Empty
        Private m_wordStart As Integer
        Private m_wordLength As Integer
        Private m_busy As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

#Region " Settings "

        Public Property DialogFormProvider As DefaultDialogFormProvider = New DefaultDialogFormProvider()
        Public Property ThesaurusControlProvider As DefaultThesaurusControlProvider = New DefaultThesaurusControlProvider()
        ''' <summary>The text box whose word is looked up and replaced.</summary>
        Public Property TextBoxBase As TextBoxBase
        Public Property TextBoxBases As TextBoxBase()
        Public Property ThirdPartyTextComponent As Object
        Public Property ThirdPartyTextComponents As Object()

        Public ReadOnly Property ThesaurusEngine As ThesaurusEngine
            Get
                Return m_engine
            End Get
        End Property

#End Region

#Region " Words "

        Private Shared Function IsWordChar(ByVal text As String, ByVal i As Integer) As Boolean
            Dim c As Char = text(i)
            If Char.IsLetter(c) Then Return True
            ' an apostrophe or hyphen counts only between letters (don't, well-known)
            If (c = "'"c OrElse c = ChrW(&H2019) OrElse c = "-"c) AndAlso i > 0 AndAlso i + 1 < text.Length Then
                Return Char.IsLetter(text(i - 1)) AndAlso Char.IsLetter(text(i + 1))
            End If
            Return False
        End Function

        ''' <summary>The word at a caret position: {word ("" if none), start, length}.</summary>
        Public Function GetWord(ByVal position As Integer, ByVal text As String) As Object()
            If text Is Nothing Then text = String.Empty
            If position < 0 OrElse position > text.Length Then Throw New ArgumentOutOfRangeException("position")
            Dim s As Integer = position
            While s > 0 AndAlso IsWordChar(text, s - 1)
                s -= 1
            End While
            Dim e As Integer = position
            While e < text.Length AndAlso IsWordChar(text, e)
                e += 1
            End While
            Return New Object() {text.Substring(s, e - s), s, e - s}
        End Function

        ''' <summary>The selected text, or else the word at the caret, of TextBoxBase (sets the range to replace).</summary>
        Private Function WordOfTextBox() As String
            Dim box As TextBoxBase = TextBoxBase
            If box.SelectionLength > 0 Then
                ' The selected word without the spaces a double-click takes with it.
                Dim selected As String = box.SelectedText
                m_wordStart = box.SelectionStart + (selected.Length - selected.TrimStart().Length)
                m_wordLength = selected.Trim().Length
                Return selected.Trim()
            End If
            Dim found() As Object = GetWord(box.SelectionStart, box.Text)
            m_wordStart = CInt(found(1))
            m_wordLength = CInt(found(2))
            Return CStr(found(0))
        End Function

        ''' <summary>Puts <paramref name="replacement"/> where the looked-up word stands, keeping a leading capital.</summary>
        Private Sub ReplaceWord(ByVal box As TextBoxBase, ByVal start As Integer, ByVal length As Integer, ByVal replacement As String)
            If box Is Nothing OrElse String.IsNullOrEmpty(replacement) OrElse start + length > box.TextLength Then Return
            Dim original As String = box.Text.Substring(start, length)
            If original.Length > 0 AndAlso Char.IsUpper(original(0)) Then
                replacement = Char.ToUpper(replacement(0)) & replacement.Substring(1)
            End If
            box.Select(start, length)
            box.SelectedText = replacement
        End Sub

        ''' <summary>Synonyms of the word at the caret of TextBoxBase as menu items (a click puts the synonym in
        ''' place of the word); Nothing when there are none.</summary>
        Public Function GetSuggestionToolStripItems() As ToolStripItem()
            Dim box As TextBoxBase = TextBoxBase
            Dim word As String = WordOfTextBox()
            If word.Length = 0 Then Return Nothing
            Dim start As Integer = m_wordStart
            Dim length As Integer = m_wordLength
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim items As New List(Of ToolStripItem)
            For Each term As Model.Term In m_engine.GetMatchingTerms(word)
                For Each synonym As String In term.Synonyms
                    If items.Count >= 20 Then Exit For
                    If Not seen.Add(synonym) Then Continue For
                    Dim item As New ToolStripMenuItem(synonym)
                    Dim replacement As String = synonym
                    AddHandler item.Click, Sub(sender As Object, e As System.EventArgs) ReplaceWord(box, start, length, replacement)
                    items.Add(item)
                Next
            Next
            If items.Count = 0 Then Return Nothing
            Return items.ToArray()
        End Function

#End Region

#Region " Dialog "

        ''' <summary>The thesaurus dialog (made by the providers on first use).</summary>
        Public ReadOnly Property DialogForm As ThesaurusDialogForm
            Get
                If m_dialogForm Is Nothing OrElse m_dialogForm.IsDisposed Then
                    Dim control As IThesaurusControl = ThesaurusControlProvider.CreateThesaurusControl()
                    m_dialogForm = DialogFormProvider.CreateDialogForm(control)
                    AddHandler control.LookUpButton.Click, AddressOf LookUpButtonClick
                    AddHandler control.PreviousButton.Click, AddressOf PreviousButtonClick
                    AddHandler control.ReplaceButton.Click, AddressOf ReplaceButtonClick
                    AddHandler control.CancelButton.Click, AddressOf CancelButtonClick
                    AddHandler control.MeaningsListBox.SelectedIndexChanged, AddressOf MeaningSelected
                    AddHandler control.SynonymsListBox.SelectedIndexChanged, AddressOf SynonymSelected
                    AddHandler control.SynonymsListBox.DoubleClick, AddressOf SynonymDoubleClick
                    AddHandler control.LookUpListComboBox.SelectedIndexChanged, AddressOf LookUpListSelected
                End If
                Return m_dialogForm
            End Get
        End Property

        Private ReadOnly Property Control As IThesaurusControl
            Get
                Return DialogForm.ThesaurusControl
            End Get
        End Property

        ''' <summary>Opens the thesaurus on the word at the caret of TextBoxBase; Replace puts the chosen synonym in its place.</summary>
        Public Function ShowDialog() As DialogResult
            Dim form As ThesaurusDialogForm = DialogForm
            Dim word As String = String.Empty
            If TextBoxBase IsNot Nothing Then word = WordOfTextBox()
            m_history.Clear()
            m_currentWord = String.Empty
            m_busy = True
            Try
                Control.LookUpListComboBox.Items.Clear()
                Control.ReplaceTextBox.Text = String.Empty
                Control.MeaningsListBox.DataSource = Nothing
                Control.SynonymsListBox.DataSource = Nothing
            Finally
                m_busy = False
            End Try
            If word.Length > 0 Then LookUp(word, False)
            Control.PreviousButton.Enabled = False
            Dim owner As IWin32Window = Nothing
            If TextBoxBase IsNot Nothing Then owner = TextBoxBase.FindForm()
            Return form.ShowDialog(owner)
        End Function

        ''' <summary>Shows the meanings of a word (the first meaning's synonyms follow).</summary>
        Private Sub LookUp(ByVal word As String, ByVal remember As Boolean)
            word = word.Trim()
            If word.Length = 0 OrElse String.Equals(word, m_currentWord, StringComparison.OrdinalIgnoreCase) Then Return
            If remember AndAlso m_currentWord.Length > 0 Then m_history.Push(m_currentWord)
            m_currentWord = word
            Dim terms As ArrayList = m_engine.GetMatchingTerms(word)
            m_busy = True
            Try
                Dim combo As ComboBox = Control.LookUpListComboBox
                If Not combo.Items.Contains(word) Then combo.Items.Add(word)
                combo.SelectedItem = word
                Control.SynonymsListBox.DataSource = Nothing
                Control.MeaningsListBox.DataSource = Nothing
                Control.MeaningsListBox.Items.Clear()
                Control.MeaningsListBox.DataSource = terms
            Finally
                m_busy = False
            End Try
            If terms.Count > 0 Then
                Control.MeaningsListBox.SelectedIndex = 0
                MeaningSelected(Me, System.EventArgs.Empty)
            Else
                Control.SynonymsListBox.Items.Clear()
                Control.ReplaceTextBox.Text = word
            End If
            Control.PreviousButton.Enabled = m_history.Count > 0
        End Sub

        Private Sub MeaningSelected(ByVal sender As Object, ByVal e As System.EventArgs)
            If m_busy Then Return
            Dim term As Model.Term = TryCast(Control.MeaningsListBox.SelectedItem, Model.Term)
            If term Is Nothing Then Return
            Control.SynonymsListBox.DataSource = Nothing
            Control.SynonymsListBox.Items.Clear()
            Control.SynonymsListBox.DataSource = term.Synonyms
            If term.Synonyms.Count > 0 Then
                Control.SynonymsListBox.SelectedIndex = 0
                Control.ReplaceTextBox.Text = CStr(term.Synonyms(0))
            End If
        End Sub

        Private Sub SynonymSelected(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim synonym As String = TryCast(Control.SynonymsListBox.SelectedItem, String)
            If synonym IsNot Nothing Then Control.ReplaceTextBox.Text = synonym
        End Sub

        Private Sub SynonymDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim synonym As String = TryCast(Control.SynonymsListBox.SelectedItem, String)
            If synonym IsNot Nothing Then LookUp(synonym, True)
        End Sub

        Private Sub LookUpListSelected(ByVal sender As Object, ByVal e As System.EventArgs)
            If m_busy Then Return
            LookUp(Control.LookUpListComboBox.Text, True)
        End Sub

        Private Sub LookUpButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
            LookUp(Control.ReplaceTextBox.Text, True)
        End Sub

        Private Sub PreviousButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
            If m_history.Count = 0 Then Return
            Dim previous As String = m_history.Pop()
            m_currentWord = String.Empty
            LookUp(previous, False)
        End Sub

        Private Sub ReplaceButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
            ReplaceWord(TextBoxBase, m_wordStart, m_wordLength, Control.ReplaceTextBox.Text.Trim())
            DialogForm.DialogResult = DialogResult.OK
        End Sub

        Private Sub CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
            DialogForm.DialogResult = DialogResult.Cancel
        End Sub

#End Region

    End Class

End Namespace
