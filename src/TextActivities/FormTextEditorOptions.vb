' Form for the text editor's spelling options. On load it copies the auto-check and
' auto-dictionary flags and the saved dictionary name from FormWorkspace.AppSettings into its
' controls. On OK it writes those values back and then calls
' SpellingUtilities.LoadPreviewSpellChecker. The caption help button and F1 both open the same
' help topic.
Namespace TextActivities
Public Class FormTextEditorOptions

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim fount As Font = System.Drawing.SystemFonts.MessageBoxFont
        ' Rebuilds the form font from the system message box font's name, size and style,
        ' replacing the designer font.
        Me.Font = New System.Drawing.Font(fount.Name, fount.Size, fount.Style)
        For Each st As DevComponents.DotNetBar.SuperTabItem In Me.SuperTabControl1.Tabs
            ' Tab captions keep that font family and style but use a fixed 11.25-point size,
            ' whatever the system size is.
            st.TabFont = New System.Drawing.Font(fount.Name, 11.25F, fount.Style)
            st.SelectedTabFont = New System.Drawing.Font(fount.Name, 11.25F, fount.Style)
        Next
    End Sub

    Private Sub FormTextEditorOptions_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling stops the caption help button from entering its default help mode, so the
        ' help file opens at once instead.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "TextEditorOptions.htm")
    End Sub

    Private Sub FormTextEditorOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "TextEditorOptions.htm")
    End Sub

    Private Sub FormTextEditorOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CheckBoxAutoCheck.Checked = FormWorkspace.AppSettings.AutoSpellchecker
        Me.CheckBoxAutoDictionary.Checked = FormWorkspace.AppSettings.AutoDictionary
        LoadDictionaries()
    End Sub

    Public Sub LoadDictionaries()
        Dim avail As ArrayList = SpellingUtilities.GetAvailableSpellCheckDictionaries()
        ' Binding replaces the combo's items with the available dictionaries.
        Me.ComboBoxDictionaries.DataSource = avail
        ' The saved name is applied only if it is valid; otherwise the combo keeps the item
        ' selected by the binding.
        If SpellingUtilities.IsValidSpellingDictionaryName(FormWorkspace.AppSettings.SpellingDictionaryName) Then
            Me.ComboBoxDictionaries.Text = FormWorkspace.AppSettings.SpellingDictionaryName
        End If
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        FormWorkspace.AppSettings.AutoSpellchecker = Me.CheckBoxAutoCheck.Checked
        FormWorkspace.AppSettings.AutoDictionary = Me.CheckBoxAutoDictionary.Checked
        ' Saves the combo text as shown, without checking it again.
        FormWorkspace.AppSettings.SpellingDictionaryName = Me.ComboBoxDictionaries.Text
        ' Runs after all settings are written, so it sees the new values.
        SpellingUtilities.LoadPreviewSpellChecker()

    End Sub
End Class
End Namespace
