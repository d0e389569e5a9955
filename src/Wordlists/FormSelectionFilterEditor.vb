' A dialog that edits word-list filters: a check list of levels, a check list of classifications,
' and a random selection of words by count or by percent. The constructor fills both check lists
' from the caller's collections and keeps those same collection objects. Load then applies the
' enable flags and selection values from FormWorkspace.AppSettings. Only an OK close that passes
' validation writes the settings back and empties and refills the kept collections from the check
' lists. Any other close changes nothing.
Imports ZallaLor.VocabularyWF5.MyCollections
Imports crDatabaseWF5

Namespace Wordlists
Public Class FormSelectionFilterEditor
    ''' <summary>
    ''' Toggle for ButtonLevelCheckAll. It starts False, so the first click unchecks every level and
    ''' the second checks them all.
    ''' </summary>
    Private m_levelSelect As Boolean
    Private m_classificationSelect As Boolean
    ''' <summary>
    ''' This empty collection is replaced by the caller's one in the constructor. FilterLevels
    ''' exposes whatever the constructor received.
    ''' </summary>
    Private _filterLevels As New TCollection(Of FilterLevel)
    Private _filterClassifications As New TCollection(Of FilterClassification)

    Public ReadOnly Property FilterLevels() As TCollection(Of FilterLevel)
        Get
            Return _filterLevels
        End Get
    End Property

    Public ReadOnly Property FilterClassifications() As TCollection(Of FilterClassification)
        Get
            Return _filterClassifications
        End Get
    End Property

    ''' <summary>
    ''' Items are added in collection order, so index i of each check list matches position i of its
    ''' collection. FormClosing relies on this when it rebuilds.
    ''' </summary>
    Friend Sub New(ByVal filterLevels As TCollection(Of FilterLevel), ByVal filterClassifications As TCollection(Of FilterClassification))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set fonts
        Dim f As System.Drawing.Font = System.Drawing.SystemFonts.MessageBoxFont
        ' A new Font is built from the name, size and style of the system message box font rather
        ' than sharing that instance.
        Me.Font = New System.Drawing.Font(f.Name, f.Size, f.Style)
        SuperTooltip1.DefaultFont = New System.Drawing.Font(f.Name, f.Size, f.Style)

        _filterLevels = filterLevels
        _filterClassifications = filterClassifications

        ' Initialise the dialog with current values
        For Each fl As FilterLevel In filterLevels
            ' Items.Add(item, isChecked): Value is the displayed item and Selected sets its
            ' initial tick.
            CheckedListBoxLevel.Items.Add(fl.Value, fl.Selected)
        Next

        For Each fe As FilterClassification In filterClassifications
            CheckedListBoxClassification.Items.Add(fe.Value, fe.Selected)
        Next
    End Sub

    ''' <summary>
    ''' Runs after the constructor, so both check lists are already filled when the flags are
    ''' applied.
    ''' </summary>
    Private Sub FormSelectionFilterEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CheckBoxLevel.Checked = FormWorkspace.AppSettings.FilterByLevel
        CheckBoxClassification.Checked = FormWorkspace.AppSettings.FilterByClassification
        CheckBoxSelection.Checked = FormWorkspace.AppSettings.FilterBySelection

        ' CheckedChanged fires only when the value actually changes. Calling this directly makes
        ' the selection panel match the flag even when the box already had that value.
        RefreshSelectionPanel()

        ' A stored value other than 1 or 2 leaves both radio buttons at their designer state.
        Select Case FormWorkspace.AppSettings.FilteredWordSelection
            Case 1
                RadioButtonSelectNumber.Checked = True
            Case 2
                RadioButtonSelectPercent.Checked = True
        End Select
        ' NumericUpDown.Value throws if the stored number lies outside the control's Minimum and
        ' Maximum.
        NumericUpDownSelectNumber.Value = FormWorkspace.AppSettings.FilteredWordRandomNumber
        NumericUpDownSelectPercent.Value = FormWorkspace.AppSettings.FilteredWordRandomPercent
        ' Mono draws the radio buttons wider, over the numbers; the boxes stay on top.
        NumericUpDownSelectNumber.BringToFront()
        NumericUpDownSelectPercent.BringToFront()
    End Sub

    ''' <summary>
    ''' Only an OK close writes the settings and collections, unless a warning below is answered No.
    ''' </summary>
    Private Sub FormSelectionFilterEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel and the close box skip everything below, leaving settings and collections as they
        ' were.
        If DialogResult <> DialogResult.OK Then Exit Sub
        If Not LevelsOk() Then
            ' Answering Yes keeps going and saves level filtering as enabled with nothing
            ' selected.
            Dim result As DialogResult = Utilities.ShowQuestionMessageYesNo(Me, "Filter by level is enabled but there are no selected levels. Continue?")
            If result = DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If Not ClassificationsOk() Then
            Dim result As DialogResult = Utilities.ShowQuestionMessageYesNo(Me, "Filter by classification is enabled but there are no selected classifications. Continue?")
            If result = DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Store settings
        FormWorkspace.AppSettings.FilterByLevel = CheckBoxLevel.Checked
        FormWorkspace.AppSettings.FilterByClassification = CheckBoxClassification.Checked
        FormWorkspace.AppSettings.FilterBySelection = CheckBoxSelection.Checked

        ' Select Case True takes the first checked radio button. If neither is checked,
        ' FilteredWordSelection keeps its previous value.
        Select Case True
            Case RadioButtonSelectNumber.Checked
                FormWorkspace.AppSettings.FilteredWordSelection = 1
            Case RadioButtonSelectPercent.Checked
                FormWorkspace.AppSettings.FilteredWordSelection = 2
        End Select

        FormWorkspace.AppSettings.FilteredWordRandomNumber = NumericUpDownSelectNumber.Value
        FormWorkspace.AppSettings.FilteredWordRandomPercent = NumericUpDownSelectPercent.Value

        ' Generate the collection
        Dim FilterLevel As FilterLevel = Nothing
        Dim FilterClassification As FilterClassification = Nothing

        ' Clear the collection
        FilterLevels.Clear()
        FilterClassifications.Clear()

        ' Generate filter level collection
        For i As Integer = 0 To CheckedListBoxLevel.Items.Count - 1
            FilterLevel = New FilterLevel
            ' Value comes from ToString of the list item, so a non-string value passed in returns
            ' as its text.
            FilterLevel.Value = CheckedListBoxLevel.Items(i).ToString
            FilterLevel.Selected = CheckedListBoxLevel.GetItemChecked(i)

            FilterLevels.Add(FilterLevel)
        Next

        ' Generate filter classification collection
        For i As Integer = 0 To CheckedListBoxClassification.Items.Count - 1
            FilterClassification = New FilterClassification
            FilterClassification.Value = CheckedListBoxClassification.Items(i).ToString
            FilterClassification.Selected = CheckedListBoxClassification.GetItemChecked(i)

            FilterClassifications.Add(FilterClassification)
        Next
   End Sub

    ''' <summary>
    ''' Returns True when level filtering is off. When it is on, returns True only if at least one
    ''' level is ticked; an empty list or no ticks gives False and triggers the warning.
    ''' </summary>
    Private Function LevelsOk() As Boolean
        If CheckBoxLevel.Checked Then
            If CheckedListBoxLevel.Items.Count > 0 Then ' There are levels available
                For i As Integer = 0 To CheckedListBoxLevel.Items.Count - 1
                    If CheckedListBoxLevel.GetItemChecked(i) Then
                        Return True
                    End If
                Next
                Return False
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same rule as LevelsOk, applied to the classification check box and list.
    ''' </summary>
    Private Function ClassificationsOk() As Boolean
        If CheckBoxClassification.Checked Then
            If CheckedListBoxClassification.Items.Count > 0 Then ' There are classifications available
                For i As Integer = 0 To CheckedListBoxClassification.Items.Count - 1
                    If CheckedListBoxClassification.GetItemChecked(i) Then
                        Return True
                    End If
                Next
                Return False
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Sets every level to the same state regardless of its current tick. Used by the level context
    ''' menu items.
    ''' </summary>
    Private Sub ActiveLevels(ByVal active As Boolean)
        For i As Integer = 0 To CheckedListBoxLevel.Items.Count - 1
            CheckedListBoxLevel.SetItemChecked(i, active)
        Next
    End Sub

    Private Sub ActiveClassifications(ByVal active As Boolean)
        For i As Integer = 0 To CheckedListBoxClassification.Items.Count - 1
            CheckedListBoxClassification.SetItemChecked(i, active)
        Next
    End Sub

    ''' <summary>
    ''' Cancelling stops the form from entering the question-mark help cursor mode and opens the
    ''' Filters topic straight away instead.
    ''' </summary>
    Private Sub FormSelectionFilterEditor_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        e.Cancel = True
        ' No separator is inserted, so FormWorkspace.HelpFile has to supply any leading path
        ' separator.
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "Filters.htm")
    End Sub

    Private Sub FormSelectionFilterEditor_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "Filters.htm")
    End Sub

    ''' <summary>
    ''' sender is converted implicitly to PictureBox, so these handlers suit only the three picture
    ''' boxes listed.
    ''' </summary>
    Private Sub PictureBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter, PictureBox2.MouseEnter, PictureBox3.MouseEnter
        Dim p As PictureBox
        p = sender
        p.Image = My.Resources.localhelphot
    End Sub

    Private Sub PictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave, PictureBox2.MouseLeave, PictureBox3.MouseLeave
        Dim p As PictureBox
        p = sender
        p.Image = My.Resources.localhelp
    End Sub

    Private Sub CheckAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAllToolStripMenuItem.Click
        ActiveLevels(True)
    End Sub

    Private Sub UncheckAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UncheckAllToolStripMenuItem.Click
        ActiveLevels(False)
    End Sub

    ''' <summary>
    ''' This menu item ticks every classification; ToolStripMenuItem2 clears them all.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ActiveClassifications(True)
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ActiveClassifications(False)
    End Sub

    ''' <summary>
    ''' Disabling the panel keeps the ticks, so re-enabling restores the earlier selection. The
    ''' slightly grey background marks the list as inactive.
    ''' </summary>
    Private Sub CheckBoxLevel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxLevel.CheckedChanged
        PanelLevels.Enabled = CheckBoxLevel.Checked
        If CheckBoxLevel.Checked Then
            CheckedListBoxLevel.BackColor = Color.White
        Else
            CheckedListBoxLevel.BackColor = Color.FromArgb(252, 252, 252)
        End If
    End Sub

    Private Sub CheckBoxClassification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxClassification.CheckedChanged
        PanelClassifications.Enabled = CheckBoxClassification.Checked
        If CheckBoxClassification.Checked Then
            CheckedListBoxClassification.BackColor = Color.White
        Else
            CheckedListBoxClassification.BackColor = Color.FromArgb(252, 252, 252)
        End If
    End Sub

    Private Sub CheckBoxSelection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSelection.CheckedChanged
        RefreshSelectionPanel()
    End Sub

    ''' <summary>
    ''' Both gradient colours are set equal so the panel is a flat colour: white when on, near-white
    ''' when off.
    ''' </summary>
    Private Sub RefreshSelectionPanel()
        PanelSelection.Enabled = CheckBoxSelection.Checked
        If CheckBoxSelection.Checked Then
            PanelSelection.Style.BackColor1.Color = Color.White
            PanelSelection.Style.BackColor2.Color = Color.White
        Else
            PanelSelection.Style.BackColor1.Color = Color.FromArgb(252, 252, 252)
            PanelSelection.Style.BackColor2.Color = Color.FromArgb(252, 252, 252)
        End If
    End Sub

    ''' <summary>
    ''' Applies the current toggle to every level, then flips it. The result ignores the ticks
    ''' already present, so after a manual edit one click may appear to do nothing.
    ''' </summary>
    Private Sub ButtonLevelCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLevelCheckAll.Click
        For i As Integer = 0 To CheckedListBoxLevel.Items.Count - 1
            CheckedListBoxLevel.SetItemChecked(i, m_levelSelect)
        Next
        m_levelSelect = Not (m_levelSelect)
    End Sub

    ''' <summary>
    ''' Same alternating check-all and uncheck-all behaviour for classifications, using
    ''' m_classificationSelect.
    ''' </summary>
    Private Sub ButtonClassificationCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClassificationCheckAll.Click
        For i As Integer = 0 To CheckedListBoxClassification.Items.Count - 1
            CheckedListBoxClassification.SetItemChecked(i, m_classificationSelect)
        Next
        m_classificationSelect = Not (m_classificationSelect)
    End Sub
End Class
End Namespace
