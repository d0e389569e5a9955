' A thesaurus dialog. The look-up button asks the thesaurus engine for terms matching the search
' text, stores them in myTerms and shows a label for each one in the meanings list. Pressing Enter
' in the search box or double-clicking a synonym runs the same look-up. Picking a meaning binds
' that term's synonyms to the synonyms list, picking a synonym fills the selection box, and the
' copy button puts that text on the clipboard. The meanings list and myTerms are filled in the
' same order, because a list index is used to find its term.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports Keyoti.Thesaurus.Model
Imports Keyoti.Thesaurus.Windows
Imports System.Windows.Forms
Imports ZallaLor.VocabularyWF5.MyCollections

Public Class FormThesaurus
    Private myThesaurus As New Thesaurus
    ''' <summary>
    ''' Holds the terms in the same order as the ListBoxMeanings items, so item i of the list
    ''' belongs to myTerms(i).
    ''' </summary>
    Private myTerms As New TCollection(Of Keyoti.Thesaurus.Model.Term)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Dim fontobj As System.Drawing.Font
        fontobj = System.Drawing.SystemFonts.MessageBoxFont
        ' Builds a new font from the name, size and style of the system message-box font, so the
        ' form uses it.
        Me.Font = New System.Drawing.Font(fontobj.Name, fontobj.Size, fontobj.Style)
    End Sub

    Private Sub ButtonLookUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLookUp.Click
        '
        ' Fill the listboxes
        '
        Dim myAlTerms As ArrayList = myThesaurus.ThesaurusEngine.GetMatchingTerms(TextBoxSearch.Text.Trim)
        Dim myTerm As Keyoti.Thesaurus.Model.Term
        Dim myString As String = String.Empty
        Dim ix As Integer

        myTerms.Clear()
        ListBoxMeanings.Items.Clear()
        ' Unbinding the synonyms list empties it, so it does not keep showing synonyms of the last
        ' search.
        ListBoxSynonyms.DataSource = Nothing
        'loop to strip out prefix in brackets and add gram class indication
        For i As Integer = 0 To myAlTerms.Count - 1
            myTerm = CType(myAlTerms.Item(i), Keyoti.Thesaurus.Model.Term)
            myTerms.Add(myTerm)
            If myTerm.Value.IndexOf("]", StringComparison.OrdinalIgnoreCase) > -1 Then
                ' The +2 skips the bracket and the character after it. For example, "[x] word" has
                ' "]" at index 2, so ix=4 and the label becomes "word (noun)" for a word type of
                ' "Noun".
                ix = myTerm.Value.IndexOf("]", StringComparison.OrdinalIgnoreCase) + 2
                If ix < myTerm.Value.Length() Then
                    myString = myTerm.Value.Substring(ix) & " (" & myTerm.WordType.ToLower(System.Globalization.CultureInfo.CurrentCulture) & ")"
                Else
                    ' Nothing follows the bracket, so the label is only the lower-cased word type.
                    myString = " (" & myTerm.WordType.ToLower(System.Globalization.CultureInfo.CurrentCulture) & ")"
                End If
            Else
                myString = myTerm.Value & " (" & myTerm.WordType.ToLower(System.Globalization.CultureInfo.CurrentCulture) & ")"
            End If
            ListBoxMeanings.Items.Add(myString)
        Next
    End Sub

    Private Sub ListBoxMeaningsSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxMeanings.SelectedIndexChanged
        '
        'Add synonyms to right hand listbox when meaning is selected on the left
        '

        Dim myListItemIndex As Integer = ListBoxMeanings.SelectedIndex
        ' SelectedIndex is -1 when nothing is selected, for example after a new look-up clears the
        ' list. The bounds check stops myTerms from being indexed out of range.
        If myListItemIndex < 0 OrElse myListItemIndex >= myTerms.Count Then Return
        Dim myTerm As Keyoti.Thesaurus.Model.Term = myTerms(myListItemIndex)

        ' The DataSource is released before Items.Clear, because the items of a data-bound ListBox
        ' cannot be changed directly.
        ListBoxSynonyms.DataSource = Nothing
        ListBoxSynonyms.Items.Clear()
        ListBoxSynonyms.DataSource = myTerm.Synonyms

    End Sub

    Private Sub ListBoxSynonymsSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxSynonyms.SelectedIndexChanged
        'Populate the selection field when user selects a synonym
        TextBoxSelection.Text = CStr(ListBoxSynonyms.SelectedValue)
    End Sub

    Private Sub ListBoxSynonymsDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxSynonyms.DoubleClick
        'allow user to get more synonyms by double-clicking a synonym
        TextBoxSearch.Text = CStr(ListBoxSynonyms.SelectedValue)
        ' Repeats the look-up with the chosen synonym as the new search, which rebuilds the
        ' meanings and clears the synonyms.
        ButtonLookUp_Click(Me, e)
    End Sub

    Private Sub ButtonCopyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCopy.Click
        'Text box to clipboard
        Clipboard.SetDataObject(TextBoxSelection.Text.Trim)
    End Sub

    Private Sub TextBoxSearchKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBoxSearch.KeyUp
        'search when user presses Enter
        If e.KeyCode = Keys.Enter Then
            ButtonLookUp_Click(Me, e)
        End If
    End Sub

    Private Sub FormThesaurus_HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.HelpButtonClicked
        'Help
        e.Cancel = True
        ' The path is the startup folder joined directly to FormWorkspace.HelpFile, and no
        ' separator is added here.
        Help.ShowHelp(Me, System.Windows.Forms.Application.StartupPath & FormWorkspace.HelpFile, "Thesaurus.htm")
    End Sub

    Private Sub FormThesaurus_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' A help request such as F1 opens the same Thesaurus topic as the help button.
        Help.ShowHelp(Me, System.Windows.Forms.Application.StartupPath & FormWorkspace.HelpFile, "Thesaurus.htm")
    End Sub

End Class
