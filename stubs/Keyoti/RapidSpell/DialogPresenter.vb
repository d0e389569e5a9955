' Stand-in for Keyoti RapidSpell's dialog presenter (RapidSpellDialog.UserInterfaceFormPresenter):
' drives an IDialogView through one check of a text box - shows each misspelt word in its sentence
' with suggestions, and carries out Ignore, Ignore All, Add, Change, Change All, Undo and Cancel.

Imports System.Drawing
Imports System.Windows.Forms
Imports Keyoti.RapidSpell.Common

Namespace Global.Keyoti.RapidSpell.DialogViews

    ''' <summary>
    ''' Run finds the first misspelt word before any view exists, and ends at once without a view
    ''' when there is none and AlwaysShowDialog is off. Otherwise DialogView_Load shows that word or
    ''' ends the check. Each action handler pushes an UndoStep and then calls MoveNext, which shows
    ''' the next word or calls EndCheck. The m_finished and m_cleanedUp flags keep ending and
    ''' Cleanup to one run each. A modal check is cleaned up by Run after ShowDialog returns, and a
    ''' modeless one by EndCheck; a user close of a modeless view only unregisters and reports the
    ''' cancellation, without disposing the view or showing the finished box.
    ''' </summary>
    Public Class DialogPresenter
        Implements IDialogViewEventHandler

        Private Enum StepKind
            Ignore
            IgnoreAll
            Add
            Change
            ChangeAll
            AutoChange
        End Enum

        ''' <summary>One thing done during the check, as Undo needs it.</summary>
        Private Class UndoStep
            Public Kind As StepKind
            Public Start As Integer
            Public Word As String
            Public Replacement As String
        End Class

        Private ReadOnly m_dialog As RapidSpellDialog
        Private ReadOnly m_box As TextBoxBase
        Private ReadOnly m_undo As New Stack(Of UndoStep)
        Private m_checker As RapidSpellChecker
        Private m_view As IDialogView
        Private m_current As TextWord
        Private m_hasSuggestions As Boolean
        Private m_settingQuery As Boolean
        Private m_finished As Boolean
        Private m_cleanedUp As Boolean
        Private m_cancelled As Boolean

        Friend Sub New(ByVal dialog As RapidSpellDialog, ByVal box As TextBoxBase)
            m_dialog = dialog
            m_box = box
        End Sub

        ''' <summary>True if the user cancelled (or closed) the dialog before the end of the text.</summary>
        Public ReadOnly Property Cancelled As Boolean
            Get
                Return m_cancelled
            End Get
        End Property

        ''' <summary>The view in use during the check (Nothing before and when there was nothing to show).</summary>
        Public ReadOnly Property View As IDialogView
            Get
                Return m_view
            End Get
        End Property

#Region " Running "

        Friend Sub Run()
            m_checker = m_dialog.CreateChecker()
            m_current = FindNext(0)
            If m_current Is Nothing AndAlso Not m_dialog.AlwaysShowDialog Then
                m_finished = True
                Cleanup()
                Return
            End If

            Dim args As New Keyoti.RapidSpell.Event.CreateDialogViewEventArgs()
            m_dialog.OnCreateDialogView(args)
            m_view = If(args.NewView, New DefaultDialogView())
            SetUpView()
            m_view.RegisterEvents(Me)
            PlaceView()

            If m_dialog.Modal Then
                m_view.ShowDialog(Owner())
                m_finished = True
                Cleanup()
            Else
                m_view.Show()
            End If
        End Sub

        Private Function Owner() As Form
            If m_dialog.ModalOwner IsNot Nothing Then Return m_dialog.ModalOwner
            Return m_box.FindForm()
        End Function

        Private Sub SetUpView()
            Dim texts As DialogTexts = m_dialog.Texts
            m_view.Title = texts.DialogTitleText
            m_view.IgnoreButtonText = texts.IgnoreButtonText
            m_view.IgnoreAllButtonText = texts.IgnoreAllButtonText
            m_view.AddButtonText = texts.AddButtonText
            m_view.ChangeButtonText = texts.ChangeButtonText
            m_view.ChangeAllButtonText = texts.ChangeAllButtonText
            m_view.CancelButtonText = texts.CancelButtonText
            m_view.OptionsButtonText = texts.OptionsButtonText
            m_view.UndoButtonText = texts.UndoButtonText
            m_view.NotInDictionaryLabelText = texts.NotInDictionaryLabelText
            m_view.SuggestionsLabelText = texts.SuggestionsLabelText
            m_view.ShowOptionsButton = m_dialog.ShowOptionsButton AndAlso m_dialog.OptionsEnabled
            m_view.ShowUndoButton = m_dialog.ShowUndoButton
            m_view.UndoButtonEnabled = False
            m_view.QueryTextBoxMultiline = m_dialog.QueryTextBoxMultiline
            m_view.AddButtonVisible = True
        End Sub

        ''' <summary>Opens the view where the dialog was left, or else centred on the text box's form.</summary>
        Private Sub PlaceView()
            If m_dialog.Location <> Point.Empty Then
                m_view.Location = m_dialog.Location
                Return
            End If
            Dim ownerForm As Form = Owner()
            Dim viewForm As Form = TryCast(m_view, Form)
            If ownerForm IsNot Nothing AndAlso viewForm IsNot Nothing Then
                m_view.Location = New Point(ownerForm.Left + Math.Max(0, (ownerForm.Width - viewForm.Width) \ 2),
                                            ownerForm.Top + Math.Max(0, (ownerForm.Height - viewForm.Height) \ 2))
            End If
        End Sub

        ''' <summary>The next misspelt word at or after <paramref name="fromIndex"/>, applying Change All choices on the way.</summary>
        Private Function FindNext(ByVal fromIndex As Integer) As TextWord
            Do
                Dim word As TextWord = m_checker.NextBadWord(m_box.Text, fromIndex, m_dialog.IgnoreAllWords)
                If word Is Nothing Then Return Nothing
                Dim replacement As String = Nothing
                If m_dialog.ChangeAllWords.TryGetValue(word.Text, replacement) Then
                    ReplaceInBox(word.Start, word.Text, replacement)
                    m_undo.Push(New UndoStep With {.Kind = StepKind.AutoChange, .Start = word.Start, .Word = word.Text, .Replacement = replacement})
                    fromIndex = word.Start + replacement.Length
                    Continue Do
                End If
                Return word
            Loop
        End Function

        Private Sub ReplaceInBox(ByVal start As Integer, ByVal oldText As String, ByVal newText As String)
            Dim text As String = m_box.Text
            If start + oldText.Length > text.Length OrElse String.CompareOrdinal(text, start, oldText, 0, oldText.Length) <> 0 Then Return
            m_box.Select(start, oldText.Length)
            m_box.SelectedText = newText
        End Sub

        ''' <summary>Shows the current word in its sentence, with suggestions, and marks it in the text box.</summary>
        Private Sub ShowCurrent()
            Dim text As String = m_box.Text
            Dim word As TextWord = m_current
            Dim before As String = String.Empty
            Dim after As String = String.Empty
            If m_dialog.ShowContextSentence Then
                Dim range As Integer = Math.Max(50, m_dialog.ConsiderationRange)
                Dim s As Integer = word.Start
                While s > 0 AndAlso word.Start - s < range AndAlso (".!?" & vbCr & vbLf).IndexOf(text(s - 1)) < 0
                    s -= 1
                End While
                While s < word.Start AndAlso Char.IsWhiteSpace(text(s))
                    s += 1
                End While
                Dim e As Integer = word.End
                While e < text.Length AndAlso e - word.End < range AndAlso (vbCr & vbLf).IndexOf(text(e)) < 0
                    e += 1
                    If ".!?".IndexOf(text(e - 1)) >= 0 Then Exit While
                End While
                before = text.Substring(s, word.Start - s)
                after = text.Substring(word.End, e - word.End)
            End If

            Dim suggestions As ArrayList = m_checker.FindSuggestions(word.Text)
            m_hasSuggestions = suggestions.Count > 0
            m_settingQuery = True
            Try
                m_view.SetQuery(before, word.Text, after)
                m_view.SuggestionsListEnabled = m_hasSuggestions
                If m_hasSuggestions Then
                    m_view.SuggestionsListItems = CType(suggestions.ToArray(GetType(String)), String())
                Else
                    m_view.SuggestionsListItems = New String() {m_dialog.Texts.NoSuggestionsText}
                    m_view.SuggestionsListDeselect()
                End If
                m_view.SuggestionsLabelEnabled = m_hasSuggestions
                m_view.ChangeButtonEnabled = m_hasSuggestions
                m_view.ChangeAllButtonEnabled = m_hasSuggestions
                m_view.IgnoreButtonEnabled = True
                m_view.IgnoreAllButtonEnabled = True
                m_view.AddButtonEnabled = True
                m_view.UndoButtonEnabled = m_undo.Count > 0
                If Not m_hasSuggestions Then m_view.IgnoreButtonSelect()
            Finally
                m_settingQuery = False
            End Try

            m_box.Select(word.Start, word.Length)
            m_box.ScrollToCaret()
        End Sub

        Private Sub MoveNext(ByVal fromIndex As Integer)
            m_current = FindNext(fromIndex)
            If m_current Is Nothing Then
                EndCheck(False)
            Else
                ShowCurrent()
            End If
        End Sub

        Private Sub EndCheck(ByVal cancelled As Boolean)
            If m_finished Then Return
            m_cancelled = cancelled
            m_finished = True
            If m_view IsNot Nothing AndAlso Not m_view.IsDisposed Then
                m_dialog.Location = m_view.Location
                Dim viewForm As Form = TryCast(m_view, Form)
                If m_dialog.Modal AndAlso viewForm IsNot Nothing Then
                    ' A modal view is ended through its DialogResult: Mono ignores Close() while
                    ' another modal form (the editor that started the check) is the active window.
                    viewForm.DialogResult = If(cancelled, DialogResult.Cancel, DialogResult.OK)
                Else
                    m_view.Close()
                End If
            End If
            If Not m_dialog.Modal Then Cleanup()
        End Sub

        ''' <summary>Ends the check: lets go of the view, tells the form, and shows the finished box.</summary>
        Private Sub Cleanup()
            If m_cleanedUp Then Return
            m_cleanedUp = True
            If m_view IsNot Nothing Then
                m_view.UnregisterEvents(Me)
                If Not m_view.IsDisposed Then
                    m_dialog.Location = m_view.Location
                    If m_dialog.ModalAutoDispose OrElse Not m_dialog.Modal Then m_view.Dispose()
                End If
            End If
            m_dialog.OnSpellCheckFinished(New Keyoti.RapidSpell.Event.SpellCheckEventArgs(m_cancelled))
            If Not m_cancelled AndAlso m_dialog.ShowFinishedBoxAtEnd Then
                MessageBox.Show(Owner(), m_dialog.Texts.CheckCompletePopUpText, m_dialog.Texts.CheckCompletePopUpTitle,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Sub

        ''' <summary>The replacement the user chose: the edited query text, else the selected suggestion.</summary>
        Private Function ChosenReplacement() As String
            Dim typed As String = m_view.GetQueryCorrection()
            If typed <> m_current.Text Then Return typed
            Dim chosen As String = m_view.SuggestionsListSelectedItem
            If m_hasSuggestions AndAlso Not String.IsNullOrEmpty(chosen) Then Return chosen
            Return typed
        End Function

#End Region

#Region " View events "

        Public Sub DialogView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_Load
            If m_current Is Nothing Then
                EndCheck(False)
            Else
                ShowCurrent()
            End If
        End Sub

        Public Sub DialogView_QueryTextBoxEnter(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_QueryTextBoxEnter
            ' Entering the query box changes nothing; an edit there is caught by TextChanged.
        End Sub

        Public Sub DialogView_QueryTextBoxTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_QueryTextBoxTextChanged
            If m_settingQuery OrElse m_current Is Nothing OrElse m_finished Then Return
            Dim typed As String
            Try
                typed = m_view.GetQueryCorrection()
            Catch ex As ArgumentOutOfRangeException
                Return
            End Try
            If typed <> m_current.Text Then
                ' an edited word is what Change will use
                m_view.SuggestionsListDeselect()
                m_view.ChangeButtonEnabled = True
                m_view.ChangeAllButtonEnabled = True
            End If
        End Sub

        Public Sub DialogView_IgnoreButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_IgnoreButtonClick
            If m_current Is Nothing Then Return
            m_undo.Push(New UndoStep With {.Kind = StepKind.Ignore, .Start = m_current.Start, .Word = m_current.Text})
            MoveNext(m_current.End)
        End Sub

        Public Sub DialogView_IgnoreAllButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_IgnoreAllButtonClick
            If m_current Is Nothing Then Return
            m_dialog.IgnoreAllWords.Add(m_current.Text)
            m_undo.Push(New UndoStep With {.Kind = StepKind.IgnoreAll, .Start = m_current.Start, .Word = m_current.Text})
            MoveNext(m_current.End)
        End Sub

        Public Sub DialogView_AddButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_AddButtonClick
            If m_current Is Nothing Then Return
            m_checker.AddWord(m_current.Text)
            m_undo.Push(New UndoStep With {.Kind = StepKind.Add, .Start = m_current.Start, .Word = m_current.Text})
            MoveNext(m_current.End)
        End Sub

        Public Sub DialogView_ChangeButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_ChangeButtonClick
            If m_current Is Nothing Then Return
            Dim replacement As String = ChosenReplacement()
            ReplaceInBox(m_current.Start, m_current.Text, replacement)
            m_undo.Push(New UndoStep With {.Kind = StepKind.Change, .Start = m_current.Start, .Word = m_current.Text, .Replacement = replacement})
            MoveNext(m_current.Start + replacement.Length)
        End Sub

        Public Sub DialogView_ChangeAllButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_ChangeAllButtonClick
            If m_current Is Nothing Then Return
            Dim replacement As String = ChosenReplacement()
            m_dialog.ChangeAllWords(m_current.Text) = replacement
            ReplaceInBox(m_current.Start, m_current.Text, replacement)
            m_undo.Push(New UndoStep With {.Kind = StepKind.ChangeAll, .Start = m_current.Start, .Word = m_current.Text, .Replacement = replacement})
            MoveNext(m_current.Start + replacement.Length)
        End Sub

        Public Sub DialogView_SuggestionsListDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_SuggestionsListDoubleClick
            If m_hasSuggestions Then DialogView_ChangeButtonClick(sender, e)
        End Sub

        Public Sub DialogView_CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_CancelButtonClick
            EndCheck(True)
        End Sub

        Public Sub DialogView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Implements IDialogViewEventHandler.DialogView_Closing
            ' Closed by the user (title-bar button or Esc) before the end: the check is cancelled.
            If Not m_finished Then
                m_cancelled = True
                m_finished = True
                m_dialog.Location = m_view.Location
                If Not m_dialog.Modal Then
                    m_view.UnregisterEvents(Me)
                    m_dialog.OnSpellCheckFinished(New Keyoti.RapidSpell.Event.SpellCheckEventArgs(True))
                    m_cleanedUp = True
                End If
            End If
        End Sub

        Public Sub DialogView_OptionsButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_OptionsButtonClick
            ' This stand-in has no options form: the view shows the button only when OptionsEnabled
            ' is set, and the checking options are the component's properties.
        End Sub

        Public Sub DialogView_UndoButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDialogViewEventHandler.DialogView_UndoButtonClick
            If m_undo.Count = 0 Then Return
            Dim backTo As Integer = -1
            While m_undo.Count > 0 AndAlso backTo < 0
                Dim undoStep As UndoStep = m_undo.Pop()
                Select Case undoStep.Kind
                    Case StepKind.AutoChange
                        ReplaceInBox(undoStep.Start, undoStep.Replacement, undoStep.Word)
                    Case StepKind.Change
                        ReplaceInBox(undoStep.Start, undoStep.Replacement, undoStep.Word)
                        backTo = undoStep.Start
                    Case StepKind.ChangeAll
                        ReplaceInBox(undoStep.Start, undoStep.Replacement, undoStep.Word)
                        m_dialog.ChangeAllWords.Remove(undoStep.Word)
                        backTo = undoStep.Start
                    Case StepKind.IgnoreAll
                        m_dialog.IgnoreAllWords.Remove(undoStep.Word)
                        backTo = undoStep.Start
                    Case StepKind.Add
                        m_checker.UserDictionary.Remove(undoStep.Word)
                        backTo = undoStep.Start
                    Case Else
                        backTo = undoStep.Start
                End Select
            End While
            ' an Ignore is undone by stopping at its word again, so the word itself is not skipped
            Dim word As TextWord = Nothing
            For Each w As TextWord In WordParser.GetWords(m_box.Text, Math.Max(0, backTo))
                If w.Start >= backTo Then
                    word = w
                    Exit For
                End If
            Next
            If word IsNot Nothing AndAlso Not m_checker.LookUp(word.Text) Then
                m_current = word
                ShowCurrent()
            Else
                MoveNext(Math.Max(0, backTo))
            End If
        End Sub

#End Region

    End Class

End Namespace
