' Options dialog for the wordlist editor. On load it fills its controls from
' FormWorkspace.AppSettings and the MyFont property, and lets the user pick a font through a
' nested font dialog. On OK it writes each value back to AppSettings and then calls
' SpellingUtilities.LoadPreviewSpellChecker. The caller must set MyFont before the form loads,
' because Load reads its Name.
Imports System.ComponentModel
Imports System.Globalization
Imports DevComponents ' DotNetBar2
Imports DevComponents.DotNetBar ' DotNetBar2

Namespace Wordlists
Public Class FormWordlistEditorOptions
    ''' <summary>
    ''' Working font for the dialog: it changes only when the font dialog returns OK, and it is
    ''' written to DefaultEditorFont on OK.
    ''' </summary>
    Private _myfont As Font
    Public Property MyFont() As Font
        Get
            Return _myfont
        End Get
        Set(ByVal value As Font)
            _myfont = value
        End Set
    End Property
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' The tab fonts take the name and style of the system message-box font but a fixed
        ' 11.25-point size, while the form keeps the system size.
        Dim sysFont As Font = SystemFonts.MessageBoxFont
        Me.Font = New Font(sysFont.Name, sysFont.Size, sysFont.Style)
        For Each itemTab As SuperTabItem In SuperTabControl1.Tabs
            itemTab.TabFont = New Font(sysFont.Name, 11.25!, sysFont.Style)
            itemTab.SelectedTabFont = New Font(sysFont.Name, 11.25!, sysFont.Style)
        Next

    End Sub

    Private Sub FormWordListEditorOptions_HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling the event stops the standard help-cursor mode, so the help topic opens at
        ' once.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "WordListEditorOptions.htm")
    End Sub

    Private Sub FormWordlistEditorOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "WordListEditorOptions.htm")
    End Sub

    Private Sub FormWordListEditorOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The value is set through Text, so the stored number shows even when the list has no such
        ' item.
        ComboBoxMinChars.Text = FormWorkspace.AppSettings.MagicDistillerMinChars.ToString(CultureInfo.CurrentCulture)
        TextBoxFont.Text = MyFont.Name
        TextBoxFont.Font = MyFont
        CheckBoxAutoCheck.Checked = FormWorkspace.AppSettings.AutoSpellchecker
        CheckBoxAutoDictionary.Checked = FormWorkspace.AppSettings.AutoDictionary
        LoadDictionaries()
    End Sub


    Public Sub LoadDictionaries()
        Dim array As ArrayList = SpellingUtilities.GetAvailableSpellCheckDictionaries
        ComboBoxDictionaries.DataSource = array
        ' An unrecognized saved name leaves the combo on whatever item binding to the list
        ' selected.
        If SpellingUtilities.IsValidSpellingDictionaryName(FormWorkspace.AppSettings.SpellingDictionaryName) Then
            ComboBoxDictionaries.Text = FormWorkspace.AppSettings.SpellingDictionaryName
        End If
    End Sub

    Private Sub ButtonFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFont.Click
        Using formFonts As New FormFontDialog
            formFonts.HideColorOption = True
            formFonts.MyFont = MyFont
            ' On Cancel, MyFont and the sample text box keep their earlier font.
            If formFonts.ShowDialog() = Windows.Forms.DialogResult.OK Then
                MyFont = formFonts.MyFont
                TextBoxFont.Text = MyFont.Name
                TextBoxFont.Font = MyFont
            End If
        End Using
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        FormWorkspace.AppSettings.MagicDistillerMinChars = CInt(ComboBoxMinChars.Text)
        FormWorkspace.AppSettings.DefaultEditorFont = MyFont
        FormWorkspace.AppSettings.AutoSpellchecker = CheckBoxAutoCheck.Checked
        FormWorkspace.AppSettings.AutoDictionary = CheckBoxAutoDictionary.Checked
        FormWorkspace.AppSettings.SpellingDictionaryName = ComboBoxDictionaries.Text
        ' Runs only after every setting above has been written.
        SpellingUtilities.LoadPreviewSpellChecker()
    End Sub

    Private Sub PanelEx4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelEx4.Click

    End Sub
End Class
End Namespace
