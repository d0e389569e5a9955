' Stand-in for Keyoti RapidSpell's RapidSpellDialog (Keyoti.RapidSpell.RapidSpellDialog): the
' spell-check dialog component. Check() walks the misspelt words of TextBoxBaseToCheck through a
' dialog view (IDialogView) - the form's CreateDialogView handler may supply its own view (the
' program's CustomGuiView); otherwise a plain default view is used. Checking is done by
' RapidSpellChecker (WeCantSpell.Hunspell + a Hunspell dictionary).

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Keyoti.RapidSpell.DialogViews

Namespace Global.Keyoti.RapidSpell

    Public Class RapidSpellDialog
        Inherits Component

        Public Event CreateDialogView As Keyoti.RapidSpell.Event.CreateDialogViewEventHandler
        Public Event SpellCheckFinished As Keyoti.RapidSpell.Event.SpellCheckEventHandler

        Private ReadOnly m_texts As New DialogTexts()
        Private m_presenter As DialogPresenter

        Public Sub New()
            m_presenter = New DialogPresenter(Me, Nothing)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

#Region " Settings "

        Public Property AllOperationScope As OperationScope = OperationScope.AllTextBoxes
        Public Property AllowAnyCase As Boolean
        Public Property AllowMixedCase As Boolean
        Public Property AlwaysShowDialog As Boolean
        Public Property BackColor As Color = Color.Empty
        Public Property CheckCompoundWords As Boolean
        Public Property CheckDisabledTextBoxes As Boolean
        Public Property CheckFromStartOfTextOnMultiples As Boolean = True
        Public Property CheckReadOnlyTextBoxes As Boolean
        Public Property ConsiderationRange As Integer = 500
        Public Property ControlBox As Boolean = True
        ''' <summary>The Hunspell .dic file to check against (Nothing = en_US).</summary>
        Public Property DictFilePath As String
        Public Property FindCapitalizedSuggestions As Boolean
        Public Property ForeColor As Color = Color.Empty
        Public Property FormBorderStyle As FormBorderStyle = FormBorderStyle.FixedDialog
        Public Property GUILanguage As LanguageType = LanguageType.English
        Public Property Icon As Icon
        Public Property IgnoreCapitalizedWords As Boolean
        Public Property IgnoreIncorrectSentenceCapitalization As Boolean
        Public Property IgnoreInEnglishLowerCaseI As Boolean
        Public Property IgnoreURLsAndEmailAddresses As Boolean = True
        Public Property IgnoreWordsWithDigits As Boolean = True
        Public Property IgnoreXML As Boolean
        Public Property IncludeUserDictionaryInSuggestions As Boolean
        Public Property LanguageParser As LanguageType = LanguageType.English
        ''' <summary>Where the dialog opens; updated to where the user left it.</summary>
        Public Property Location As Point
        Public Property LookIntoHyphenatedText As Boolean = True
        Public Property MdiParent As Form
        Public Property MinimizeBox As Boolean
        ''' <summary>True: Check() returns only when the check is over.</summary>
        Public Property Modal As Boolean
        Public Property ModalAutoDispose As Boolean = True
        Public Property ModalOwner As Form
        Public Property NumberSuggestionList As Boolean
        ''' <summary>Shows the view's Options button (when ShowOptionsButton is also set).</summary>
        Public Property OptionsEnabled As Boolean
        Public Property OptionsFileName As String
        Public Property OptionsStorageLocation As Options.UserOptions.StorageType
        Public Property QueryTextBoxMultiline As Boolean = True
        Public Property SeparateHyphenWords As Boolean
        Public Property ShowContextSentence As Boolean = True
        Public Property ShowFinishedBoxAtEnd As Boolean = True
        Public Property ShowInTaskbar As Boolean
        Public Property ShowOptionForCheckAsYouType As Boolean = True
        Public Property ShowOptionsButton As Boolean = True
        Public Property ShowUndoButton As Boolean = True
        Public Property SizeGripStyle As SizeGripStyle = SizeGripStyle.Auto
        Public Property StartPosition As FormStartPosition = FormStartPosition.Manual
        Public Property SuggestionsMethod As SuggestionsMethodType = SuggestionsMethodType.HashingSuggestions
        Public Property SuggestSplitWords As Boolean = True
        ''' <summary>The text box Check() checks and corrects.</summary>
        Public Property TextBoxBaseToCheck As TextBoxBase
        Public Property ThirdPartyTextComponentToCheck As Object
        Public Property TopLevel As Boolean = True
        Public Property TopMost As Boolean
        ''' <summary>Text file that keeps the words added with "Add".</summary>
        Public Property UserDictionaryFile As String
        Public Property V2Parser As Boolean = True
        Public Property WarnDuplicates As Boolean = True

        Public ReadOnly Property Texts As DialogTexts
            Get
                Return m_texts
            End Get
        End Property

#End Region

        ''' <summary>The presenter of the latest check (Cancelled tells whether the user stopped it).</summary>
        Public ReadOnly Property UserInterfaceFormPresenter As DialogPresenter
            Get
                Return m_presenter
            End Get
        End Property

        ''' <summary>Words the user chose "Ignore All" for (shared with a coupled as-you-type checker).</summary>
        Friend Property IgnoreAllWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>Words the user chose "Change All" for, with their replacements.</summary>
        Friend ReadOnly Property ChangeAllWords As New Dictionary(Of String, String)(StringComparer.Ordinal)

        ''' <summary>A checker set up with this dialog's dictionary and options.</summary>
        Public Function CreateChecker() As RapidSpellChecker
            Dim checker As New RapidSpellChecker(DictFilePath, UserDictionaryFile)
            checker.IgnoreWordsWithDigits = IgnoreWordsWithDigits
            checker.IgnoreURLsAndEmailAddresses = IgnoreURLsAndEmailAddresses
            checker.IgnoreCapitalizedWords = IgnoreCapitalizedWords
            checker.AllowAnyCase = AllowAnyCase
            checker.IncludeUserDictionaryInSuggestions = IncludeUserDictionaryInSuggestions
            Return checker
        End Function

        ''' <summary>Checks TextBoxBaseToCheck, word by word, through the dialog view.</summary>
        Public Sub Check()
            m_presenter = New DialogPresenter(Me, TextBoxBaseToCheck)
            If TextBoxBaseToCheck Is Nothing Then Return
            m_presenter.Run()
        End Sub

        Protected Friend Overridable Sub OnCreateDialogView(ByVal e As Keyoti.RapidSpell.Event.CreateDialogViewEventArgs)
            RaiseEvent CreateDialogView(Me, e)
        End Sub

        Protected Friend Overridable Sub OnSpellCheckFinished(ByVal e As Keyoti.RapidSpell.Event.SpellCheckEventArgs)
            RaiseEvent SpellCheckFinished(Me, e)
        End Sub

    End Class

End Namespace
