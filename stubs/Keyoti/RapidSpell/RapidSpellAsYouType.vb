' Stand-in for Keyoti RapidSpell's RapidSpellAsYouType (Keyoti.RapidSpell.RapidSpellAsYouType): the
' check-as-you-type component. It takes all its settings and the text boxes it watches, but draws no
' underline; what it does offer is GetSuggestionsToolStripItems, the corrections for the word at
' the caret as menu items, checked through the same RapidSpellChecker as the dialog.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Keyoti.RapidSpell.Common

Namespace Global.Keyoti.RapidSpell

    Public Class RapidSpellAsYouType
        Inherits Component

        Private ReadOnly m_textBoxes As New List(Of TextBoxBase)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

#Region " Settings "

        Public Property AddMenuText As String = "Add"
        Public Property AllowAnyCase As Boolean
        Public Property AllowMixedCase As Boolean
        Public Property AutoCorrectEnabled As Boolean = True
        Public Property CheckAsYouType As Boolean = True
        Public Property CheckCompoundWords As Boolean
        Public Property CheckDisabledTextBoxes As Boolean
        Public Property CheckReadOnlyTextBoxes As Boolean
        Public Property ConsiderationRange As Integer = 500
        Public Property ContextMenuStripEnabled As Boolean = True
        ''' <summary>The Hunspell .dic file to check against (Nothing = en_US).</summary>
        Public Property DictFilePath As String
        Public Property FindCapitalizedSuggestions As Boolean
        Public Property GUILanguage As LanguageType = LanguageType.English
        Public Property IgnoreAllMenuText As String = "Ignore All"
        Public Property IgnoreCapitalizedWords As Boolean
        Public Property IgnoreIncorrectSentenceCapitalization As Boolean
        Public Property IgnoreInEnglishLowerCaseI As Boolean
        Public Property IgnoreMenuText As String = "Ignore"
        Public Property IgnoreURLsAndEmailAddresses As Boolean = True
        Public Property IgnoreWordsWithDigits As Boolean = True
        Public Property IgnoreXML As Boolean
        Public Property IncludeUserDictionaryInSuggestions As Boolean
        Public Property LanguageParser As LanguageType = LanguageType.English
        Public Property LookIntoHyphenatedText As Boolean = True
        Public Property OptionsEnabled As Boolean
        Public Property OptionsFileName As String
        Public Property OptionsStorageLocation As Options.UserOptions.StorageType
        Public Property RemoveDuplicateWordText As String = "Remove duplicate word"
        Public Property SeparateHyphenWords As Boolean
        Public Property ShowAddMenuOption As Boolean = True
        Public Property ShowCutCopyPasteMenuOnTextBoxBase As Boolean = True
        Public Property ShowSuggestionsContextMenu As Boolean
        Public Property ShowSuggestionsWhenTextIsSelected As Boolean
        Public Property SuggestionsMethod As SuggestionsMethodType = SuggestionsMethodType.HashingSuggestions
        Public Property SuggestSplitWords As Boolean = True
        Public Property TextComponent As Object
        Public Property UnderlineColor As Color = Color.Red
        Public Property UnderlineStyle As UnderlineStyle = UnderlineStyle.Squiggle
        Public Property UpdateAllTextBoxes As Boolean = True
        ''' <summary>Text file that keeps the words added with "Add".</summary>
        Public Property UserDictionaryFile As String
        Public Property V2Parser As Boolean = True
        Public Property WarnDuplicates As Boolean = True

        ''' <summary>The text box watched (setting one adds it to the watched boxes).</summary>
        Public Property TextBoxBase As TextBoxBase
            Get
                If m_textBoxes.Count = 0 Then Return Nothing
                Return m_textBoxes(m_textBoxes.Count - 1)
            End Get
            Set(ByVal value As TextBoxBase)
                If value IsNot Nothing Then AddTextBoxBase(value)
            End Set
        End Property

#End Region

        ''' <summary>Words the user chose "Ignore All" for (shared with a coupled dialog).</summary>
        Friend Property IgnoreAllWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public Sub AddTextBoxBase(ByVal box As TextBoxBase)
            If box IsNot Nothing AndAlso Not m_textBoxes.Contains(box) Then m_textBoxes.Add(box)
        End Sub

        Public Sub RemoveAllTextComponents()
            m_textBoxes.Clear()
            TextComponent = Nothing
        End Sub

        ''' <summary>A checker set up with this component's dictionary and options.</summary>
        Public Function CreateChecker() As RapidSpellChecker
            Dim checker As New RapidSpellChecker(DictFilePath, UserDictionaryFile)
            checker.IgnoreWordsWithDigits = IgnoreWordsWithDigits
            checker.IgnoreURLsAndEmailAddresses = IgnoreURLsAndEmailAddresses
            checker.IgnoreCapitalizedWords = IgnoreCapitalizedWords
            checker.AllowAnyCase = AllowAnyCase
            checker.IncludeUserDictionaryInSuggestions = IncludeUserDictionaryInSuggestions
            Return checker
        End Function

        ''' <summary>The watched text box that has the focus, else the one added last.</summary>
        Private Function CurrentTextBox() As TextBoxBase
            For Each box As TextBoxBase In m_textBoxes
                If box.Focused Then Return box
            Next
            Return TextBoxBase
        End Function

        ''' <summary>
        ''' Menu items for the misspelt word at the caret of the watched text box: its suggestions
        ''' (a click puts the suggestion in place of the word), then Ignore All and Add. Nothing when
        ''' no text box is watched or the word is spelt right.
        ''' </summary>
        Public Function GetSuggestionsToolStripItems() As ToolStripItem()
            Dim box As TextBoxBase = CurrentTextBox()
            If box Is Nothing Then Return Nothing
            Dim word As TextWord
            If box.SelectionLength > 0 Then
                ' a selection of one whole word (as a grid cell shows when its edit begins) is
                ' that word; a longer selection offers nothing unless ShowSuggestionsWhenTextIsSelected
                Dim selected As List(Of TextWord) = WordParser.GetWords(box.SelectedText)
                If selected.Count = 1 AndAlso selected(0).Text = box.SelectedText.Trim() Then
                    word = New TextWord(box.SelectionStart + selected(0).Start, selected(0).Text, selected(0).IsAddress)
                ElseIf ShowSuggestionsWhenTextIsSelected Then
                    word = WordParser.GetWordAt(box.Text, box.SelectionStart)
                Else
                    Return Nothing
                End If
            Else
                word = WordParser.GetWordAt(box.Text, box.SelectionStart)
            End If
            If word Is Nothing Then Return Nothing
            Dim checker As RapidSpellChecker = CreateChecker()
            If checker.IsIgnorable(word) OrElse IgnoreAllWords.Contains(word.Text) OrElse checker.LookUp(word.Text) Then Return Nothing

            Dim items As New List(Of ToolStripItem)
            For Each suggestion As String In checker.FindSuggestions(word.Text)
                Dim item As New ToolStripMenuItem(suggestion)
                Dim replacement As String = suggestion
                AddHandler item.Click, Sub(sender As Object, e As System.EventArgs) ReplaceWord(box, word, replacement)
                items.Add(item)
            Next
            If items.Count = 0 Then
                Dim none As New ToolStripMenuItem("No suggestions")
                none.Enabled = False
                items.Add(none)
            End If
            items.Add(New ToolStripSeparator())
            Dim ignoreAll As New ToolStripMenuItem(IgnoreAllMenuText)
            AddHandler ignoreAll.Click, Sub(sender As Object, e As System.EventArgs) IgnoreAllWords.Add(word.Text)
            items.Add(ignoreAll)
            If ShowAddMenuOption Then
                Dim add As New ToolStripMenuItem(AddMenuText)
                AddHandler add.Click, Sub(sender As Object, e As System.EventArgs) checker.AddWord(word.Text)
                items.Add(add)
            End If
            Return items.ToArray()
        End Function

        Private Shared Sub ReplaceWord(ByVal box As TextBoxBase, ByVal word As TextWord, ByVal replacement As String)
            Dim text As String = box.Text
            ' the word must still stand where it was when the menu was built
            If word.End > text.Length OrElse String.CompareOrdinal(text, word.Start, word.Text, 0, word.Length) <> 0 Then Return
            box.Select(word.Start, word.Length)
            box.SelectedText = replacement
        End Sub

    End Class

    ''' <summary>Stand-in for Keyoti RapidSpell's RapidSpellAYTDialogCoupler: makes a dialog and an
    ''' as-you-type checker share their "Ignore All" words.</summary>
    Public Class RapidSpellAYTDialogCoupler
        Inherits Component

        Private m_asYouType As RapidSpellAsYouType
        Private m_dialog As RapidSpellDialog

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property RapidSpellAsYouType As RapidSpellAsYouType
            Get
                Return m_asYouType
            End Get
            Set(ByVal value As RapidSpellAsYouType)
                m_asYouType = value
                Couple()
            End Set
        End Property

        Public Property RapidSpellDialog As RapidSpellDialog
            Get
                Return m_dialog
            End Get
            Set(ByVal value As RapidSpellDialog)
                m_dialog = value
                Couple()
            End Set
        End Property

        Private Sub Couple()
            If m_asYouType IsNot Nothing AndAlso m_dialog IsNot Nothing Then
                m_asYouType.IgnoreAllWords.UnionWith(m_dialog.IgnoreAllWords)
                m_dialog.IgnoreAllWords = m_asYouType.IgnoreAllWords
            End If
        End Sub

    End Class

End Namespace

Namespace Global.Keyoti.RapidSpell.Grid

    ''' <summary>Stand-in for Keyoti RapidSpell's DataGridView_AYT_Manager: hands each text cell
    ''' editor of a grid to an as-you-type checker while it is shown.</summary>
    Public Class DataGridView_AYT_Manager
        Implements IDisposable

        Private ReadOnly m_grid As DataGridView
        Private ReadOnly m_asYouType As RapidSpellAsYouType

        Public Sub New(ByVal grid As DataGridView, ByVal asYouType As RapidSpellAsYouType)
            m_grid = grid
            m_asYouType = asYouType
            AddHandler m_grid.EditingControlShowing, AddressOf EditingControlShowing
        End Sub

        Private Sub EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
            Dim box As TextBoxBase = TryCast(e.Control, TextBoxBase)
            If box IsNot Nothing Then
                m_asYouType.RemoveAllTextComponents()
                m_asYouType.AddTextBoxBase(box)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveHandler m_grid.EditingControlShowing, AddressOf EditingControlShowing
        End Sub

    End Class

End Namespace
