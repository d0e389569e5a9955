Imports System.Windows.Forms
Imports Keyoti.RapidSpell
Imports Xunit
Imports ZallaLor.VocabularyWF5

''' <summary>
''' The spelling helpers: the misspellings the spelling activities print, and a check of a text
''' box through the spelling dialog with the program's own dialog view.
''' </summary>
Public Class SpellingTests

    ''' <summary>
    ''' GetMisspellings as SpellingChallenge calls it: the count asked for, all different from
    ''' each other and from the word, none of them a dictionary word, capitals as in the word; a
    ''' word too short for the spelling rules still gets its count.
    ''' </summary>
    <Fact>
    Public Sub MisspellingsAreDistinctNonWords()
        Dim checker As New RapidSpellChecker(RapidSpellChecker.DefaultDictionaryPath(), Nothing)
        ' "form" is taken many times: its typical misspellings are often words (from, farm, for).
        For Each word As String In {"Friend", "separate"}.Concat(Enumerable.Repeat("form", 10))
            Dim misspelt As String() = SpellingUtilities.GetMisspellings(word, 5)
            Assert.Equal(5, misspelt.Length)
            Assert.Equal(5, misspelt.Distinct(StringComparer.OrdinalIgnoreCase).Count())
            For Each candidate As String In misspelt
                Assert.False(String.Equals(candidate, word, StringComparison.OrdinalIgnoreCase), word & " gave itself")
                Assert.False(checker.LookUp(candidate), word & " gave the word " & candidate)
                Assert.Equal(Char.IsUpper(word(0)), Char.IsUpper(candidate(0)))
            Next
        Next

        Dim tiny As String() = SpellingUtilities.GetMisspellings("a", 4)
        Assert.Equal(4, tiny.Distinct().Count())
        Assert.DoesNotContain("a", tiny)
    End Sub

    ''' <summary>
    ''' A non-modal check of a text box through RapidSpellDialog, whose CreateDialogView handler
    ''' supplies the program's CustomGuiView (as the editors do): the view asks about each
    ''' misspelt word in turn, Change puts the suggestion chosen in the view's list in place of
    ''' the word, and after the last word the check ends, not cancelled, and the view is gone.
    ''' </summary>
    <Fact>
    Public Sub DialogChangesTheWordToTheChosenSuggestion()
        Using form As New Form, box As New TextBox
            form.Controls.Add(box)
            box.Text = "My freind and I wnet home."
            Dim dialog As RapidSpellDialog = SpellingUtilities.LoadRapidSpellDialogDictionary(New RapidSpellDialog)
            AddHandler dialog.CreateDialogView, Sub(sender, e) e.NewView = New CustomGuiView
            Dim finished As Keyoti.RapidSpell.Event.SpellCheckEventArgs = Nothing
            AddHandler dialog.SpellCheckFinished, Sub(sender, e) finished = e
            dialog.Modal = False
            dialog.ShowFinishedBoxAtEnd = False
            dialog.TextBoxBaseToCheck = box
            dialog.Check()

            Dim view As CustomGuiView = Assert.IsType(Of CustomGuiView)(dialog.UserInterfaceFormPresenter.View)
            Dim list As ListBox = FindControls(Of ListBox)(view).Single()
            Dim change As Button = FindControls(Of Button)(view).Single(Function(b) b.Text = dialog.Texts.ChangeButtonText)

            ' the first word, changed to the last of its suggestions (not the one selected first)
            Assert.Equal("freind", view.GetQueryCorrection())
            Dim suggestions As List(Of String) = list.Items.Cast(Of String)().ToList()
            Assert.Contains("friend", suggestions)
            Assert.True(suggestions.Count > 1, "suggestions " & suggestions.Count)
            Dim chosen As String = suggestions(suggestions.Count - 1)
            list.SelectedItem = chosen
            change.PerformClick()
            Assert.Equal("My " & chosen & " and I wnet home.", box.Text)
            Assert.Null(finished)

            ' the second word
            Assert.Equal("wnet", view.GetQueryCorrection())
            list.SelectedItem = "went"
            change.PerformClick()
            Assert.Equal("My " & chosen & " and I went home.", box.Text)
            Assert.NotNull(finished)
            Assert.False(finished.Cancelled)
            Assert.True(view.IsDisposed)
        End Using
    End Sub

    Private Shared Iterator Function FindControls(Of T As Control)(ByVal parent As Control) As IEnumerable(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then Yield DirectCast(child, T)
            For Each inner As T In FindControls(Of T)(child)
                Yield inner
            Next
        Next
    End Function

End Class
