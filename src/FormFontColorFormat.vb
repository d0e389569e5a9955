' Dialog for choosing the default document text color and which document elements it applies to.
' On load it builds an array of the element check boxes, then fills the picker and boxes from
' FormWorkspace.AppSettings. The "All" box pushes its state onto every box in that array. The
' settings are written back only when the dialog closes with OK. F1 and the caption help button
' both open the same help topic.
Imports System.ComponentModel

Public Class FormFontColorFormat

#Region "Global Variables"

    ''' <summary>
    ''' Holds the eleven element check boxes so the "All" handler and the save step can treat them
    ''' as one group. It is Nothing until Load runs.
    ''' </summary>
    Private m_arrayCheckBoxes As CheckBox()

#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim font As Font = SystemFonts.MessageBoxFont

        ' Override NonClientArea font
        Me.Font = New Font(font.Name, font.Size, font.Style)

        ' Override Content area font
        LabelInfo.Font = New Font(font.Name, 10.5, font.Style)
        LabelApply.Font = New Font(font.Name, 10.5, font.Style)

    End Sub

    ''' <summary>
    ''' Help file path is StartupPath joined directly to FormWorkspace.HelpFile, so any path
    ''' separator must come from HelpFile.
    ''' </summary>
    Private Sub FormFontColorFormat_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, _
            Application.StartupPath & FormWorkspace.HelpFile, _
            "DocumentFontColor.htm")
    End Sub

    Private Sub FormFontColorFormat_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling stops the form from entering the standard click-for-context-help mode, so the
        ' button opens the help file directly.
        e.Cancel = True
        Help.ShowHelp(Me, _
            Application.StartupPath & FormWorkspace.HelpFile, _
            "DocumentFontColor.htm")
    End Sub

    Private Sub FormFontColorFormat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_arrayCheckBoxes = New CheckBox() {Me.CheckBoxWordBanks, Me.CheckBoxActivities, Me.CheckBoxNumbering, Me.CheckBoxInstructions, _
                                            Me.CheckBoxTextBlocks, Me.CheckBoxTitles, Me.CheckBoxEpigraphs, Me.CheckBoxClues, _
                                            Me.CheckBoxTitleGroups, Me.CheckBoxAlphabet, Me.CheckBoxAnswerBanks}
        ' Me.Font was already replaced in the constructor, so the sample uses the message box
        ' typeface at 16 points.
        LabelSampleText.Font = New Font(Me.Font.Name, 16.0, Me.Font.Style)
        ColorPickerButton1.SelectedColor = FormWorkspace.AppSettings.DefaultDocumentColor
        ' When All is stored as True, the individual flags are not read, because the CheckBoxAll
        ' handler checks all eleven boxes.
        If FormWorkspace.AppSettings.MyColorActivations.All = True Then
            Me.CheckBoxAll.Checked = True
        Else
            Me.CheckBoxActivities.Checked = FormWorkspace.AppSettings.MyColorActivations.Activities
            Me.CheckBoxClues.Checked = FormWorkspace.AppSettings.MyColorActivations.Clues
            Me.CheckBoxEpigraphs.Checked = FormWorkspace.AppSettings.MyColorActivations.Epigraphs
            Me.CheckBoxInstructions.Checked = FormWorkspace.AppSettings.MyColorActivations.Instructions
            Me.CheckBoxNumbering.Checked = FormWorkspace.AppSettings.MyColorActivations.Numbering
            Me.CheckBoxTextBlocks.Checked = FormWorkspace.AppSettings.MyColorActivations.TextBlocks
            Me.CheckBoxTitles.Checked = FormWorkspace.AppSettings.MyColorActivations.Titles
            Me.CheckBoxWordBanks.Checked = FormWorkspace.AppSettings.MyColorActivations.WordBanks
            Me.CheckBoxAnswerBanks.Checked = FormWorkspace.AppSettings.MyColorActivations.AnswerBanks
            Me.CheckBoxTitleGroups.Checked = FormWorkspace.AppSettings.MyColorActivations.TitleGroups
            Me.CheckBoxAlphabet.Checked = FormWorkspace.AppSettings.MyColorActivations.Alphabet
        End If
    End Sub

    Private Sub FormFontColorFormat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel or any other close result leaves AppSettings untouched.
        If Me.DialogResult = DialogResult.OK Then
            FormWorkspace.AppSettings.DefaultDocumentColor = Me.ColorPickerButton1.SelectedColor

            ' All is stored beside the element flags. All is saved as True only when every
            ' element box is also checked.
            FormWorkspace.AppSettings.MyColorActivations.All = Me.CheckBoxAll.Checked AndAlso Array.TrueForAll(m_arrayCheckBoxes, Function(box) box.Checked)

            ' Element flags are saved even when All is True, so each element's state survives All
            ' being turned off later.
            FormWorkspace.AppSettings.MyColorActivations.Activities = Me.CheckBoxActivities.Checked
            FormWorkspace.AppSettings.MyColorActivations.Clues = Me.CheckBoxClues.Checked
            FormWorkspace.AppSettings.MyColorActivations.Epigraphs = Me.CheckBoxEpigraphs.Checked
            FormWorkspace.AppSettings.MyColorActivations.Instructions = Me.CheckBoxInstructions.Checked
            FormWorkspace.AppSettings.MyColorActivations.Numbering = Me.CheckBoxNumbering.Checked
            FormWorkspace.AppSettings.MyColorActivations.TextBlocks = Me.CheckBoxTextBlocks.Checked
            FormWorkspace.AppSettings.MyColorActivations.Titles = Me.CheckBoxTitles.Checked
            FormWorkspace.AppSettings.MyColorActivations.WordBanks = Me.CheckBoxWordBanks.Checked
            FormWorkspace.AppSettings.MyColorActivations.AnswerBanks = Me.CheckBoxAnswerBanks.Checked
            FormWorkspace.AppSettings.MyColorActivations.TitleGroups = Me.CheckBoxTitleGroups.Checked
            FormWorkspace.AppSettings.MyColorActivations.Alphabet = Me.CheckBoxAlphabet.Checked
        End If
    End Sub

    Private Sub ColorPickerButton1_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPickerButton1.SelectedColorChanged
        ' Keeps the sample label's text color in step with the picker, giving a live preview.
        LabelSampleText.ForeColor = ColorPickerButton1.SelectedColor
    End Sub

    Private Sub CheckBoxAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAll.CheckedChanged
        ' Both checking and unchecking CheckBoxAll overwrite every element box. For example,
        ' unchecking it clears any boxes the user had set one by one.
        For iIndex As Integer = 0 To m_arrayCheckBoxes.Length - 1
            m_arrayCheckBoxes(iIndex).Checked = CheckBoxAll.Checked
        Next iIndex
    End Sub

End Class
