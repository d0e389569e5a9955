' Handles the options dialog's controls and turns their state into application settings. The
' language combos fill their text boxes with preset letters or with a stored custom slot. The
' three language boxes filter keystrokes, warn when short, and on Leave write back into the custom
' slot their combo shows, through SaveCustom. The background and theme lists drive preview
' controls, and the folder buttons browse for a folder or copy sample files into one.
' ButtonOk_Click copies every control into FormWorkspace.AppSettings, or replaces it with defaults
' when reset is checked, and can delete saved element options.
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    '----------------------------
    Private Sub ComboBoxNumberingScript_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxNumberingScript.SelectedIndexChanged
        ' While m_blockClickEvents is True, a selection change leaves TextBoxNumberingScript
        ' untouched.
        If m_blockClickEvents = True Then Exit Sub
        ' This table repeats the strings GetPresetLetters returns for the same names, so a change
        ' to one must be made in the other or the numbering list and the alphabet and script lists
        ' will disagree. A name matching no case leaves the box unchanged.
        Select Case ComboBoxNumberingScript.Text
            Case "English"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyz"
            Case "French"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyz"
            Case "Spanish"
                TextBoxNumberingScript.Text = "abcdefghijklmnñopqrstuvwxyz" ' with ñ
            Case "German"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyz"
            Case "Italian"
                ' Italian leaves out j, k, w, x and y, giving 21 letters, so it still passes the
                ' 20-character check in the Leave handlers.
                TextBoxNumberingScript.Text = "abcdefghilmnopqrstuvz"
            Case "Danish"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyzæøå"
            Case "Swedish"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyzåäö"
            Case "Portuguese"
                ' Portuguese leaves out k, w and y, giving 23 letters.
                TextBoxNumberingScript.Text = "abcdefghijlmnopqrstuvxz"
            Case "Dutch"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyz"
            Case "Finnish"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyzåäö"
            Case "Bulgarian"
                ' Thirty Cyrillic letters, so this preset is also above the 20-character warning
                ' threshold.
                TextBoxNumberingScript.Text = "абвгдежзийклмнопрстуфхцчшщъьюя"
            Case "Custom 1"
                ' A custom entry loads the stored slot. Edits made in the box reach the slot again
                ' only when SaveCustom runs, on Leave or on OK.
                TextBoxNumberingScript.Text = FormWorkspace.AppSettings.CustomNumberingScript
            Case "Custom 2"
                TextBoxNumberingScript.Text = FormWorkspace.AppSettings.CustomNumberingScript2
            Case "Custom 3"
                TextBoxNumberingScript.Text = FormWorkspace.AppSettings.CustomNumberingScript3
        End Select

    End Sub
    '-----------------------------------
    Private Sub TextBoxAlphabet_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxAlphabet.Leave
        ' Trim means surrounding spaces don't count, so 19 letters plus spaces still warns. The
        ' warning blocks nothing, and the text is saved on the next line either way.
        If TextBoxAlphabet.Text.Trim.Length < 20 Then
            Utilities.ShowWarningMessage("If there are less than 20 letters in the alphabet some activities may not work correctly.")
        End If
        ' SaveCustom writes all three boxes, not only this one, each into the slot its own combo
        ' currently shows.
        Me.SaveCustom()
    End Sub
    '-----------------------------------------  
    Private Sub TextBoxScript_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxScript.Leave
        If TextBoxScript.Text.Trim.Length < 20 Then
            Utilities.ShowWarningMessage("If there are less than 20 characters in the script some activities may not work correctly.")
        End If
        Me.SaveCustom()
    End Sub
    '---------------------------------------
    Private Sub TextBoxNumberingScript_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxNumberingScript.Leave
        ' Every preset in the numbering list has at least 21 characters, so only a custom or
        ' hand-edited script can trigger this warning.
        If TextBoxNumberingScript.Text.Trim.Length < 20 Then
            Utilities.ShowWarningMessage("If there are less than 20 characters in the script some activities may not work correctly.")
        End If
        Me.SaveCustom()
    End Sub

    ''' <summary>
    ''' Keeps the text of each language box in the custom slot its combo shows ("Custom 1" to
    ''' "Custom 3"), so an edited custom alphabet or script comes back when that slot is chosen.
    ''' Boxes showing a named language are left alone.
    ''' </summary>
    Private Sub SaveCustom()
        ' A box whose combo shows a language name is skipped. Editing a preset's letters changes
        ' only the box and is never written into a custom slot here.
        Select Case ComboBoxAlphabet.Text
            Case "Custom 1" : FormWorkspace.AppSettings.CustomAlphabet = TextBoxAlphabet.Text
            Case "Custom 2" : FormWorkspace.AppSettings.CustomAlphabet2 = TextBoxAlphabet.Text
            Case "Custom 3" : FormWorkspace.AppSettings.CustomAlphabet3 = TextBoxAlphabet.Text
        End Select
        Select Case ComboBoxScript.Text
            Case "Custom 1" : FormWorkspace.AppSettings.CustomScript = TextBoxScript.Text
            Case "Custom 2" : FormWorkspace.AppSettings.CustomScript2 = TextBoxScript.Text
            Case "Custom 3" : FormWorkspace.AppSettings.CustomScript3 = TextBoxScript.Text
        End Select
        Select Case ComboBoxNumberingScript.Text
            Case "Custom 1" : FormWorkspace.AppSettings.CustomNumberingScript = TextBoxNumberingScript.Text
            Case "Custom 2" : FormWorkspace.AppSettings.CustomNumberingScript2 = TextBoxNumberingScript.Text
            Case "Custom 3" : FormWorkspace.AppSettings.CustomNumberingScript3 = TextBoxNumberingScript.Text
        End Select
    End Sub

    Private Sub ComboBoxBackground_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxBackground.SelectedIndexChanged
        ' SelectedIndex -1 (nothing chosen) or any index above 15 falls to Case Else and shows the
        ' same image as index 10. Index 0 is the only case that clears the preview.
        Select Case ComboBoxBackground.SelectedIndex
            Case 0
                PictureBoxBackgroundPreview.Image = Nothing
            Case 1 'RibbonCalligraphy1
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonCalligraphy1
            Case 2 'RibbonCalligraphy2
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonCalligraphy2
            Case 3 'RibbonCircleAndStripes
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonCircleAndStripes
            Case 4 'RibbonCircuit
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonCircuit
            Case 5 'RibbonClouds
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonClouds
            Case 6 'RibbonDoodleCircles
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonDoodleCircles
            Case 7 'RibbonDoodleDiamonds
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonDoodleDiamonds
            Case 8 'RibbonGeometry
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonGeometry
            Case 9 'RibbonLunchBox
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonLunchBox
            Case 10 'RibbonSchoolStuff
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonSchoolStuff
            Case 11 'RibbonSpring
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonSpring
            Case 12 'RibbonStars
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonStars
            Case 13 'RibbonStraws
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonStraws
            Case 14 'RibbonTreeRings
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonTreeRings
            Case 15 'RibbonUnderwater
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonUnderwater
            Case Else
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonSchoolStuff
        End Select
    End Sub
    '--------------------------------------
    Private Sub ComboBoxTheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxTheme.SelectedIndexChanged


        ' Indices 0 to 8 each pair a colour for the first preview panel with one for the second.
        ' Case Else, which also catches -1, repeats case 0. ButtonOk_Click stores this index as
        ' SelectedTheme, so the cases must follow the combo's item order.
        Select Case ComboBoxTheme.SelectedIndex
            Case 0
                PanelThemePreview1.Style.BackColor1.Color = Color.White
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(43, 87, 154)
            Case 1
                PanelThemePreview1.Style.BackColor1.Color = Color.FromArgb(235, 235, 235)
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(43, 87, 154)

            Case 2
                PanelThemePreview1.Style.BackColor1.Color = Color.FromArgb(160, 160, 160)
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(0, 0, 0)

            Case 3
                PanelThemePreview1.Style.BackColor1.Color = Color.FloralWhite
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(106, 76, 61)

            Case 4
                PanelThemePreview1.Style.BackColor1.Color = Color.White
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(211, 115, 11)

            Case 5
                PanelThemePreview1.Style.BackColor1.Color = Color.FromArgb(240, 236, 246)
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(86, 36, 128)
            Case 6
                PanelThemePreview1.Style.BackColor1.Color = Color.FromArgb(242, 240, 230)
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(110, 99, 48)

            Case 7
                PanelThemePreview1.Style.BackColor1.Color = Color.White
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(25, 143, 125)
            Case 8
                PanelThemePreview1.Style.BackColor1.Color = Color.White
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(164, 55, 58)

            Case Else
                PanelThemePreview1.Style.BackColor1.Color = Color.White
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(43, 87, 154)

        End Select
    End Sub
    '------------------------------------------
    Private Sub TextBoxAlphabet_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBoxAlphabet.KeyPress
        ' The double negation reads as: reject if the key is a digit, a separator or whitespace.
        ' For example, '7' and ' ' are rejected while 'a' and 'ñ' pass. Setting Handled keeps the
        ' character out of the box, but pasted text does not go through KeyPress.
        If Not (Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsSeparator(e.KeyChar)) _
            OrElse Char.IsWhiteSpace(e.KeyChar) Then
            'reject key
            e.Handled = True
        End If

    End Sub
    '------------------------------------
    Private Sub TextBoxScript_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBoxScript.KeyPress
        ' Same filter as TextBoxAlphabet_KeyPress: digits, separators and whitespace are rejected.
        If Not (Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsSeparator(e.KeyChar)) _
            OrElse Char.IsWhiteSpace(e.KeyChar) Then
            'reject key
            e.Handled = True
        End If
    End Sub
    '-----------------------------------
    Private Sub TextBoxNumberingScript_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBoxNumberingScript.KeyPress
        ' Same filter again, so the numbering script accepts letters and punctuation but no digits
        ' or spaces typed in.
        If Not (Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsSeparator(e.KeyChar)) _
            OrElse Char.IsWhiteSpace(e.KeyChar) Then
            'reject key
            e.Handled = True
        End If
    End Sub


#Region "Languages"
    ''' <summary>
    ''' The letters of a named language, as the numbering script list has them; Nothing for a
    ''' name that is not a preset (the custom entries).
    ''' </summary>
    Private Shared Function GetPresetLetters(ByVal languageName As String) As String
        ' Several languages share one string: English, French, German and Dutch get the plain 26
        ' letters, and Swedish and Finnish share one list. "Custom 1" to "Custom 3", an empty name
        ' or any other text reaches the final Return and yields Nothing.
        Select Case languageName
            Case "English", "French", "German", "Dutch"
                Return "abcdefghijklmnopqrstuvwxyz"
            Case "Spanish"
                Return "abcdefghijklmnñopqrstuvwxyz"
            Case "Italian"
                Return "abcdefghilmnopqrstuvz"
            Case "Danish"
                Return "abcdefghijklmnopqrstuvwxyzæøå"
            Case "Swedish", "Finnish"
                Return "abcdefghijklmnopqrstuvwxyzåäö"
            Case "Portuguese"
                Return "abcdefghijlmnopqrstuvxz"
            Case "Bulgarian"
                Return "абвгдежзийклмнопрстуфхцчшщъьюя"
        End Select
        Return Nothing
    End Function

    Private Sub ComboBoxAlphabet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxAlphabet.SelectedIndexChanged
        ' While m_blockClickEvents is True, TextBoxAlphabet keeps whatever text it has.
        If m_blockClickEvents = True Then Exit Sub
        Select Case ComboBoxAlphabet.Text
            Case "Custom 1"
                TextBoxAlphabet.Text = FormWorkspace.AppSettings.CustomAlphabet
            Case "Custom 2"
                TextBoxAlphabet.Text = FormWorkspace.AppSettings.CustomAlphabet2
            Case "Custom 3"
                TextBoxAlphabet.Text = FormWorkspace.AppSettings.CustomAlphabet3
            Case Else
                ' Nothing, for an unknown name, leaves the box as it was rather than clearing it.
                Dim letters As String = GetPresetLetters(ComboBoxAlphabet.Text)
                If letters IsNot Nothing Then TextBoxAlphabet.Text = letters
        End Select
    End Sub

    Private Sub ComboBoxScript_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxScript.SelectedIndexChanged
        ' Mirrors ComboBoxAlphabet_SelectedIndexChanged, but reads and writes the script slots and
        ' TextBoxScript.
        If m_blockClickEvents = True Then Exit Sub
        Select Case ComboBoxScript.Text
            Case "Custom 1"
                TextBoxScript.Text = FormWorkspace.AppSettings.CustomScript
            Case "Custom 2"
                TextBoxScript.Text = FormWorkspace.AppSettings.CustomScript2
            Case "Custom 3"
                TextBoxScript.Text = FormWorkspace.AppSettings.CustomScript3
            Case Else
                Dim letters As String = GetPresetLetters(ComboBoxScript.Text)
                If letters IsNot Nothing Then TextBoxScript.Text = letters
        End Select
    End Sub
#End Region

#Region "Folders"
    ''' <summary>
    ''' Each folder button lets the user pick the folder for the text box beside it.
    ''' </summary>
    Private Sub ButtonFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDocuments.Click, ButtonTemplates.Click, ButtonEpigraphs.Click, ButtonClipart.Click, ButtonWordlists.Click, ButtonSentences.Click, ButtonText.Click, ButtonDesignObjects.Click
        ' Target stays Nothing for a sender not listed, and the handler then returns before any
        ' dialog opens.
        Dim target As TextBox = Nothing
        If sender Is ButtonDocuments Then target = TextBoxDocuments
        If sender Is ButtonTemplates Then target = TextBoxTemplates
        If sender Is ButtonEpigraphs Then target = TextBoxEpigraphs
        If sender Is ButtonClipart Then target = TextBoxClipart
        If sender Is ButtonWordlists Then target = TextBoxWordlists
        If sender Is ButtonSentences Then target = TextBoxSentences
        If sender Is ButtonText Then target = TextBoxText
        If sender Is ButtonDesignObjects Then target = TextBoxDesignObjects
        If target Is Nothing Then Return

        Using dialog As New FolderBrowserDialog
            dialog.ShowNewFolderButton = True
            ' A missing or empty path is not passed to the dialog, so the dialog opens at its own
            ' default location instead.
            If IO.Directory.Exists(target.Text) Then dialog.SelectedPath = target.Text
            ' Cancelling leaves both the box and its tooltip unchanged. Only OK replaces the text
            ' and sets the tooltip to the full chosen path.
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                target.Text = dialog.SelectedPath
                ToolTip1.SetToolTip(target, dialog.SelectedPath)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The replace buttons copy the program's sample files into the folder the box shows, as
    ''' FileUtilities.Refresh*Folder do for the saved folders; files already there are kept.
    ''' </summary>
    Private Sub ButtonReplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReplaceText.Click, ButtonReplaceSentences.Click, ButtonReplaceWordlists.Click, ButtonReplaceEpigraphs.Click
        ' Any answer but Yes cancels before any folder is looked at.
        If Utilities.ShowQuestionMessageYesNo(Me, "The sample files missing from this folder will be copied into it. Do you want to continue?") <> DialogResult.Yes Then Return
        Dim source As String
        Dim destination As String
        Dim extension As String
        If sender Is ButtonReplaceText Then
            source = "\Text" : destination = TextBoxText.Text : extension = ".rtf"
        ElseIf sender Is ButtonReplaceSentences Then
            source = "\Sentences" : destination = TextBoxSentences.Text : extension = ".vsc"
        ElseIf sender Is ButtonReplaceWordlists Then
            source = "\Word Lists" : destination = TextBoxWordlists.Text : extension = ".vwl"
        Else
            source = "\Epigraphs" : destination = TextBoxEpigraphs.Text : extension = ".vqr"
        End If
        ' The source is a subfolder of the program's startup folder; for example, "\Text" becomes
        ' StartupPath & "\Text". The destination is the box's current text, which may differ from
        ' the saved setting until OK is clicked.
        source = Application.StartupPath & source
        If Not IO.Directory.Exists(source) Then
            Utilities.ShowInfoMessage(Me, "No sample files were found.")
            Return
        End If
        ' A non-empty string from DirectoryExists ends the handler here, with no copying and no
        ' further message from this method.
        If DirectoryExists(destination) <> String.Empty Then Return
        ' The success message appears only when PlaceFiles returns True.
        If PlaceFiles(source, destination, extension) Then
            Utilities.ShowInfoMessage(Me, "The sample files have been copied.")
        End If
    End Sub
#End Region

#Region "OK"
    ''' <summary>
    ''' Stores every choice of the dialog in the settings. Cancel leaves them as they were (a
    ''' custom alphabet or script edited meanwhile is already kept by SaveCustom).
    ''' </summary>
    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' This holds the settings object in use before any reset. The reset branch swaps in a new
        ' object and returns, so nothing below writes into the discarded one.
        Dim settings As MyApplicationSettings = FormWorkspace.AppSettings

        If CheckBoxResetApplication.Checked Then
            ' Every option goes back to its default, and the defaults are saved at once.
            FormWorkspace.AppSettings = New MyApplicationSettings
            ' Only this branch calls WriteProperties. The normal path below only sets properties
            ' on the in-memory object.
            FormWorkspace.AppSettings.WriteProperties()
            Utilities.ShowInfoMessage(Me, Label11.Text)
            ' Returning here skips every other control, including the exercise-set reset.
            Return
        End If

        ' These store indexes, not texts, so their meaning depends on the order of each combo's
        ' items.
        settings.BackupInterval = ComboBoxBackupInterval.SelectedIndex
        settings.SelectedBackground = ComboBoxBackground.SelectedIndex
        settings.SelectedTheme = ComboBoxTheme.SelectedIndex
        settings.AutoSpellchecker = CheckBoxAutoCheck.Checked
        ' An empty dictionary combo keeps the previously stored dictionary name instead of
        ' clearing it.
        If ComboBoxDictionaries.Text <> String.Empty Then settings.SpellingDictionaryName = ComboBoxDictionaries.Text

        settings.DocumentsFolder = TextBoxDocuments.Text
        settings.TemplatesFolder = TextBoxTemplates.Text
        settings.FolderEpigraphs = TextBoxEpigraphs.Text
        settings.ClipartFolder = TextBoxClipart.Text
        settings.FolderWordlists = TextBoxWordlists.Text
        settings.FolderSentences = TextBoxSentences.Text
        settings.FolderText = TextBoxText.Text
        settings.DesignObjectsFolder = TextBoxDesignObjects.Text

        ' SaveCustom runs first, so a custom slot holds the box's text even if the box's Leave
        ' event did not run before OK.
        SaveCustom()
        settings.AlphabetName = ComboBoxAlphabet.Text
        settings.Alphabet = TextBoxAlphabet.Text
        settings.LangScriptName = ComboBoxScript.Text
        settings.LangScript = TextBoxScript.Text
        settings.NumberingScriptName = ComboBoxNumberingScript.Text
        settings.NumberingScript = TextBoxNumberingScript.Text

        ' This is called only after every language and dictionary setting above has been stored.
        SpellingUtilities.LoadPreviewSpellChecker()

        If CheckBoxResetExerciseSets.Checked Then
            ' With a document open, only a warning with Label3's text is shown and no option file
            ' is deleted.
            If FormWorkspace.ActiveDocument() IsNot Nothing Then
                Utilities.ShowWarningMessage(Me, Label3.Text)
            Else
                ResetElementOptions()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the saved options of every design element, activity and section (the xml files
    ''' UDocument.SaveElementOptions writes beside appsettings.xml), so new ones start from their
    ''' defaults.
    ''' </summary>
    Private Shared Sub ResetElementOptions()
        ' An empty result or a missing folder means there is nothing to delete, and the method
        ' returns quietly.
        Dim folder As String = AcquireApplicationDataFolder()
        If String.IsNullOrEmpty(folder) OrElse Not IO.Directory.Exists(folder) Then Return
        For Each filePath As String In IO.Directory.GetFiles(folder, "*.xml")
            ' The name is compared ignoring case, so appsettings.xml is kept whatever its
            ' capitalisation. Every other .xml file directly in that folder is deleted.
            If String.Equals(IO.Path.GetFileName(filePath), "appsettings.xml", StringComparison.OrdinalIgnoreCase) Then Continue For
            ' IO and access errors are swallowed per file, so a locked or read-only file stays and
            ' the loop moves on to the rest. Exceptions of any other type still propagate.
            Try
                IO.File.Delete(filePath)
            Catch ex As IO.IOException
            Catch ex As UnauthorizedAccessException
            End Try
        Next
    End Sub
#End Region

End Class
