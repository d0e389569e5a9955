' Prepares the options dialog before it is shown. The constructor copies the system message-box
' font onto the form, its tooltip and every tab header. The Load handler fills each choice list
' with fixed entries and selects the entry that matches the stored application settings. It also
' fills the dictionary list through LoadDictionaries and shows each content folder path in a text
' box, with the same path as its tooltip. The help button and F1 both open the same help topic,
' and a flag stays raised from construction until Load has finished filling the controls.
Imports System.Windows
Imports ZallaLor.VocabularyWF5.FileUtilities
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.SpellingUtilities

Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run first because the font assignments below touch the tooltip
    ''' and tab control it creates. Tab headers keep the system face and style but use a fixed 11.25
    ''' point size, so tab text does not follow the system size.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Set controls' default font to match the system font returned by SystemFonts.MessageBoxFont
        Dim f As Font = SystemFonts.MessageBoxFont
        ' Separate Font objects are built from the face, size and style for the form and for the
        ' tooltip, rather than assigning the system font itself.
        Me.Font = New Font(f.Name, f.Size, f.Style)
        Me.SuperTooltip1.DefaultFont = New Font(f.Name, f.Size, f.Style)
        For Each superTabItem As DevComponents.DotNetBar.SuperTabItem In Me.SuperTabControl1.Tabs
            superTabItem.TabFont = New Font(f.Name, 11.25F, f.Style)
            superTabItem.SelectedTabFont = New Font(f.Name, 11.25F, f.Style)
        Next
    End Sub

    ''' <summary>
    ''' Setting Cancel to True suppresses the standard help-button behaviour, and the handler opens
    ''' the ProgramOptions.htm topic directly. The help path is a plain concatenation of the startup
    ''' folder and FormWorkspace.HelpFile, so no separator is inserted between them.
    ''' </summary>
    Private Sub FormOptions_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        e.Cancel = True ' Don't change to "True" if you want users to be able to click "?" control and get the Help menu when a control is selected
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath + FormWorkspace.HelpFile, "ProgramOptions.htm")
    End Sub

    ''' <summary>
    ''' Opens the same topic as the title-bar help button.
    ''' </summary>
    Private Sub FormOptions_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        'F1 was pressed
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath + FormWorkspace.HelpFile, "ProgramOptions.htm")
    End Sub
    ''' <summary>
    ''' Stays True from construction until the last step of Load, so every SelectedIndex and Text
    ''' assignment made while filling the controls happens while it is still True.
    ''' </summary>
    Private m_blockClickEvents As Boolean = True
    Private Sub FormOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'General Preferences
        ComboBoxBackupInterval.Items.Add("No Reminder")
        ComboBoxBackupInterval.Items.Add("5 Minutes")
        ComboBoxBackupInterval.Items.Add("10 Minutes")
        ComboBoxBackupInterval.Items.Add("15 Minutes")
        ' The stored number is used directly as the list position, so the entries must stay in
        ' this order. For example, 0 is "No Reminder" and 3 is "15 Minutes". A stored value above
        ' 3 or below -1 makes SelectedIndex throw an ArgumentOutOfRangeException.
        ComboBoxBackupInterval.SelectedIndex = FormWorkspace.AppSettings.BackupInterval

        ComboBoxBackground.Items.Add("No Background")
        ComboBoxBackground.Items.Add("Calligraphy 1")
        ComboBoxBackground.Items.Add("Calligraphy 2")
        ComboBoxBackground.Items.Add("Circles and Stripes")
        ComboBoxBackground.Items.Add("Circuit")
        ComboBoxBackground.Items.Add("Clouds")
        ComboBoxBackground.Items.Add("Doodle Circles")
        ComboBoxBackground.Items.Add("Doodle Diamonds")
        ComboBoxBackground.Items.Add("Geometry")
        ComboBoxBackground.Items.Add("Lunchbox")
        ComboBoxBackground.Items.Add("School Supplies")
        ComboBoxBackground.Items.Add("Spring")
        ComboBoxBackground.Items.Add("Stars")
        ComboBoxBackground.Items.Add("Straws")
        ComboBoxBackground.Items.Add("Tree Rings")
        ComboBoxBackground.Items.Add("Underwater")
        ' Positional as well, with sixteen entries from 0 ("No Background") to 15 ("Underwater").
        ' Inserting an entry would shift every later stored choice.
        ComboBoxBackground.SelectedIndex = FormWorkspace.AppSettings.SelectedBackground

        ComboBoxTheme.Items.Add("White")
        ComboBoxTheme.Items.Add("Light Gray")
        ComboBoxTheme.Items.Add("Dark Gray")
        ComboBoxTheme.Items.Add("Antique")
        ComboBoxTheme.Items.Add("Creamsicle")
        ComboBoxTheme.Items.Add("Provence")
        ComboBoxTheme.Items.Add("Olive")
        ComboBoxTheme.Items.Add("Mint")
        ComboBoxTheme.Items.Add("Rhubarb")
        ' Nine entries, from 0 ("White") to 8 ("Rhubarb"), are matched to the stored theme number
        ' by position.
        ComboBoxTheme.SelectedIndex = FormWorkspace.AppSettings.SelectedTheme

        CheckBoxAutoCheck.Checked = FormWorkspace.AppSettings.AutoSpellchecker

        'Spell Check Dictionaries
        LoadDictionaries()

        'Language Options
        'File Paths for Language Options
        'Documents Path Tab
        TextBoxDocuments.Text = AcquireDocumentsFolder()
        ' The tooltip repeats the full path, so it can still be read when the path is wider than
        ' the box.
        ToolTip1.SetToolTip(Me.TextBoxDocuments, TextBoxDocuments.Text)
        TextBoxTemplates.Text = AcquireTemplatesFolder()
        ToolTip1.SetToolTip(Me.TextBoxTemplates, TextBoxTemplates.Text)
        'Media Path Tab
        TextBoxEpigraphs.Text = AcquireEpigraphsFolder()
        ToolTip1.SetToolTip(Me.TextBoxEpigraphs, TextBoxEpigraphs.Text)
        TextBoxClipart.Text = AcquireClipartFolder()
        ToolTip1.SetToolTip(Me.TextBoxClipart, TextBoxClipart.Text)
        'Text Path Tab
        TextBoxWordlists.Text = AcquireWordListsFolder()
        ToolTip1.SetToolTip(Me.TextBoxWordlists, TextBoxWordlists.Text)
        TextBoxSentences.Text = AcquireSentencesFolder()
        ToolTip1.SetToolTip(Me.TextBoxSentences, TextBoxSentences.Text)
        TextBoxText.Text = AcquireTextFolder()
        ToolTip1.SetToolTip(Me.TextBoxText, TextBoxText.Text)
        'Design Objects Tab
        TextBoxDesignObjects.Text = AcquireDesignGroupsFolder()
        ToolTip1.SetToolTip(Me.TextBoxDesignObjects, TextBoxDesignObjects.Text)

        'Language
        'Alphabet Combobox
        ComboBoxAlphabet.Items.Add("English")
        ComboBoxAlphabet.Items.Add("French")
        ComboBoxAlphabet.Items.Add("Spanish")
        ComboBoxAlphabet.Items.Add("German")
        ComboBoxAlphabet.Items.Add("Italian")
        ComboBoxAlphabet.Items.Add("Danish")
        ComboBoxAlphabet.Items.Add("Swedish")
        ComboBoxAlphabet.Items.Add("Portuguese")
        ComboBoxAlphabet.Items.Add("Dutch")
        ComboBoxAlphabet.Items.Add("Finnish")
        ComboBoxAlphabet.Items.Add("Bulgarian")
        ComboBoxAlphabet.Items.Add("Custom 1")
        ComboBoxAlphabet.Items.Add("Custom 2")
        ComboBoxAlphabet.Items.Add("Custom 3")
        ' Unlike the lists above, this one is selected by name through Text. Reordering the
        ' entries does not change the selection, but the stored name has to match an entry's text.
        ComboBoxAlphabet.Text = FormWorkspace.AppSettings.AlphabetName

        ' The alphabet characters come straight from settings and are not derived from the chosen
        ' name here.
        TextBoxAlphabet.Text = FormWorkspace.AppSettings.Alphabet

        'Language Script
        'Script Combobox
        ComboBoxScript.Items.Add("English")
        ComboBoxScript.Items.Add("French")
        ComboBoxScript.Items.Add("Spanish")
        ComboBoxScript.Items.Add("German")
        ComboBoxScript.Items.Add("Italian")
        ComboBoxScript.Items.Add("Danish")
        ComboBoxScript.Items.Add("Swedish")
        ComboBoxScript.Items.Add("Portuguese")
        ComboBoxScript.Items.Add("Dutch")
        ComboBoxScript.Items.Add("Finnish")
        ComboBoxScript.Items.Add("Bulgarian")
        ComboBoxScript.Items.Add("Custom 1")
        ComboBoxScript.Items.Add("Custom 2")
        ComboBoxScript.Items.Add("Custom 3")
        ' The script is also selected by its stored name, and its characters are loaded separately
        ' below.
        ComboBoxScript.Text = FormWorkspace.AppSettings.LangScriptName

        TextBoxScript.Text = FormWorkspace.AppSettings.LangScript

        'Numbering Script
        'Combobox
        ComboBoxNumberingScript.Items.Add("English")
        ComboBoxNumberingScript.Items.Add("French")
        ComboBoxNumberingScript.Items.Add("Spanish")
        ComboBoxNumberingScript.Items.Add("German")
        ComboBoxNumberingScript.Items.Add("Italian")
        ComboBoxNumberingScript.Items.Add("Danish")
        ComboBoxNumberingScript.Items.Add("Swedish")
        ComboBoxNumberingScript.Items.Add("Portuguese")
        ComboBoxNumberingScript.Items.Add("Dutch")
        ComboBoxNumberingScript.Items.Add("Finnish")
        ComboBoxNumberingScript.Items.Add("Bulgarian")
        ComboBoxNumberingScript.Items.Add("Custom 1")
        ComboBoxNumberingScript.Items.Add("Custom 2")
        ComboBoxNumberingScript.Items.Add("Custom 3")
        ' The numbering script is selected by its stored name in the same way.
        ComboBoxNumberingScript.Text = FormWorkspace.AppSettings.NumberingScriptName

        TextBoxNumberingScript.Text = FormWorkspace.AppSettings.NumberingScript

        ' Cleared only after every control has received its stored value.
        m_blockClickEvents = False
    End Sub

    ''' <summary>
    ''' Appends every name from GetAvailableSpellCheckDictionaries in the order returned, without
    ''' clearing the list first, so a second call adds each name again. An empty result leaves the
    ''' list empty.
    ''' </summary>
    Public Sub LoadDictionaries()

        'Store the names of all available libraries
        Dim dictionaryChoices As ArrayList = GetAvailableSpellCheckDictionaries()

        'Fill Combo Box with collection
        For index As Integer = 0 To dictionaryChoices.Count - 1
            ComboBoxDictionaries.Items.Add(dictionaryChoices.Item(index))
        Next

        ' The stored dictionary name is applied only when IsValidSpellingDictionaryName accepts
        ' it. Otherwise the combo box keeps whatever text it already had.
        If IsValidSpellingDictionaryName(FormWorkspace.AppSettings.SpellingDictionaryName) Then
            ComboBoxDictionaries.Text = FormWorkspace.AppSettings.SpellingDictionaryName
        End If
    End Sub
End Class
