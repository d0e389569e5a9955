''' <summary>
''' Lets the user pick the face, style and size of the default document font and choose which
''' document elements it applies to. Load fills the combos from the saved default font and the check
''' boxes from the saved activations while m_blockEvents keeps the combo handlers quiet. Afterwards
''' a face change rebuilds the style list, and style or size changes redraw the sample label through
''' ShowSample, which also validates the size. On closing with OK, the sample label's font and the
''' check box states are written back to the workspace settings, but only if the size passes
''' FontSizeOk.
''' </summary>
Public Class FormFontFormat


#Region " Fields "

    ''' <summary>
    ''' True while Load fills the controls, so the combo handlers skip reacting to programmatic Text
    ''' and selection changes; CheckBoxAll's handler does not check it.
    ''' </summary>
    Private m_blockEvents As Boolean
    ''' <summary>
    ''' The element check boxes in one array, so CheckBoxAll can set them in a loop and closing can
    ''' test them with Array.TrueForAll.
    ''' </summary>
    Private m_arrayCheckBoxes As CheckBox()
    ''' <summary>
    ''' The font last shown by the sample label, kept so the next ShowSample can dispose it once the
    ''' label has moved to another instance.
    ''' </summary>
    Private m_sampleFont As Font

#End Region


#Region " Helper functions "

    Public Sub New()

        InitializeComponent()

        ' The form and the two labels get new Font instances built from the system message box
        ' font, so they do not hold the shared SystemFonts object.
        Dim fnt As Font = System.Drawing.SystemFonts.MessageBoxFont
        Me.Font = New Font(fnt.Name, fnt.Size, fnt.Style)

        LabelInfo.Font = New Font(fnt.Name, 10.5F, fnt.Style)
        LabelApply.Font = New Font(fnt.Name, 10.5F, fnt.Style)

    End Sub

    Private Sub FormFontFormat_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "DocumentFont.htm")
    End Sub

    Private Sub FormFontFormat_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' Cancelling stops the form's default context-help mode, so the title bar help button
        ' opens the same help page as F1.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "DocumentFont.htm")
    End Sub

    Private Sub FormFontFormat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_blockEvents = True

        ' Filling the combos and setting their Text can raise SelectedIndexChanged; m_blockEvents
        ' is already True so those handlers return at once, and ShowSample is called once
        ' explicitly instead.
        Me.ComboBoxExFont.LoadFonts()
        Me.ComboBoxExFont.DropDownWidth = 368
        Me.GetFontSizes()


        Dim font As Font
        font = FontUtilities.AcquireDefaultDocumentFont()

        Me.ComboBoxExFont.Text = font.Name
        GetFontStyles(font.Name)
        ' FontStyle.ToString gives a flags value as "Bold, Italic", which matches the combined
        ' entry GetFontStyles adds; a style outside the list, such as Underline, matches nothing
        ' and later reads as Regular.
        Me.ComboBoxExStyles.Text = font.Style.ToString()
        Me.ComboBoxExSizes.Text = CStr(font.Size)

        Me.ShowSample()

        ' The array must exist before CheckBoxAll is checked below, because that raises
        ' CheckBoxAll_CheckedChanged, which loops over it regardless of m_blockEvents.
        m_arrayCheckBoxes = New CheckBox() {Me.CheckBoxWordBanks, Me.CheckBoxActivities, Me.CheckBoxNumbering, _
                                            Me.CheckBoxInstructions, Me.CheckBoxTextBlocks, Me.CheckBoxTitles, _
                                            Me.CheckBoxEpigraphs, Me.CheckBoxClues, Me.CheckBoxTitleGroups, Me.CheckBoxAlphabet, Me.CheckBoxAnswerBanks}

        If FormWorkspace.AppSettings.MyFontActivations.All Then
            Me.CheckBoxAll.Checked = True
        Else

            Me.CheckBoxActivities.Checked = FormWorkspace.AppSettings.MyFontActivations.Activities
            Me.CheckBoxClues.Checked = FormWorkspace.AppSettings.MyFontActivations.Clues
            Me.CheckBoxEpigraphs.Checked = FormWorkspace.AppSettings.MyFontActivations.Epigraphs
            Me.CheckBoxInstructions.Checked = FormWorkspace.AppSettings.MyFontActivations.Instructions
            Me.CheckBoxNumbering.Checked = FormWorkspace.AppSettings.MyFontActivations.Numbering
            Me.CheckBoxTextBlocks.Checked = FormWorkspace.AppSettings.MyFontActivations.TextBlocks
            Me.CheckBoxTitles.Checked = FormWorkspace.AppSettings.MyFontActivations.Titles
            Me.CheckBoxWordBanks.Checked = FormWorkspace.AppSettings.MyFontActivations.WordBanks
            Me.CheckBoxAnswerBanks.Checked = FormWorkspace.AppSettings.MyFontActivations.AnswerBanks
            Me.CheckBoxTitleGroups.Checked = FormWorkspace.AppSettings.MyFontActivations.TitleGroups
            Me.CheckBoxAlphabet.Checked = FormWorkspace.AppSettings.MyFontActivations.Alphabet

        End If

        m_blockEvents = False

    End Sub

    Private Sub CheckBoxAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAll.CheckedChanged
        Dim intControlCount As Integer
        Dim intControl As Integer

        ' Unchecking the master box unchecks every element box as well, not just the master.
        intControlCount = Me.m_arrayCheckBoxes.Length - 1
        For intControl = 0 To intControlCount
            Me.m_arrayCheckBoxes(intControl).Checked = Me.CheckBoxAll.Checked()
        Next


    End Sub

    Private Sub FormFontFormat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            ' A failed size check cancels the close and keeps the dialog open; an out-of-range
            ' size shows a warning first, a non-numeric size does not.
            If Me.FontSizeOk = False Then

                e.Cancel = True
                Exit Sub

            End If

            ' A clone is stored so the settings hold their own instance rather than the label's,
            ' which ShowSample may later dispose.
            FormWorkspace.AppSettings.DefaultDocumentFont = CType(Me.LabelSampleText.Font.Clone(), Font)

            With FormWorkspace.AppSettings.MyFontActivations
                ' All is saved as True only when the master box and every element box are checked,
                ' e.g. master checked with Clues unchecked saves False.
                .All = Me.CheckBoxAll.Checked AndAlso Array.TrueForAll(Me.m_arrayCheckBoxes, Function(box) box.Checked)
                .Activities = Me.CheckBoxActivities.Checked
                .Clues = Me.CheckBoxClues.Checked
                .Epigraphs = Me.CheckBoxEpigraphs.Checked
                .Instructions = Me.CheckBoxInstructions.Checked
                .Numbering = Me.CheckBoxNumbering.Checked
                .TextBlocks = Me.CheckBoxTextBlocks.Checked
                .Titles = Me.CheckBoxTitles.Checked
                .WordBanks = Me.CheckBoxWordBanks.Checked
                .AnswerBanks = Me.CheckBoxAnswerBanks.Checked
                .TitleGroups = Me.CheckBoxTitleGroups.Checked
                .Alphabet = Me.CheckBoxAlphabet.Checked
            End With
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the style list for the named family from the styles it supports, adding "Bold,
    ''' Italic" only when both Bold and Italic exist.
    ''' </summary>
    Private Sub GetFontStyles(ByVal fontName As String)
        Dim fntFamily As FontFamily = Nothing

        Try
            Dim strCurrStyle As String
            Dim blnChanged As Boolean

            strCurrStyle = Me.ComboBoxExStyles.Text
            ' The family is created inside Try so the Finally block disposes it even if
            ' IsStyleAvailable or the combo updates throw.
            fntFamily = New FontFamily(fontName)
            Me.ComboBoxExStyles.Items.Clear()

            If fntFamily.IsStyleAvailable(FontStyle.Regular) Then
                Me.ComboBoxExStyles.Items.Add(FontStyle.Regular.ToString)
            End If

            If fntFamily.IsStyleAvailable(FontStyle.Italic) Then
                Me.ComboBoxExStyles.Items.Add(FontStyle.Italic.ToString)
            End If

            If fntFamily.IsStyleAvailable(FontStyle.Bold) Then
                Me.ComboBoxExStyles.Items.Add(FontStyle.Bold.ToString)
            End If

            If fntFamily.IsStyleAvailable(FontStyle.Italic) And fntFamily.IsStyleAvailable(FontStyle.Bold) Then
                Me.ComboBoxExStyles.Items.Add(FontStyle.Bold.ToString + ", " + FontStyle.Italic.ToString)
            End If



            ' Keeps the previous style if the new family still offers it, compared by its display
            ' text.
            Dim intStyle As Integer
            For intStyle = 0 To ComboBoxExStyles.Items.Count - 1
                If Me.ComboBoxExStyles.Items.Item(intStyle).ToString = strCurrStyle Then
                    Me.ComboBoxExStyles.Text = strCurrStyle
                    blnChanged = True
                    Exit For
                End If
            Next

            If blnChanged = False Then
                If Me.ComboBoxExStyles.Items.Count > 0 Then
                    ' Falls back to the first listed style; the resulting selection change raises
                    ' ComboBoxExStyles.SelectedIndexChanged, which redraws the sample unless
                    ' events are blocked.
                    Me.ComboBoxExStyles.SelectedIndex = 0
                End If
            End If


        Finally

            If fntFamily IsNot Nothing Then
                fntFamily.Dispose()
            End If

        End Try

    End Sub

    Private Sub GetFontSizes()

        ' These are only suggestions; any typed whole number passing FontSizeOk's 4 to 144 check
        ' is accepted too.
        Me.ComboBoxExSizes.Items.Add(8)
        Me.ComboBoxExSizes.Items.Add(9)
        Me.ComboBoxExSizes.Items.Add(10)
        Me.ComboBoxExSizes.Items.Add(11)
        Me.ComboBoxExSizes.Items.Add(12)
        Me.ComboBoxExSizes.Items.Add(13)
        Me.ComboBoxExSizes.Items.Add(14)
        Me.ComboBoxExSizes.Items.Add(15)
        Me.ComboBoxExSizes.Items.Add(16)
        Me.ComboBoxExSizes.Items.Add(18)
        Me.ComboBoxExSizes.Items.Add(20)
        Me.ComboBoxExSizes.Items.Add(22)
        Me.ComboBoxExSizes.Items.Add(24)
        Me.ComboBoxExSizes.Items.Add(26)
        Me.ComboBoxExSizes.Items.Add(28)
        Me.ComboBoxExSizes.Items.Add(36)
        Me.ComboBoxExSizes.Items.Add(48)
        Me.ComboBoxExSizes.Items.Add(72)

    End Sub

    ''' <summary>
    ''' Builds a font from the three combo texts and shows it in the sample label, doing nothing
    ''' when the size text fails FontSizeOk.
    ''' </summary>
    Private Sub ShowSample()

        If Me.FontSizeOk() Then

            Dim fntStyle As FontStyle = GetFontStyleFromString(Me.ComboBoxExStyles.Text)
            ' The conversion is reached only after FontSizeOk has confirmed the text is numeric.
            Dim siz As Single = CType(Me.ComboBoxExSizes.Text, Single)
            Dim strFont As String = Me.ComboBoxExFont.Text
            Dim fntNew As Font = Nothing

            Try

                fntNew = New Font(strFont, siz, fntStyle)

            Catch exArg As System.ArgumentException

                ' The Font constructor raises ArgumentException when the face cannot be created
                ' with that style; the sample then uses FontUtilities' initial default font at the
                ' same size.
                fntNew = FontUtilities.GetInitialDefaultFont(siz)
            End Try


            Me.LabelSampleText.Font = fntNew
            ' The label keeps its old instance when the new font is equal to it, so only a font
            ' it no longer shows is disposed.
            If m_sampleFont IsNot Nothing AndAlso m_sampleFont IsNot Me.LabelSampleText.Font Then m_sampleFont.Dispose()
            m_sampleFont = Me.LabelSampleText.Font
        End If

    End Sub

    ''' <summary>
    ''' Maps the style combo's display text back to a FontStyle, treating any unknown text as
    ''' Regular.
    ''' </summary>
    Private Shared Function GetFontStyleFromString(ByVal styleName As String) As FontStyle
        Select Case styleName


            Case "Regular"
                Return FontStyle.Regular

            Case "Bold"
                Return FontStyle.Bold

            Case "Italic"
                Return FontStyle.Italic

            Case "Bold, Italic"
                Return FontStyle.Bold Or FontStyle.Italic

            Case Else
                Return FontStyle.Regular

        End Select
    End Function

#End Region


#Region " Font face "

    Private Sub ComboBoxFonts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExFont.SelectedIndexChanged
        If m_blockEvents Then
            Exit Sub
        End If
        ' Only the style list is rebuilt here; the sample is redrawn through the style selection
        ' change GetFontStyles triggers.
        Me.GetFontStyles(Me.ComboBoxExFont.Text)
    End Sub

#End Region


#Region " Font style "

    Private Sub ComboBoxStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExStyles.SelectedIndexChanged
        If m_blockEvents Then
            Exit Sub
        End If

        Me.ShowSample()
    End Sub

#End Region


#Region " Font size "

    Private Sub ComboBoxSizes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxExSizes.KeyPress

        ' Only digits and control keys such as Backspace reach the box, so a size cannot be typed
        ' with a decimal point.
        If Char.IsNumber(e.KeyChar) = True Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) = True Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub ComboBoxSizes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExSizes.Leave
        If m_blockEvents Then
            Exit Sub
        End If

        ' Typed sizes are applied when focus leaves the box, since typing alone raises no
        ' selection change.
        Me.ShowSample()
    End Sub

    Private Sub ComboBoxSizes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExSizes.SelectedIndexChanged
        If m_blockEvents Then
            Exit Sub
        End If

        Me.ShowSample()
    End Sub

    Private Function FontSizeOk() As Boolean

        If IsNumeric(Me.ComboBoxExSizes.Text) Then
            Dim fontsize As Single = CType(Me.ComboBoxExSizes.Text, Single)
            ' The range is inclusive: 4 and 144 pass, while 3 or 145 show the warning and return
            ' focus to the size box.
            If fontsize < 4 Or fontsize > 144 Then
                Utilities.ShowWarningMessage("Font size must be between 4 and 144.")
                Me.ComboBoxExSizes.Focus()
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If

    End Function

#End Region


End Class
