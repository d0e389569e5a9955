<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFontColorFormat
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFontColorFormat))
        Me.CheckBoxNumbering = New System.Windows.Forms.CheckBox
        Me.CheckBoxAll = New System.Windows.Forms.CheckBox
        Me.CheckBoxInstructions = New System.Windows.Forms.CheckBox
        Me.CheckBoxActivities = New System.Windows.Forms.CheckBox
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.LabelInfo = New System.Windows.Forms.Label
        Me.ColorPickerButton1 = New DevComponents.DotNetBar.ColorPickerButton
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.PanelExBorderColor = New DevComponents.DotNetBar.PanelEx
        Me.LabelSampleText = New DevComponents.DotNetBar.LabelX
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.LabelApply = New System.Windows.Forms.Label
        Me.CheckBoxAnswerBanks = New System.Windows.Forms.CheckBox
        Me.CheckBoxAlphabet = New System.Windows.Forms.CheckBox
        Me.CheckBoxTitleGroups = New System.Windows.Forms.CheckBox
        Me.CheckBoxClues = New System.Windows.Forms.CheckBox
        Me.CheckBoxEpigraphs = New System.Windows.Forms.CheckBox
        Me.CheckBoxTextBlocks = New System.Windows.Forms.CheckBox
        Me.CheckBoxTitles = New System.Windows.Forms.CheckBox
        Me.CheckBoxWordBanks = New System.Windows.Forms.CheckBox
        Me.PanelEx1.SuspendLayout()
        Me.PanelExBorderColor.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBoxNumbering
        '
        Me.CheckBoxNumbering.AutoSize = True
        Me.CheckBoxNumbering.Location = New System.Drawing.Point(56, 208)
        Me.CheckBoxNumbering.Name = "CheckBoxNumbering"
        Me.CheckBoxNumbering.Size = New System.Drawing.Size(77, 17)
        Me.CheckBoxNumbering.TabIndex = 7
        Me.CheckBoxNumbering.Text = "&Numbering"
        Me.CheckBoxNumbering.UseVisualStyleBackColor = True
        '
        'CheckBoxAll
        '
        Me.CheckBoxAll.AutoSize = True
        Me.CheckBoxAll.Location = New System.Drawing.Point(56, 162)
        Me.CheckBoxAll.Name = "CheckBoxAll"
        Me.CheckBoxAll.Size = New System.Drawing.Size(37, 17)
        Me.CheckBoxAll.TabIndex = 5
        Me.CheckBoxAll.Text = "&All"
        Me.CheckBoxAll.UseVisualStyleBackColor = True
        '
        'CheckBoxInstructions
        '
        Me.CheckBoxInstructions.AutoSize = True
        Me.CheckBoxInstructions.Location = New System.Drawing.Point(56, 231)
        Me.CheckBoxInstructions.Name = "CheckBoxInstructions"
        Me.CheckBoxInstructions.Size = New System.Drawing.Size(80, 17)
        Me.CheckBoxInstructions.TabIndex = 8
        Me.CheckBoxInstructions.Text = "&Instructions"
        Me.CheckBoxInstructions.UseVisualStyleBackColor = True
        '
        'CheckBoxActivities
        '
        Me.CheckBoxActivities.AutoSize = True
        Me.CheckBoxActivities.Location = New System.Drawing.Point(56, 185)
        Me.CheckBoxActivities.Name = "CheckBoxActivities"
        Me.CheckBoxActivities.Size = New System.Drawing.Size(68, 17)
        Me.CheckBoxActivities.TabIndex = 6
        Me.CheckBoxActivities.Text = "A&ctivities"
        Me.CheckBoxActivities.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(356, 282)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(273, 282)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 1
        Me.ButtonOk.Text = "&OK"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoSize = True
        Me.LabelInfo.Location = New System.Drawing.Point(13, 11)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(299, 13)
        Me.LabelInfo.TabIndex = 0
        Me.LabelInfo.Text = "Select color to apply to selected elements in active document:"
        '
        'ColorPickerButton1
        '
        Me.ColorPickerButton1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton1.AutoExpandOnClick = True
        Me.ColorPickerButton1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ColorPickerButton1.Image = CType(resources.GetObject("ColorPickerButton1.Image"), System.Drawing.Image)
        Me.ColorPickerButton1.Location = New System.Drawing.Point(83, 36)
        Me.ColorPickerButton1.Name = "ColorPickerButton1"
        Me.ColorPickerButton1.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.ColorPickerButton1.Size = New System.Drawing.Size(37, 23)
        Me.ColorPickerButton1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ColorPickerButton1.TabIndex = 2
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(28, 66)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(45, 15)
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX2.TabIndex = 3
        Me.LabelX2.Text = "Preview:"
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(28, 40)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(32, 15)
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX1.TabIndex = 1
        Me.LabelX1.Text = "Color:"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PanelExBorderColor)
        Me.PanelEx1.Location = New System.Drawing.Point(83, 65)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx1.Size = New System.Drawing.Size(326, 60)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 4
        '
        'PanelExBorderColor
        '
        Me.PanelExBorderColor.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExBorderColor.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelExBorderColor.Controls.Add(Me.LabelSampleText)
        Me.PanelExBorderColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelExBorderColor.Location = New System.Drawing.Point(1, 1)
        Me.PanelExBorderColor.Name = "PanelExBorderColor"
        Me.PanelExBorderColor.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelExBorderColor.Size = New System.Drawing.Size(324, 58)
        Me.PanelExBorderColor.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExBorderColor.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExBorderColor.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExBorderColor.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExBorderColor.Style.GradientAngle = 90
        Me.PanelExBorderColor.TabIndex = 0
        Me.PanelExBorderColor.Text = "PanelEx2"
        '
        'LabelSampleText
        '
        Me.LabelSampleText.BackColor = System.Drawing.Color.White
        Me.LabelSampleText.BackgroundStyle.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.LabelSampleText.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSampleText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelSampleText.Location = New System.Drawing.Point(1, 1)
        Me.LabelSampleText.Name = "LabelSampleText"
        Me.LabelSampleText.Size = New System.Drawing.Size(322, 56)
        Me.LabelSampleText.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelSampleText.TabIndex = 0
        Me.LabelSampleText.Text = "AaBbCcXxYyZz"
        Me.LabelSampleText.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.CheckBoxAnswerBanks)
        Me.PanelEx2.Controls.Add(Me.CheckBoxAlphabet)
        Me.PanelEx2.Controls.Add(Me.CheckBoxTitleGroups)
        Me.PanelEx2.Controls.Add(Me.CheckBoxClues)
        Me.PanelEx2.Controls.Add(Me.CheckBoxEpigraphs)
        Me.PanelEx2.Controls.Add(Me.CheckBoxTextBlocks)
        Me.PanelEx2.Controls.Add(Me.CheckBoxTitles)
        Me.PanelEx2.Controls.Add(Me.CheckBoxWordBanks)
        Me.PanelEx2.Controls.Add(Me.LabelApply)
        Me.PanelEx2.Controls.Add(Me.LabelInfo)
        Me.PanelEx2.Controls.Add(Me.ColorPickerButton1)
        Me.PanelEx2.Controls.Add(Me.CheckBoxNumbering)
        Me.PanelEx2.Controls.Add(Me.CheckBoxAll)
        Me.PanelEx2.Controls.Add(Me.PanelEx1)
        Me.PanelEx2.Controls.Add(Me.LabelX2)
        Me.PanelEx2.Controls.Add(Me.LabelX1)
        Me.PanelEx2.Controls.Add(Me.CheckBoxActivities)
        Me.PanelEx2.Controls.Add(Me.CheckBoxInstructions)
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx2.Location = New System.Drawing.Point(5, 5)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(426, 261)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        '
        'LabelApply
        '
        Me.LabelApply.AutoSize = True
        Me.LabelApply.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelApply.Location = New System.Drawing.Point(13, 137)
        Me.LabelApply.Name = "LabelApply"
        Me.LabelApply.Size = New System.Drawing.Size(299, 13)
        Me.LabelApply.TabIndex = 4
        Me.LabelApply.Text = "Select elements to apply selected color to in active document:"
        '
        'CheckBoxAnswerBanks
        '
        Me.CheckBoxAnswerBanks.AutoSize = True
        Me.CheckBoxAnswerBanks.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxAnswerBanks.Location = New System.Drawing.Point(175, 185)
        Me.CheckBoxAnswerBanks.Name = "CheckBoxAnswerBanks"
        Me.CheckBoxAnswerBanks.Size = New System.Drawing.Size(93, 17)
        Me.CheckBoxAnswerBanks.TabIndex = 10
        Me.CheckBoxAnswerBanks.Text = "Answer &banks"
        Me.CheckBoxAnswerBanks.UseVisualStyleBackColor = True
        '
        'CheckBoxAlphabet
        '
        Me.CheckBoxAlphabet.AutoSize = True
        Me.CheckBoxAlphabet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxAlphabet.Location = New System.Drawing.Point(301, 231)
        Me.CheckBoxAlphabet.Name = "CheckBoxAlphabet"
        Me.CheckBoxAlphabet.Size = New System.Drawing.Size(68, 17)
        Me.CheckBoxAlphabet.TabIndex = 16
        Me.CheckBoxAlphabet.Text = "Al&phabet"
        Me.CheckBoxAlphabet.UseVisualStyleBackColor = True
        '
        'CheckBoxTitleGroups
        '
        Me.CheckBoxTitleGroups.AutoSize = True
        Me.CheckBoxTitleGroups.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxTitleGroups.Location = New System.Drawing.Point(301, 208)
        Me.CheckBoxTitleGroups.Name = "CheckBoxTitleGroups"
        Me.CheckBoxTitleGroups.Size = New System.Drawing.Size(83, 17)
        Me.CheckBoxTitleGroups.TabIndex = 15
        Me.CheckBoxTitleGroups.Text = "Title &Groups"
        Me.CheckBoxTitleGroups.UseVisualStyleBackColor = True
        '
        'CheckBoxClues
        '
        Me.CheckBoxClues.AutoSize = True
        Me.CheckBoxClues.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxClues.Location = New System.Drawing.Point(175, 231)
        Me.CheckBoxClues.Name = "CheckBoxClues"
        Me.CheckBoxClues.Size = New System.Drawing.Size(52, 17)
        Me.CheckBoxClues.TabIndex = 12
        Me.CheckBoxClues.Text = "Cl&ues"
        Me.CheckBoxClues.UseVisualStyleBackColor = True
        '
        'CheckBoxEpigraphs
        '
        Me.CheckBoxEpigraphs.AutoSize = True
        Me.CheckBoxEpigraphs.Location = New System.Drawing.Point(301, 185)
        Me.CheckBoxEpigraphs.Name = "CheckBoxEpigraphs"
        Me.CheckBoxEpigraphs.Size = New System.Drawing.Size(73, 17)
        Me.CheckBoxEpigraphs.TabIndex = 14
        Me.CheckBoxEpigraphs.Text = "&Epigraphs"
        Me.CheckBoxEpigraphs.UseVisualStyleBackColor = True
        '
        'CheckBoxTextBlocks
        '
        Me.CheckBoxTextBlocks.AutoSize = True
        Me.CheckBoxTextBlocks.Location = New System.Drawing.Point(301, 162)
        Me.CheckBoxTextBlocks.Name = "CheckBoxTextBlocks"
        Me.CheckBoxTextBlocks.Size = New System.Drawing.Size(81, 17)
        Me.CheckBoxTextBlocks.TabIndex = 13
        Me.CheckBoxTextBlocks.Text = "Te&xt blocks"
        Me.CheckBoxTextBlocks.UseVisualStyleBackColor = True
        '
        'CheckBoxTitles
        '
        Me.CheckBoxTitles.AutoSize = True
        Me.CheckBoxTitles.Location = New System.Drawing.Point(175, 208)
        Me.CheckBoxTitles.Name = "CheckBoxTitles"
        Me.CheckBoxTitles.Size = New System.Drawing.Size(51, 17)
        Me.CheckBoxTitles.TabIndex = 11
        Me.CheckBoxTitles.Text = "&Titles"
        Me.CheckBoxTitles.UseVisualStyleBackColor = True
        '
        'CheckBoxWordBanks
        '
        Me.CheckBoxWordBanks.AutoSize = True
        Me.CheckBoxWordBanks.Location = New System.Drawing.Point(175, 162)
        Me.CheckBoxWordBanks.Name = "CheckBoxWordBanks"
        Me.CheckBoxWordBanks.Size = New System.Drawing.Size(84, 17)
        Me.CheckBoxWordBanks.TabIndex = 9
        Me.CheckBoxWordBanks.Text = "&Word banks"
        Me.CheckBoxWordBanks.UseVisualStyleBackColor = True
        '
        'FormFontColorFormat
        '
        Me.AcceptButton = Me.ButtonOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(436, 313)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFontColorFormat"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Font Color"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelExBorderColor.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CheckBoxNumbering As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAll As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInstructions As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxActivities As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents ColorPickerButton1 As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelExBorderColor As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelSampleText As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelApply As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAnswerBanks As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAlphabet As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTitleGroups As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxClues As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxEpigraphs As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTextBlocks As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTitles As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxWordBanks As System.Windows.Forms.CheckBox
End Class
