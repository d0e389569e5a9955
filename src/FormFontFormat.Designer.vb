<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFontFormat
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
        Me.CheckBoxClues = New System.Windows.Forms.CheckBox
        Me.CheckBoxEpigraphs = New System.Windows.Forms.CheckBox
        Me.CheckBoxNumbering = New System.Windows.Forms.CheckBox
        Me.CheckBoxAll = New System.Windows.Forms.CheckBox
        Me.CheckBoxTextBlocks = New System.Windows.Forms.CheckBox
        Me.CheckBoxTitles = New System.Windows.Forms.CheckBox
        Me.CheckBoxWordBanks = New System.Windows.Forms.CheckBox
        Me.CheckBoxInstructions = New System.Windows.Forms.CheckBox
        Me.CheckBoxActivities = New System.Windows.Forms.CheckBox
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.LabelInfo = New System.Windows.Forms.Label
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.LabelSampleText = New DevComponents.DotNetBar.LabelX
        Me.ComboBoxExStyles = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboBoxExSizes = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboBoxExFont = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.CheckBoxAlphabet = New System.Windows.Forms.CheckBox
        Me.CheckBoxTitleGroups = New System.Windows.Forms.CheckBox
        Me.LabelApply = New System.Windows.Forms.Label
        Me.CheckBoxAnswerBanks = New System.Windows.Forms.CheckBox
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBoxClues
        '
        Me.CheckBoxClues.AutoSize = True
        Me.CheckBoxClues.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxClues.Location = New System.Drawing.Point(179, 260)
        Me.CheckBoxClues.Name = "CheckBoxClues"
        Me.CheckBoxClues.Size = New System.Drawing.Size(52, 17)
        Me.CheckBoxClues.TabIndex = 16
        Me.CheckBoxClues.Text = "Cl&ues"
        Me.CheckBoxClues.UseVisualStyleBackColor = True
        '
        'CheckBoxEpigraphs
        '
        Me.CheckBoxEpigraphs.AutoSize = True
        Me.CheckBoxEpigraphs.Location = New System.Drawing.Point(305, 214)
        Me.CheckBoxEpigraphs.Name = "CheckBoxEpigraphs"
        Me.CheckBoxEpigraphs.Size = New System.Drawing.Size(73, 17)
        Me.CheckBoxEpigraphs.TabIndex = 18
        Me.CheckBoxEpigraphs.Text = "&Epigraphs"
        Me.CheckBoxEpigraphs.UseVisualStyleBackColor = True
        '
        'CheckBoxNumbering
        '
        Me.CheckBoxNumbering.AutoSize = True
        Me.CheckBoxNumbering.Location = New System.Drawing.Point(56, 237)
        Me.CheckBoxNumbering.Name = "CheckBoxNumbering"
        Me.CheckBoxNumbering.Size = New System.Drawing.Size(77, 17)
        Me.CheckBoxNumbering.TabIndex = 11
        Me.CheckBoxNumbering.Text = "&Numbering"
        Me.CheckBoxNumbering.UseVisualStyleBackColor = True
        '
        'CheckBoxAll
        '
        Me.CheckBoxAll.AutoSize = True
        Me.CheckBoxAll.Location = New System.Drawing.Point(56, 191)
        Me.CheckBoxAll.Name = "CheckBoxAll"
        Me.CheckBoxAll.Size = New System.Drawing.Size(37, 17)
        Me.CheckBoxAll.TabIndex = 9
        Me.CheckBoxAll.Text = "&All"
        Me.CheckBoxAll.UseVisualStyleBackColor = True
        '
        'CheckBoxTextBlocks
        '
        Me.CheckBoxTextBlocks.AutoSize = True
        Me.CheckBoxTextBlocks.Location = New System.Drawing.Point(305, 191)
        Me.CheckBoxTextBlocks.Name = "CheckBoxTextBlocks"
        Me.CheckBoxTextBlocks.Size = New System.Drawing.Size(81, 17)
        Me.CheckBoxTextBlocks.TabIndex = 17
        Me.CheckBoxTextBlocks.Text = "Te&xt blocks"
        Me.CheckBoxTextBlocks.UseVisualStyleBackColor = True
        '
        'CheckBoxTitles
        '
        Me.CheckBoxTitles.AutoSize = True
        Me.CheckBoxTitles.Location = New System.Drawing.Point(179, 237)
        Me.CheckBoxTitles.Name = "CheckBoxTitles"
        Me.CheckBoxTitles.Size = New System.Drawing.Size(51, 17)
        Me.CheckBoxTitles.TabIndex = 15
        Me.CheckBoxTitles.Text = "&Titles"
        Me.CheckBoxTitles.UseVisualStyleBackColor = True
        '
        'CheckBoxWordBanks
        '
        Me.CheckBoxWordBanks.AutoSize = True
        Me.CheckBoxWordBanks.Location = New System.Drawing.Point(179, 191)
        Me.CheckBoxWordBanks.Name = "CheckBoxWordBanks"
        Me.CheckBoxWordBanks.Size = New System.Drawing.Size(84, 17)
        Me.CheckBoxWordBanks.TabIndex = 13
        Me.CheckBoxWordBanks.Text = "&Word banks"
        Me.CheckBoxWordBanks.UseVisualStyleBackColor = True
        '
        'CheckBoxInstructions
        '
        Me.CheckBoxInstructions.AutoSize = True
        Me.CheckBoxInstructions.Location = New System.Drawing.Point(56, 260)
        Me.CheckBoxInstructions.Name = "CheckBoxInstructions"
        Me.CheckBoxInstructions.Size = New System.Drawing.Size(80, 17)
        Me.CheckBoxInstructions.TabIndex = 12
        Me.CheckBoxInstructions.Text = "&Instructions"
        Me.CheckBoxInstructions.UseVisualStyleBackColor = True
        '
        'CheckBoxActivities
        '
        Me.CheckBoxActivities.AutoSize = True
        Me.CheckBoxActivities.Location = New System.Drawing.Point(56, 214)
        Me.CheckBoxActivities.Name = "CheckBoxActivities"
        Me.CheckBoxActivities.Size = New System.Drawing.Size(68, 17)
        Me.CheckBoxActivities.TabIndex = 10
        Me.CheckBoxActivities.Text = "A&ctivities"
        Me.CheckBoxActivities.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(287, 311)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 1
        Me.ButtonOk.Text = "&OK"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(368, 311)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoSize = True
        Me.LabelInfo.Location = New System.Drawing.Point(13, 11)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(294, 13)
        Me.LabelInfo.TabIndex = 0
        Me.LabelInfo.Text = "Select font to apply to selected elements in active document:"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.LabelSampleText)
        Me.PanelEx1.Location = New System.Drawing.Point(83, 93)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx1.Size = New System.Drawing.Size(343, 60)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 8
        Me.PanelEx1.Text = "PanelEx1"
        '
        'LabelSampleText
        '
        Me.LabelSampleText.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.LabelSampleText.BackgroundStyle.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.LabelSampleText.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSampleText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelSampleText.Location = New System.Drawing.Point(1, 1)
        Me.LabelSampleText.Name = "LabelSampleText"
        Me.LabelSampleText.Size = New System.Drawing.Size(341, 58)
        Me.LabelSampleText.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelSampleText.TabIndex = 0
        Me.LabelSampleText.Text = "AaBbCcXxYyZz"
        Me.LabelSampleText.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ComboBoxExStyles
        '
        Me.ComboBoxExStyles.DisplayMember = "Text"
        Me.ComboBoxExStyles.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExStyles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExStyles.FormattingEnabled = True
        Me.ComboBoxExStyles.ItemHeight = 17
        Me.ComboBoxExStyles.Location = New System.Drawing.Point(83, 64)
        Me.ComboBoxExStyles.Name = "ComboBoxExStyles"
        Me.ComboBoxExStyles.Size = New System.Drawing.Size(108, 23)
        Me.ComboBoxExStyles.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxExStyles.TabIndex = 4
        '
        'ComboBoxExSizes
        '
        Me.ComboBoxExSizes.DisplayMember = "Text"
        Me.ComboBoxExSizes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExSizes.FormattingEnabled = True
        Me.ComboBoxExSizes.ItemHeight = 17
        Me.ComboBoxExSizes.Location = New System.Drawing.Point(258, 64)
        Me.ComboBoxExSizes.MaxLength = 2
        Me.ComboBoxExSizes.Name = "ComboBoxExSizes"
        Me.ComboBoxExSizes.Size = New System.Drawing.Size(63, 23)
        Me.ComboBoxExSizes.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxExSizes.TabIndex = 6
        '
        'ComboBoxExFont
        '
        Me.ComboBoxExFont.DisplayMember = "Text"
        Me.ComboBoxExFont.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBoxExFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExFont.FormattingEnabled = True
        Me.ComboBoxExFont.IntegralHeight = False
        Me.ComboBoxExFont.ItemHeight = 17
        Me.ComboBoxExFont.Location = New System.Drawing.Point(83, 35)
        Me.ComboBoxExFont.MaxDropDownItems = 12
        Me.ComboBoxExFont.MaximumSize = New System.Drawing.Size(368, 0)
        Me.ComboBoxExFont.Name = "ComboBoxExFont"
        Me.ComboBoxExFont.Size = New System.Drawing.Size(343, 23)
        Me.ComboBoxExFont.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxExFont.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(29, 95)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Preview:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(220, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Size:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(28, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Style:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(28, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Font:"
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.CheckBoxAnswerBanks)
        Me.PanelEx2.Controls.Add(Me.CheckBoxAlphabet)
        Me.PanelEx2.Controls.Add(Me.CheckBoxTitleGroups)
        Me.PanelEx2.Controls.Add(Me.CheckBoxClues)
        Me.PanelEx2.Controls.Add(Me.LabelApply)
        Me.PanelEx2.Controls.Add(Me.CheckBoxEpigraphs)
        Me.PanelEx2.Controls.Add(Me.PanelEx1)
        Me.PanelEx2.Controls.Add(Me.CheckBoxNumbering)
        Me.PanelEx2.Controls.Add(Me.ComboBoxExStyles)
        Me.PanelEx2.Controls.Add(Me.CheckBoxAll)
        Me.PanelEx2.Controls.Add(Me.LabelInfo)
        Me.PanelEx2.Controls.Add(Me.CheckBoxTextBlocks)
        Me.PanelEx2.Controls.Add(Me.CheckBoxTitles)
        Me.PanelEx2.Controls.Add(Me.ComboBoxExSizes)
        Me.PanelEx2.Controls.Add(Me.CheckBoxWordBanks)
        Me.PanelEx2.Controls.Add(Me.Label5)
        Me.PanelEx2.Controls.Add(Me.CheckBoxInstructions)
        Me.PanelEx2.Controls.Add(Me.ComboBoxExFont)
        Me.PanelEx2.Controls.Add(Me.CheckBoxActivities)
        Me.PanelEx2.Controls.Add(Me.Label4)
        Me.PanelEx2.Controls.Add(Me.Label8)
        Me.PanelEx2.Controls.Add(Me.Label3)
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx2.Location = New System.Drawing.Point(5, 5)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(438, 292)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        '
        'CheckBoxAlphabet
        '
        Me.CheckBoxAlphabet.AutoSize = True
        Me.CheckBoxAlphabet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxAlphabet.Location = New System.Drawing.Point(305, 260)
        Me.CheckBoxAlphabet.Name = "CheckBoxAlphabet"
        Me.CheckBoxAlphabet.Size = New System.Drawing.Size(68, 17)
        Me.CheckBoxAlphabet.TabIndex = 20
        Me.CheckBoxAlphabet.Text = "Al&phabet"
        Me.CheckBoxAlphabet.UseVisualStyleBackColor = True
        '
        'CheckBoxTitleGroups
        '
        Me.CheckBoxTitleGroups.AutoSize = True
        Me.CheckBoxTitleGroups.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxTitleGroups.Location = New System.Drawing.Point(305, 237)
        Me.CheckBoxTitleGroups.Name = "CheckBoxTitleGroups"
        Me.CheckBoxTitleGroups.Size = New System.Drawing.Size(83, 17)
        Me.CheckBoxTitleGroups.TabIndex = 19
        Me.CheckBoxTitleGroups.Text = "Title &Groups"
        Me.CheckBoxTitleGroups.UseVisualStyleBackColor = True
        '
        'LabelApply
        '
        Me.LabelApply.AutoSize = True
        Me.LabelApply.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelApply.Location = New System.Drawing.Point(13, 165)
        Me.LabelApply.Name = "LabelApply"
        Me.LabelApply.Size = New System.Drawing.Size(282, 13)
        Me.LabelApply.TabIndex = 8
        Me.LabelApply.Text = "Select elements to apply selected font in active document:"
        '
        'CheckBoxAnswerBanks
        '
        Me.CheckBoxAnswerBanks.AutoSize = True
        Me.CheckBoxAnswerBanks.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxAnswerBanks.Location = New System.Drawing.Point(179, 214)
        Me.CheckBoxAnswerBanks.Name = "CheckBoxAnswerBanks"
        Me.CheckBoxAnswerBanks.Size = New System.Drawing.Size(93, 17)
        Me.CheckBoxAnswerBanks.TabIndex = 14
        Me.CheckBoxAnswerBanks.Text = "Answer &banks"
        Me.CheckBoxAnswerBanks.UseVisualStyleBackColor = True
        '
        'FormFontFormat
        '
        Me.AcceptButton = Me.ButtonOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(448, 342)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFontFormat"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Font"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckBoxTextBlocks As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTitles As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxWordBanks As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInstructions As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxActivities As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAll As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxNumbering As System.Windows.Forms.CheckBox
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents CheckBoxEpigraphs As System.Windows.Forms.CheckBox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelSampleText As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxExStyles As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxExSizes As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxExFont As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxClues As System.Windows.Forms.CheckBox
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelApply As System.Windows.Forms.Label
    Friend WithEvents CheckBoxTitleGroups As CheckBox
    Friend WithEvents CheckBoxAlphabet As CheckBox
    Friend WithEvents CheckBoxAnswerBanks As CheckBox
End Class
