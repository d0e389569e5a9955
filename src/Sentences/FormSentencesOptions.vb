' Edits the sentence editor's options: the editor font, two automatic spelling flags and a
' spelling dictionary. On Load it reads these from the shared FormWorkspace.AppSettings, and only
' the OK handler writes them back. The caller must set MyFont before the form loads, because Load
' reads its Name. The font button changes MyFont through a separate font dialog.
Namespace Sentences
Public Class FormSentencesOptions


    Private _myfont As Font
    Property MyFont() As Font
        Get
            Return _myfont
        End Get
        Set(ByVal Value As Font)
            _myfont = Value
        End Set
    End Property

    Sub New()

      
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

        'Form Font
        Dim ft As Font = SystemFonts.MessageBoxFont
        Me.Font = New Font(ft.Name, ft.Size, ft.Style)

        'Tab Fonts
        For Each tb As DevComponents.DotNetBar.SuperTabItem In Me.SuperTabControl1.Tabs
            ' Tabs keep the system face and style but use a fixed 11.25-point size, whatever the
            ' system font size is.
            tb.TabFont = New Font(ft.Name, 11.25, ft.Style)
            tb.SelectedTabFont = New Font(ft.Name, 11.25, ft.Style)
        Next

    End Sub

    Private Sub FormWordListEditorOptions_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling stops the default help-cursor mode, so the click only opens the help page
        ' that F1 also opens.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "SentenceEditorOptions.htm")
    End Sub

    Private Sub FormSentencesOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "SentenceEditorOptions.htm")
    End Sub

    Private Sub FormWordListEditorOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MyFont must already be set here; if it is Nothing this line fails.
        TextBoxFont.Text = MyFont.Name
        TextBoxFont.Font = MyFont
        CheckBoxAutoCheck.Checked = FormWorkspace.AppSettings.AutoSpellchecker
        CheckBoxAutoDictionary.Checked = FormWorkspace.AppSettings.AutoDictionary

        LoadDictionaries()
    End Sub
    Sub LoadDictionaries()
        ' Get sorted list of available dictionaries
        Dim alDicts As ArrayList = SpellingUtilities.GetAvailableSpellCheckDictionaries()

        ' Load the combo box with the list of dictionaries
        Me.ComboBoxDictionaries.DataSource = alDicts

        ' Set the spelling dictionary, if it is available 
        If SpellingUtilities.IsValidSpellingDictionaryName(FormWorkspace.AppSettings.SpellingDictionaryName) Then
            ' The saved name is applied only when it passes the check; otherwise the combo keeps
            ' whichever item the binding selected.
            Me.ComboBoxDictionaries.Text = FormWorkspace.AppSettings.SpellingDictionaryName
        End If
    End Sub

    Private Sub ButtonFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFont.Click

        Using dl As New FormFontDialog
            dl.HideColorOption = True
            dl.MyFont = MyFont
            ' Only OK replaces MyFont, so cancelling keeps the previous font.
            If dl.ShowDialog() = Windows.Forms.DialogResult.OK Then
                MyFont = dl.MyFont
                TextBoxFont.Text = MyFont.Name
                TextBoxFont.Font = MyFont
            End If
        End Using

    End Sub

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        FormWorkspace.AppSettings.DefaultEditorFont = MyFont
        FormWorkspace.AppSettings.AutoSpellchecker = Me.CheckBoxAutoCheck.Checked
        FormWorkspace.AppSettings.AutoDictionary = Me.CheckBoxAutoDictionary.Checked
        FormWorkspace.AppSettings.SpellingDictionaryName = Me.ComboBoxDictionaries.Text
        ' This runs after every setting is stored, so any setting it reads already has its new
        ' value.
        SpellingUtilities.LoadPreviewSpellChecker()
    End Sub

End Class
End Namespace
