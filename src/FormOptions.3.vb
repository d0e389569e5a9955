Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    '----------------------------
    Private Sub ComboBoxNumberingScript_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxNumberingScript.SelectedIndexChanged
        ' Exit before the Select so that a change made while the flag is set cannot overwrite the
        ' script already in the text box.
        If m_blockClickEvents = True Then Exit Sub
        ' Matching is on the displayed text, not the index. An item renamed in the combo list
        ' falls through, and because there is no Case Else the text box keeps its old script.
        Select Case ComboBoxNumberingScript.Text
            Case "English"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyz"
            Case "French"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyz"
            Case "Spanish"
                ' 27 letters. The ñ sits between n and o, so it takes its own position in the
                ' sequence.
                TextBoxNumberingScript.Text = "abcdefghijklmnñopqrstuvwxyz" ' with ñ
            Case "German"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyz"
            Case "Italian"
                ' Only 21 letters, which is still above the 20-character warning threshold.
                ' Portuguese below has 23.
                TextBoxNumberingScript.Text = "abcdefghilmnopqrstuvz"
            Case "Danish"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyzæøå"
            Case "Swedish"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyzåäö"
            Case "Portuguese"
                TextBoxNumberingScript.Text = "abcdefghijlmnopqrstuvxz"
            Case "Dutch"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyz"
            Case "Finnish"
                TextBoxNumberingScript.Text = "abcdefghijklmnopqrstuvwxyzåäö"
            Case "Bulgarian"
                ' 30 Cyrillic letters.
                TextBoxNumberingScript.Text = "абвгдежзийклмнопрстуфхцчшщъьюя"
            Case "Custom 1"
                ' The three custom entries are read from AppSettings and may be empty or shorter
                ' than 20 characters.
                TextBoxNumberingScript.Text = FormWorkspace.AppSettings.CustomNumberingScript
            Case "Custom 2"
                TextBoxNumberingScript.Text = FormWorkspace.AppSettings.CustomNumberingScript2
            Case "Custom 3"
                TextBoxNumberingScript.Text = FormWorkspace.AppSettings.CustomNumberingScript3
        End Select

    End Sub
    '-----------------------------------
    Private Sub TextBoxAlphabet_leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxAlphabet.Leave
        ' Trim only drops leading and trailing whitespace, and repeated letters still count, so
        ' "aab" has length 3. A length of 19 gives the warning and 20 does not.
        If TextBoxAlphabet.Text.Trim.Length < 20 Then
            Utilities.ShowWarningMessage("If there are less than 20 letters in the alphabet some activities may not work correctly.")
        End If
        ' The warning does not block anything; SaveCustom runs whatever the length.
        Me.SaveCustom()
    End Sub
    '-----------------------------------------  
    Private Sub TextBoxScript_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxScript.Leave
        If TextBoxScript.Text.Trim.Length < 20 Then
            Utilities.ShowWarningMessage("If there are less than 20 characters in the script some activities may not work correctly.")
        End If
        Me.SaveCustom()
    End Sub
    '---------------------------------------
    Private Sub TextBoxNumberingScript_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxNumberingScript.Leave
        ' Every preset above has at least 21 characters, so this warning only comes from custom or
        ' edited text. Leave fires even when nothing was changed.
        If TextBoxNumberingScript.Text.Trim.Length < 20 Then
            Utilities.ShowWarningMessage("If there are less than 20 characters in the script some activities may not work correctly.")
        End If
        Me.SaveCustom()
    End Sub

    Private Sub ComboBoxBackground_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxBackground.SelectedIndexChanged
        ' Selection is by index, so the cases must follow the order of the items in the combo.
        ' Index 0 clears the preview.
        Select Case CType(ComboBoxBackground, ComboBox).SelectedIndex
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
            ' This also catches -1 (no selection), which then shows the same image as index 10.
            Case Else
                PictureBoxBackgroundPreview.Image = My.Resources.RibbonSchoolStuff
        End Select
    End Sub
    '--------------------------------------
    Private Sub ComboBoxTheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxTheme.SelectedIndexChanged


        ' As with the backgrounds, the case order must match the item order. Panel 1 gets the
        ' lighter colour and panel 2 the darker accent.
        Select Case CType(ComboBoxTheme, ComboBox).SelectedIndex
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

            ' This is the same pair as case 0, so no selection (-1) previews like the first theme.
            Case Else
                PanelThemePreview1.Style.BackColor1.Color = Color.White
                PanelThemePreview2.Style.BackColor1.Color = Color.FromArgb(43, 87, 154)

        End Select
    End Sub
    '------------------------------------------
    Private Sub TextBoxAlphabet_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBoxAlphabet.KeyPress
        ' The double negative reduces to: reject any digit, separator or whitespace. Control keys
        ' such as Backspace are none of these and still reach the text box.
        If Not (Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsSeparator(e.KeyChar)) _
            OrElse Char.IsWhiteSpace(e.KeyChar) Then
            'reject key
            e.Handled = True
        End If

    End Sub
    '------------------------------------
    Private Sub TextBoxScript_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBoxScript.KeyPress
        ' Same filter as the alphabet box.
        If Not (Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsSeparator(e.KeyChar)) _
            OrElse Char.IsWhiteSpace(e.KeyChar) Then
            'reject key
            e.Handled = True
        End If
    End Sub
    '-----------------------------------
    Private Sub TextBoxNumberingScript_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBoxNumberingScript.KeyPress
        ' Same filter again; keep all three handlers in step.
        If Not (Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsSeparator(e.KeyChar)) _
            OrElse Char.IsWhiteSpace(e.KeyChar) Then
            'reject key
            e.Handled = True
        End If
    End Sub

End Class
