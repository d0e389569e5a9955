Namespace Wordlists
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectionFilterEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSelectionFilterEditor))
        Me.CheckedListBoxLevel = New System.Windows.Forms.CheckedListBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CheckAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UncheckAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckedListBoxClassification = New System.Windows.Forms.CheckedListBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.NumericUpDownSelectPercent = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownSelectNumber = New System.Windows.Forms.NumericUpDown
        Me.RadioButtonSelectPercent = New System.Windows.Forms.RadioButton
        Me.RadioButtonSelectNumber = New System.Windows.Forms.RadioButton
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.ButtonClassificationCheckAll = New DevComponents.DotNetBar.ButtonX
        Me.ButtonLevelCheckAll = New DevComponents.DotNetBar.ButtonX
        Me.CheckBoxSelection = New System.Windows.Forms.CheckBox
        Me.CheckBoxClassification = New System.Windows.Forms.CheckBox
        Me.CheckBoxLevel = New System.Windows.Forms.CheckBox
        Me.PanelClassifications = New DevComponents.DotNetBar.PanelEx
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PanelLevels = New DevComponents.DotNetBar.PanelEx
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PanelSelection = New DevComponents.DotNetBar.PanelEx
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.NumericUpDownSelectPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSelectNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx2.SuspendLayout()
        Me.PanelClassifications.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLevels.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckedListBoxLevel
        '
        Me.CheckedListBoxLevel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CheckedListBoxLevel.CheckOnClick = True
        Me.CheckedListBoxLevel.ContextMenuStrip = Me.ContextMenuStrip1
        Me.CheckedListBoxLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBoxLevel.FormattingEnabled = True
        Me.CheckedListBoxLevel.IntegralHeight = False
        Me.CheckedListBoxLevel.Location = New System.Drawing.Point(1, 1)
        Me.CheckedListBoxLevel.Name = "CheckedListBoxLevel"
        Me.CheckedListBoxLevel.Size = New System.Drawing.Size(262, 120)
        Me.CheckedListBoxLevel.Sorted = True
        Me.CheckedListBoxLevel.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckAllToolStripMenuItem, Me.UncheckAllToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(138, 48)
        '
        'CheckAllToolStripMenuItem
        '
        Me.CheckAllToolStripMenuItem.Image = My.Resources.Resources.select_all
        Me.CheckAllToolStripMenuItem.Name = "CheckAllToolStripMenuItem"
        Me.CheckAllToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.CheckAllToolStripMenuItem.Text = "Check All"
        '
        'UncheckAllToolStripMenuItem
        '
        Me.UncheckAllToolStripMenuItem.Image = My.Resources.Resources.unselect_all
        Me.UncheckAllToolStripMenuItem.Name = "UncheckAllToolStripMenuItem"
        Me.UncheckAllToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.UncheckAllToolStripMenuItem.Text = "Uncheck All"
        '
        'CheckedListBoxClassification
        '
        Me.CheckedListBoxClassification.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CheckedListBoxClassification.CheckOnClick = True
        Me.CheckedListBoxClassification.ContextMenuStrip = Me.ContextMenuStrip2
        Me.CheckedListBoxClassification.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBoxClassification.FormattingEnabled = True
        Me.CheckedListBoxClassification.IntegralHeight = False
        Me.CheckedListBoxClassification.Location = New System.Drawing.Point(1, 1)
        Me.CheckedListBoxClassification.Name = "CheckedListBoxClassification"
        Me.CheckedListBoxClassification.Size = New System.Drawing.Size(262, 120)
        Me.CheckedListBoxClassification.Sorted = True
        Me.CheckedListBoxClassification.TabIndex = 0
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(138, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.select_all
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(137, 22)
        Me.ToolStripMenuItem1.Text = "Check All"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.Resources.unselect_all
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(137, 22)
        Me.ToolStripMenuItem2.Text = "Uncheck All"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(515, 325)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(434, 325)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 1
        Me.ButtonOk.Text = "&OK"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'NumericUpDownSelectPercent
        '
        Me.NumericUpDownSelectPercent.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDownSelectPercent.Location = New System.Drawing.Point(136, 40)
        Me.NumericUpDownSelectPercent.Name = "NumericUpDownSelectPercent"
        Me.NumericUpDownSelectPercent.Size = New System.Drawing.Size(113, 20)
        Me.NumericUpDownSelectPercent.TabIndex = 3
        Me.NumericUpDownSelectPercent.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'NumericUpDownSelectNumber
        '
        Me.NumericUpDownSelectNumber.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDownSelectNumber.Location = New System.Drawing.Point(136, 14)
        Me.NumericUpDownSelectNumber.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NumericUpDownSelectNumber.Name = "NumericUpDownSelectNumber"
        Me.NumericUpDownSelectNumber.Size = New System.Drawing.Size(113, 20)
        Me.NumericUpDownSelectNumber.TabIndex = 1
        Me.NumericUpDownSelectNumber.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'RadioButtonSelectPercent
        '
        Me.RadioButtonSelectPercent.AutoSize = True
        Me.RadioButtonSelectPercent.Location = New System.Drawing.Point(18, 40)
        Me.RadioButtonSelectPercent.Name = "RadioButtonSelectPercent"
        Me.RadioButtonSelectPercent.Size = New System.Drawing.Size(107, 17)
        Me.RadioButtonSelectPercent.TabIndex = 2
        Me.RadioButtonSelectPercent.Text = "Random &percent:"
        Me.RadioButtonSelectPercent.UseVisualStyleBackColor = True
        '
        'RadioButtonSelectNumber
        '
        Me.RadioButtonSelectNumber.AutoSize = True
        Me.RadioButtonSelectNumber.Checked = True
        Me.RadioButtonSelectNumber.Location = New System.Drawing.Point(18, 14)
        Me.RadioButtonSelectNumber.Name = "RadioButtonSelectNumber"
        Me.RadioButtonSelectNumber.Size = New System.Drawing.Size(106, 17)
        Me.RadioButtonSelectNumber.TabIndex = 0
        Me.RadioButtonSelectNumber.TabStop = True
        Me.RadioButtonSelectNumber.Text = "Random &number:"
        Me.RadioButtonSelectNumber.UseVisualStyleBackColor = True
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelEx2.Controls.Add(Me.ButtonClassificationCheckAll)
        Me.PanelEx2.Controls.Add(Me.ButtonLevelCheckAll)
        Me.PanelEx2.Controls.Add(Me.CheckBoxSelection)
        Me.PanelEx2.Controls.Add(Me.CheckBoxClassification)
        Me.PanelEx2.Controls.Add(Me.CheckBoxLevel)
        Me.PanelEx2.Controls.Add(Me.PanelClassifications)
        Me.PanelEx2.Controls.Add(Me.PictureBox2)
        Me.PanelEx2.Controls.Add(Me.PictureBox1)
        Me.PanelEx2.Controls.Add(Me.PanelLevels)
        Me.PanelEx2.Controls.Add(Me.PictureBox3)
        Me.PanelEx2.Controls.Add(Me.PanelSelection)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx2.Location = New System.Drawing.Point(4, 4)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(589, 306)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        '
        'ButtonClassificationCheckAll
        '
        Me.ButtonClassificationCheckAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonClassificationCheckAll.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.ButtonClassificationCheckAll.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.ButtonClassificationCheckAll.HoverImage = My.Resources.Resources.activateall16
        Me.ButtonClassificationCheckAll.Image = My.Resources.Resources.activateall16fade
        Me.ButtonClassificationCheckAll.Location = New System.Drawing.Point(440, 17)
        Me.ButtonClassificationCheckAll.Name = "ButtonClassificationCheckAll"
        Me.ButtonClassificationCheckAll.Size = New System.Drawing.Size(18, 18)
        Me.ButtonClassificationCheckAll.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.ButtonClassificationCheckAll.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.ButtonClassificationCheckAll, "Check or Uncheck All Classifications")
        '
        'ButtonLevelCheckAll
        '
        Me.ButtonLevelCheckAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonLevelCheckAll.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.ButtonLevelCheckAll.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.ButtonLevelCheckAll.HoverImage = My.Resources.Resources.activateall16
        Me.ButtonLevelCheckAll.Image = My.Resources.Resources.activateall16fade
        Me.ButtonLevelCheckAll.Location = New System.Drawing.Point(109, 17)
        Me.ButtonLevelCheckAll.Name = "ButtonLevelCheckAll"
        Me.ButtonLevelCheckAll.Size = New System.Drawing.Size(18, 18)
        Me.ButtonLevelCheckAll.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.ButtonLevelCheckAll.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ButtonLevelCheckAll, "Check or Uncheck All Levels")
        '
        'CheckBoxSelection
        '
        Me.CheckBoxSelection.AutoSize = True
        Me.CheckBoxSelection.Location = New System.Drawing.Point(16, 182)
        Me.CheckBoxSelection.Name = "CheckBoxSelection"
        Me.CheckBoxSelection.Size = New System.Drawing.Size(145, 17)
        Me.CheckBoxSelection.TabIndex = 4
        Me.CheckBoxSelection.Text = "Filter by random &selection"
        Me.CheckBoxSelection.UseVisualStyleBackColor = True
        '
        'CheckBoxClassification
        '
        Me.CheckBoxClassification.AutoSize = True
        Me.CheckBoxClassification.Checked = True
        Me.CheckBoxClassification.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxClassification.Location = New System.Drawing.Point(309, 19)
        Me.CheckBoxClassification.Name = "CheckBoxClassification"
        Me.CheckBoxClassification.Size = New System.Drawing.Size(125, 17)
        Me.CheckBoxClassification.TabIndex = 2
        Me.CheckBoxClassification.Text = "Filter by &classification"
        Me.CheckBoxClassification.UseVisualStyleBackColor = True
        '
        'CheckBoxLevel
        '
        Me.CheckBoxLevel.AutoSize = True
        Me.CheckBoxLevel.Checked = True
        Me.CheckBoxLevel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLevel.Location = New System.Drawing.Point(16, 19)
        Me.CheckBoxLevel.Name = "CheckBoxLevel"
        Me.CheckBoxLevel.Size = New System.Drawing.Size(87, 17)
        Me.CheckBoxLevel.TabIndex = 0
        Me.CheckBoxLevel.Text = "Filter by le&vel"
        Me.CheckBoxLevel.UseVisualStyleBackColor = True
        '
        'PanelClassifications
        '
        Me.PanelClassifications.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelClassifications.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelClassifications.Controls.Add(Me.CheckedListBoxClassification)
        Me.PanelClassifications.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelClassifications.Location = New System.Drawing.Point(309, 41)
        Me.PanelClassifications.Name = "PanelClassifications"
        Me.PanelClassifications.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelClassifications.Size = New System.Drawing.Size(264, 122)
        Me.PanelClassifications.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelClassifications.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ListItemColorSchemeAlt
        Me.PanelClassifications.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelClassifications.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelClassifications.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelClassifications.Style.GradientAngle = 90
        Me.PanelClassifications.TabIndex = 3
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources.localhelp
        Me.PictureBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox2.Location = New System.Drawing.Point(557, 19)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox2, New DevComponents.DotNetBar.SuperTooltipInfo("Filter by classification", "", resources.GetString("PictureBox2.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Office2003, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.localhelp
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(264, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox1, New DevComponents.DotNetBar.SuperTooltipInfo("Filter by level", "", resources.GetString("PictureBox1.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Office2003, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'PanelLevels
        '
        Me.PanelLevels.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelLevels.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelLevels.Controls.Add(Me.CheckedListBoxLevel)
        Me.PanelLevels.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelLevels.Location = New System.Drawing.Point(16, 41)
        Me.PanelLevels.Name = "PanelLevels"
        Me.PanelLevels.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelLevels.Size = New System.Drawing.Size(264, 122)
        Me.PanelLevels.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelLevels.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ListItemColorSchemeAlt
        Me.PanelLevels.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelLevels.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelLevels.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelLevels.Style.GradientAngle = 90
        Me.PanelLevels.TabIndex = 1
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.localhelp
        Me.PictureBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox3.Location = New System.Drawing.Point(264, 182)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox3, New DevComponents.DotNetBar.SuperTooltipInfo("Filter by random selection", "", resources.GetString("PictureBox3.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Office2003, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox3.TabIndex = 20
        Me.PictureBox3.TabStop = False
        '
        'PanelSelection
        '
        Me.PanelSelection.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelSelection.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelSelection.Controls.Add(Me.RadioButtonSelectNumber)
        Me.PanelSelection.Controls.Add(Me.RadioButtonSelectPercent)
        Me.PanelSelection.Controls.Add(Me.NumericUpDownSelectNumber)
        Me.PanelSelection.Controls.Add(Me.NumericUpDownSelectPercent)
        Me.PanelSelection.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelSelection.Location = New System.Drawing.Point(16, 205)
        Me.PanelSelection.Name = "PanelSelection"
        Me.PanelSelection.Size = New System.Drawing.Size(264, 75)
        Me.PanelSelection.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelSelection.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelSelection.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelSelection.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelSelection.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelSelection.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelSelection.Style.GradientAngle = 90
        Me.PanelSelection.TabIndex = 5
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.BackstageYellow)
        Me.SuperTooltip1.HoverDelayMultiplier = 1
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.SuperTooltip1.MinimumTooltipSize = New System.Drawing.Size(300, 24)
        Me.SuperTooltip1.TooltipDuration = 60
        '
        'FormSelectionFilterEditor
        '
        Me.AcceptButton = Me.ButtonOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(597, 355)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectionFilterEditor"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filters"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.NumericUpDownSelectPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSelectNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.PanelClassifications.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLevels.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSelection.ResumeLayout(False)
        Me.PanelSelection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CheckedListBoxLevel As System.Windows.Forms.CheckedListBox
    Friend WithEvents CheckedListBoxClassification As System.Windows.Forms.CheckedListBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents NumericUpDownSelectPercent As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownSelectNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButtonSelectPercent As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSelectNumber As System.Windows.Forms.RadioButton
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents PanelClassifications As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelLevels As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelSelection As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CheckBoxSelection As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxClassification As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLevel As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CheckAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UncheckAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonLevelCheckAll As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonClassificationCheckAll As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace
