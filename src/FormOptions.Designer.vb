Partial Class FormOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOptions))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBoxResetExerciseSets = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckBoxResetApplication = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAutoCheck = New System.Windows.Forms.CheckBox()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel4 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelAutoSpellCheckNote = New System.Windows.Forms.Label()
        Me.ComboBoxDictionaries = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.SuperTabItemSpelling = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel7 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.PanelThemePreview1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelThemePreview2 = New DevComponents.DotNetBar.PanelEx()
        Me.ComboBoxTheme = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.PanelBackgroundPic = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBoxBackgroundPreview = New System.Windows.Forms.PictureBox()
        Me.ComboBoxBackground = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SuperTabItemDisplay = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel6 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.ComboBoxNumberingScript = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.TextBoxNumberingScript = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ComboBoxScript = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxAlphabet = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.TextBoxScript = New System.Windows.Forms.TextBox()
        Me.LabelScript = New System.Windows.Forms.Label()
        Me.TextBoxAlphabet = New System.Windows.Forms.TextBox()
        Me.LabelAlphabet = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.SuperTabItemLanguage = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel3 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.ComboBoxBackupInterval = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.SuperTabItemReminder = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.SuperTabItemResets = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonDesignObjects = New System.Windows.Forms.Button()
        Me.TextBoxDesignObjects = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonTemplates = New System.Windows.Forms.Button()
        Me.TextBoxTemplates = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ButtonReplaceText = New System.Windows.Forms.Button()
        Me.ButtonReplaceSentences = New System.Windows.Forms.Button()
        Me.ButtonReplaceWordlists = New System.Windows.Forms.Button()
        Me.ButtonReplaceEpigraphs = New System.Windows.Forms.Button()
        Me.ButtonText = New System.Windows.Forms.Button()
        Me.TextBoxText = New System.Windows.Forms.TextBox()
        Me.ButtonSentences = New System.Windows.Forms.Button()
        Me.TextBoxSentences = New System.Windows.Forms.TextBox()
        Me.ButtonWordlists = New System.Windows.Forms.Button()
        Me.TextBoxWordlists = New System.Windows.Forms.TextBox()
        Me.ButtonClipart = New System.Windows.Forms.Button()
        Me.TextBoxClipart = New System.Windows.Forms.TextBox()
        Me.ButtonEpigraphs = New System.Windows.Forms.Button()
        Me.TextBoxEpigraphs = New System.Windows.Forms.TextBox()
        Me.ButtonDocuments = New System.Windows.Forms.Button()
        Me.TextBoxDocuments = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.SuperTabItemFolders = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel5 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel4.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel7.SuspendLayout()
        Me.PanelEx7.SuspendLayout()
        Me.PanelThemePreview1.SuspendLayout()
        Me.PanelBackgroundPic.SuspendLayout()
        CType(Me.PictureBoxBackgroundPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel6.SuspendLayout()
        Me.PanelEx6.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel3.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel2.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(46, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(165, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Close all documents prior to reset."
        '
        'CheckBoxResetExerciseSets
        '
        Me.CheckBoxResetExerciseSets.AutoSize = True
        Me.CheckBoxResetExerciseSets.Location = New System.Drawing.Point(20, 138)
        Me.CheckBoxResetExerciseSets.Name = "CheckBoxResetExerciseSets"
        Me.CheckBoxResetExerciseSets.Size = New System.Drawing.Size(349, 17)
        Me.CheckBoxResetExerciseSets.TabIndex = 5
        Me.CheckBoxResetExerciseSets.Text = "Reset all design element and activity options to default configuration."
        Me.CheckBoxResetExerciseSets.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(46, 94)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(196, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Application must be restarted after reset."
        '
        'CheckBoxResetApplication
        '
        Me.CheckBoxResetApplication.AutoSize = True
        Me.CheckBoxResetApplication.Location = New System.Drawing.Point(20, 70)
        Me.CheckBoxResetApplication.Name = "CheckBoxResetApplication"
        Me.CheckBoxResetApplication.Size = New System.Drawing.Size(272, 17)
        Me.CheckBoxResetApplication.TabIndex = 1
        Me.CheckBoxResetApplication.Text = "Reset all application options to default configuration."
        Me.CheckBoxResetApplication.UseVisualStyleBackColor = True
        '
        'CheckBoxAutoCheck
        '
        Me.CheckBoxAutoCheck.AutoSize = True
        Me.CheckBoxAutoCheck.Location = New System.Drawing.Point(21, 126)
        Me.CheckBoxAutoCheck.Name = "CheckBoxAutoCheck"
        Me.CheckBoxAutoCheck.Size = New System.Drawing.Size(176, 17)
        Me.CheckBoxAutoCheck.TabIndex = 2
        Me.CheckBoxAutoCheck.Text = "A&uto check spelling as you type"
        Me.CheckBoxAutoCheck.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(464, 418)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 30
        Me.ButtonOk.Text = "&OK"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(545, 418)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 31
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.SuperTabControl1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx1.Location = New System.Drawing.Point(5, 5)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx1.Size = New System.Drawing.Size(618, 398)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 2
        '
        'SuperTabControl1
        '
        Me.SuperTabControl1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.MenuBox.Visible = False
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        Me.SuperTabControl1.ControlBox.Visible = False
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel7)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel4)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel6)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel3)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel5)
        Me.SuperTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControl1.FixedTabSize = New System.Drawing.Size(100, 0)
        Me.SuperTabControl1.ForeColor = System.Drawing.Color.Black
        Me.SuperTabControl1.Location = New System.Drawing.Point(1, 1)
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = False
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.Size = New System.Drawing.Size(616, 396)
        Me.SuperTabControl1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Left
        Me.SuperTabControl1.TabHorizontalSpacing = 10
        Me.SuperTabControl1.TabIndex = 0
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabItemDisplay, Me.SuperTabItemFolders, Me.SuperTabItemResets, Me.SuperTabItemReminder, Me.SuperTabItemSpelling, Me.SuperTabItemLanguage})
        Me.SuperTabControl1.TabStop = False
        Me.SuperTabControl1.TabStyle = DevComponents.DotNetBar.eSuperTabStyle.Office2010BackstageBlue
        Me.SuperTabControl1.TabVerticalSpacing = 8
        '
        'SuperTabControlPanel4
        '
        Me.SuperTabControlPanel4.Controls.Add(Me.PanelEx5)
        Me.SuperTabControlPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel4.Location = New System.Drawing.Point(102, 0)
        Me.SuperTabControlPanel4.Name = "SuperTabControlPanel4"
        Me.SuperTabControlPanel4.Size = New System.Drawing.Size(514, 396)
        Me.SuperTabControlPanel4.TabIndex = 0
        Me.SuperTabControlPanel4.TabItem = Me.SuperTabItemSpelling
        '
        'PanelEx5
        '
        Me.PanelEx5.CanvasColor = System.Drawing.Color.Empty
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx5.Controls.Add(Me.LabelAutoSpellCheckNote)
        Me.PanelEx5.Controls.Add(Me.ComboBoxDictionaries)
        Me.PanelEx5.Controls.Add(Me.CheckBoxAutoCheck)
        Me.PanelEx5.Controls.Add(Me.Label10)
        Me.PanelEx5.Controls.Add(Me.Label13)
        Me.PanelEx5.Controls.Add(Me.PictureBox9)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx5.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Size = New System.Drawing.Size(514, 396)
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Left
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        Me.PanelEx5.TabIndex = 0
        '
        'LabelAutoSpellCheckNote
        '
        Me.LabelAutoSpellCheckNote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelAutoSpellCheckNote.Location = New System.Drawing.Point(18, 161)
        Me.LabelAutoSpellCheckNote.Name = "LabelAutoSpellCheckNote"
        Me.LabelAutoSpellCheckNote.Size = New System.Drawing.Size(421, 55)
        Me.LabelAutoSpellCheckNote.TabIndex = 6
        Me.LabelAutoSpellCheckNote.Text = "Note: Auto spell check is incompatible with IME for input of Asian language charac" & _
            "ters. Leave unchecked for IME."
        '
        'ComboBoxDictionaries
        '
        Me.ComboBoxDictionaries.DisplayMember = "Text"
        Me.ComboBoxDictionaries.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxDictionaries.FormattingEnabled = True
        Me.ComboBoxDictionaries.ItemHeight = 14
        Me.ComboBoxDictionaries.Location = New System.Drawing.Point(21, 88)
        Me.ComboBoxDictionaries.Name = "ComboBoxDictionaries"
        Me.ComboBoxDictionaries.Size = New System.Drawing.Size(241, 20)
        Me.ComboBoxDictionaries.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxDictionaries.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(17, 70)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Dictionary language:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(60, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(163, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Set options for checking spelling."
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = My.Resources.Resources.Spell_Check
        Me.PictureBox9.Location = New System.Drawing.Point(20, 15)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox9.TabIndex = 3
        Me.PictureBox9.TabStop = False
        '
        'SuperTabItemSpelling
        '
        Me.SuperTabItemSpelling.AttachedControl = Me.SuperTabControlPanel4
        Me.SuperTabItemSpelling.GlobalItem = False
        Me.SuperTabItemSpelling.Name = "SuperTabItemSpelling"
        Me.SuperTabItemSpelling.Text = "Spelling"
        '
        'SuperTabControlPanel7
        '
        Me.SuperTabControlPanel7.Controls.Add(Me.PanelEx7)
        Me.SuperTabControlPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel7.Location = New System.Drawing.Point(102, 0)
        Me.SuperTabControlPanel7.Name = "SuperTabControlPanel7"
        Me.SuperTabControlPanel7.Size = New System.Drawing.Size(514, 396)
        Me.SuperTabControlPanel7.TabIndex = 0
        Me.SuperTabControlPanel7.TabItem = Me.SuperTabItemDisplay
        '
        'PanelEx7
        '
        Me.PanelEx7.CanvasColor = System.Drawing.Color.Empty
        Me.PanelEx7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx7.Controls.Add(Me.Label22)
        Me.PanelEx7.Controls.Add(Me.PanelThemePreview1)
        Me.PanelEx7.Controls.Add(Me.ComboBoxTheme)
        Me.PanelEx7.Controls.Add(Me.Label21)
        Me.PanelEx7.Controls.Add(Me.Label20)
        Me.PanelEx7.Controls.Add(Me.PanelBackgroundPic)
        Me.PanelEx7.Controls.Add(Me.ComboBoxBackground)
        Me.PanelEx7.Controls.Add(Me.Label12)
        Me.PanelEx7.Controls.Add(Me.Label19)
        Me.PanelEx7.Controls.Add(Me.PictureBox1)
        Me.PanelEx7.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx7.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx7.Name = "PanelEx7"
        Me.PanelEx7.Size = New System.Drawing.Size(514, 396)
        Me.PanelEx7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx7.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx7.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx7.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx7.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Left
        Me.PanelEx7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx7.Style.GradientAngle = 90
        Me.PanelEx7.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(17, 188)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(51, 13)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Preview: "
        '
        'PanelThemePreview1
        '
        Me.PanelThemePreview1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelThemePreview1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelThemePreview1.Controls.Add(Me.PanelThemePreview2)
        Me.PanelThemePreview1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelThemePreview1.Location = New System.Drawing.Point(117, 188)
        Me.PanelThemePreview1.Name = "PanelThemePreview1"
        Me.PanelThemePreview1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelThemePreview1.Size = New System.Drawing.Size(386, 48)
        Me.PanelThemePreview1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelThemePreview1.Style.BackColor1.ColorSchemePart = CType(0, DevComponents.DotNetBar.eColorSchemePart)
        Me.PanelThemePreview1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelThemePreview1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelThemePreview1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelThemePreview1.Style.GradientAngle = 90
        Me.PanelThemePreview1.TabIndex = 10
        '
        'PanelThemePreview2
        '
        Me.PanelThemePreview2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelThemePreview2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelThemePreview2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelThemePreview2.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelThemePreview2.Location = New System.Drawing.Point(1, 1)
        Me.PanelThemePreview2.Name = "PanelThemePreview2"
        Me.PanelThemePreview2.Size = New System.Drawing.Size(66, 46)
        Me.PanelThemePreview2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelThemePreview2.Style.BackColor1.ColorSchemePart = CType(63, DevComponents.DotNetBar.eColorSchemePart)
        Me.PanelThemePreview2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelThemePreview2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelThemePreview2.Style.GradientAngle = 90
        Me.PanelThemePreview2.TabIndex = 0
        '
        'ComboBoxTheme
        '
        Me.ComboBoxTheme.DisplayMember = "Text"
        Me.ComboBoxTheme.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxTheme.FormattingEnabled = True
        Me.ComboBoxTheme.ItemHeight = 14
        Me.ComboBoxTheme.Location = New System.Drawing.Point(118, 162)
        Me.ComboBoxTheme.Name = "ComboBoxTheme"
        Me.ComboBoxTheme.Size = New System.Drawing.Size(159, 20)
        Me.ComboBoxTheme.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxTheme.TabIndex = 2
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(17, 165)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(46, 13)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "Theme: "
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(19, 94)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "Preview: "
        '
        'PanelBackgroundPic
        '
        Me.PanelBackgroundPic.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackgroundPic.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelBackgroundPic.Controls.Add(Me.PictureBoxBackgroundPreview)
        Me.PanelBackgroundPic.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelBackgroundPic.Location = New System.Drawing.Point(118, 94)
        Me.PanelBackgroundPic.Name = "PanelBackgroundPic"
        Me.PanelBackgroundPic.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBackgroundPic.Size = New System.Drawing.Size(386, 48)
        Me.PanelBackgroundPic.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackgroundPic.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackgroundPic.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackgroundPic.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackgroundPic.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackgroundPic.Style.GradientAngle = 90
        Me.PanelBackgroundPic.TabIndex = 6
        '
        'PictureBoxBackgroundPreview
        '
        Me.PictureBoxBackgroundPreview.BackColor = System.Drawing.Color.White
        Me.PictureBoxBackgroundPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxBackgroundPreview.Location = New System.Drawing.Point(1, 1)
        Me.PictureBoxBackgroundPreview.Name = "PictureBoxBackgroundPreview"
        Me.PictureBoxBackgroundPreview.Size = New System.Drawing.Size(384, 46)
        Me.PictureBoxBackgroundPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxBackgroundPreview.TabIndex = 5
        Me.PictureBoxBackgroundPreview.TabStop = False
        '
        'ComboBoxBackground
        '
        Me.ComboBoxBackground.DisplayMember = "Text"
        Me.ComboBoxBackground.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxBackground.FormattingEnabled = True
        Me.ComboBoxBackground.ItemHeight = 14
        Me.ComboBoxBackground.Location = New System.Drawing.Point(118, 67)
        Me.ComboBoxBackground.Name = "ComboBoxBackground"
        Me.ComboBoxBackground.Size = New System.Drawing.Size(159, 20)
        Me.ComboBoxBackground.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxBackground.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(17, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Background: "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(60, 25)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(274, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Personalize your copy of Vocabulary Worksheet Factory."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.WindowTheme
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(20, 15)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'SuperTabItemDisplay
        '
        Me.SuperTabItemDisplay.AttachedControl = Me.SuperTabControlPanel7
        Me.SuperTabItemDisplay.GlobalItem = False
        Me.SuperTabItemDisplay.Name = "SuperTabItemDisplay"
        Me.SuperTabItemDisplay.Text = "Display"
        '
        'SuperTabControlPanel6
        '
        Me.SuperTabControlPanel6.Controls.Add(Me.PanelEx6)
        Me.SuperTabControlPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel6.Location = New System.Drawing.Point(102, 0)
        Me.SuperTabControlPanel6.Name = "SuperTabControlPanel6"
        Me.SuperTabControlPanel6.Size = New System.Drawing.Size(514, 396)
        Me.SuperTabControlPanel6.TabIndex = 0
        Me.SuperTabControlPanel6.TabItem = Me.SuperTabItemLanguage
        '
        'PanelEx6
        '
        Me.PanelEx6.CanvasColor = System.Drawing.Color.Empty
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx6.Controls.Add(Me.PictureBox3)
        Me.PanelEx6.Controls.Add(Me.PictureBox2)
        Me.PanelEx6.Controls.Add(Me.PictureBox5)
        Me.PanelEx6.Controls.Add(Me.ComboBoxNumberingScript)
        Me.PanelEx6.Controls.Add(Me.TextBoxNumberingScript)
        Me.PanelEx6.Controls.Add(Me.Label23)
        Me.PanelEx6.Controls.Add(Me.ComboBoxScript)
        Me.PanelEx6.Controls.Add(Me.ComboBoxAlphabet)
        Me.PanelEx6.Controls.Add(Me.TextBoxScript)
        Me.PanelEx6.Controls.Add(Me.LabelScript)
        Me.PanelEx6.Controls.Add(Me.TextBoxAlphabet)
        Me.PanelEx6.Controls.Add(Me.LabelAlphabet)
        Me.PanelEx6.Controls.Add(Me.Label15)
        Me.PanelEx6.Controls.Add(Me.PictureBox10)
        Me.PanelEx6.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx6.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Size = New System.Drawing.Size(514, 396)
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx6.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx6.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx6.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Left
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx6.Style.GradientAngle = 90
        Me.PanelEx6.TabIndex = 0
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.localhelp
        Me.PictureBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox3.Location = New System.Drawing.Point(95, 149)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox3, New DevComponents.DotNetBar.SuperTooltipInfo("Current script", "", resources.GetString("PictureBox3.SuperTooltip"), Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox3.TabIndex = 22
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources.localhelp
        Me.PictureBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox2.Location = New System.Drawing.Point(111, 64)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox2, New DevComponents.DotNetBar.SuperTooltipInfo("Current alphabet", "", "The distinct and named letters of the alphabet.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox2.TabIndex = 21
        Me.PictureBox2.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = My.Resources.Resources.localhelp
        Me.PictureBox5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox5.Location = New System.Drawing.Point(148, 233)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox5, New DevComponents.DotNetBar.SuperTooltipInfo("Current numbering script", "", resources.GetString("PictureBox5.SuperTooltip"), Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox5.TabIndex = 20
        Me.PictureBox5.TabStop = False
        '
        'ComboBoxNumberingScript
        '
        Me.ComboBoxNumberingScript.DisplayMember = "Text"
        Me.ComboBoxNumberingScript.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxNumberingScript.FormattingEnabled = True
        Me.ComboBoxNumberingScript.ItemHeight = 14
        Me.ComboBoxNumberingScript.Location = New System.Drawing.Point(20, 255)
        Me.ComboBoxNumberingScript.Name = "ComboBoxNumberingScript"
        Me.ComboBoxNumberingScript.Size = New System.Drawing.Size(184, 20)
        Me.ComboBoxNumberingScript.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxNumberingScript.TabIndex = 8
        '
        'TextBoxNumberingScript
        '
        Me.TextBoxNumberingScript.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TextBoxNumberingScript.Location = New System.Drawing.Point(20, 281)
        Me.TextBoxNumberingScript.Name = "TextBoxNumberingScript"
        Me.TextBoxNumberingScript.Size = New System.Drawing.Size(417, 20)
        Me.TextBoxNumberingScript.TabIndex = 9
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(18, 237)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(124, 13)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = "Current numbering script:"
        '
        'ComboBoxScript
        '
        Me.ComboBoxScript.DisplayMember = "Text"
        Me.ComboBoxScript.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxScript.FormattingEnabled = True
        Me.ComboBoxScript.ItemHeight = 14
        Me.ComboBoxScript.Location = New System.Drawing.Point(20, 171)
        Me.ComboBoxScript.Name = "ComboBoxScript"
        Me.ComboBoxScript.Size = New System.Drawing.Size(184, 20)
        Me.ComboBoxScript.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxScript.TabIndex = 5
        '
        'ComboBoxAlphabet
        '
        Me.ComboBoxAlphabet.DisplayMember = "Text"
        Me.ComboBoxAlphabet.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxAlphabet.FormattingEnabled = True
        Me.ComboBoxAlphabet.ItemHeight = 14
        Me.ComboBoxAlphabet.Location = New System.Drawing.Point(20, 86)
        Me.ComboBoxAlphabet.Name = "ComboBoxAlphabet"
        Me.ComboBoxAlphabet.Size = New System.Drawing.Size(184, 20)
        Me.ComboBoxAlphabet.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxAlphabet.TabIndex = 2
        '
        'TextBoxScript
        '
        Me.TextBoxScript.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TextBoxScript.Location = New System.Drawing.Point(20, 197)
        Me.TextBoxScript.Name = "TextBoxScript"
        Me.TextBoxScript.Size = New System.Drawing.Size(417, 20)
        Me.TextBoxScript.TabIndex = 6
        '
        'LabelScript
        '
        Me.LabelScript.AutoSize = True
        Me.LabelScript.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelScript.Location = New System.Drawing.Point(17, 153)
        Me.LabelScript.Name = "LabelScript"
        Me.LabelScript.Size = New System.Drawing.Size(72, 13)
        Me.LabelScript.TabIndex = 4
        Me.LabelScript.Text = "Current script:"
        '
        'TextBoxAlphabet
        '
        Me.TextBoxAlphabet.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TextBoxAlphabet.Location = New System.Drawing.Point(20, 112)
        Me.TextBoxAlphabet.Name = "TextBoxAlphabet"
        Me.TextBoxAlphabet.Size = New System.Drawing.Size(417, 20)
        Me.TextBoxAlphabet.TabIndex = 3
        '
        'LabelAlphabet
        '
        Me.LabelAlphabet.AutoSize = True
        Me.LabelAlphabet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelAlphabet.Location = New System.Drawing.Point(17, 68)
        Me.LabelAlphabet.Name = "LabelAlphabet"
        Me.LabelAlphabet.Size = New System.Drawing.Size(88, 13)
        Me.LabelAlphabet.TabIndex = 1
        Me.LabelAlphabet.Text = "Current alphabet:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(60, 25)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(254, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Set the alphabet and script for the desired language."
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = My.Resources.Resources.Book_Open
        Me.PictureBox10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox10.Location = New System.Drawing.Point(20, 15)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox10.TabIndex = 3
        Me.PictureBox10.TabStop = False
        '
        'SuperTabItemLanguage
        '
        Me.SuperTabItemLanguage.AttachedControl = Me.SuperTabControlPanel6
        Me.SuperTabItemLanguage.GlobalItem = False
        Me.SuperTabItemLanguage.Name = "SuperTabItemLanguage"
        Me.SuperTabItemLanguage.Text = "Language"
        '
        'SuperTabControlPanel3
        '
        Me.SuperTabControlPanel3.Controls.Add(Me.PanelEx4)
        Me.SuperTabControlPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel3.Location = New System.Drawing.Point(102, 0)
        Me.SuperTabControlPanel3.Name = "SuperTabControlPanel3"
        Me.SuperTabControlPanel3.Size = New System.Drawing.Size(514, 396)
        Me.SuperTabControlPanel3.TabIndex = 3
        Me.SuperTabControlPanel3.TabItem = Me.SuperTabItemReminder
        '
        'PanelEx4
        '
        Me.PanelEx4.CanvasColor = System.Drawing.Color.Empty
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx4.Controls.Add(Me.ComboBoxBackupInterval)
        Me.PanelEx4.Controls.Add(Me.Label8)
        Me.PanelEx4.Controls.Add(Me.Label9)
        Me.PanelEx4.Controls.Add(Me.PictureBox8)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx4.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Size = New System.Drawing.Size(514, 396)
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Left
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.PanelEx4.TabIndex = 0
        '
        'ComboBoxBackupInterval
        '
        Me.ComboBoxBackupInterval.DisplayMember = "Text"
        Me.ComboBoxBackupInterval.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxBackupInterval.FormattingEnabled = True
        Me.ComboBoxBackupInterval.ItemHeight = 14
        Me.ComboBoxBackupInterval.Location = New System.Drawing.Point(21, 88)
        Me.ComboBoxBackupInterval.Name = "ComboBoxBackupInterval"
        Me.ComboBoxBackupInterval.Size = New System.Drawing.Size(113, 20)
        Me.ComboBoxBackupInterval.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxBackupInterval.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Reminder interval: "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(60, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(233, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Set the interval for the save document reminder."
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = My.Resources.Resources.Clock
        Me.PictureBox8.Location = New System.Drawing.Point(20, 15)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox8.TabIndex = 3
        Me.PictureBox8.TabStop = False
        '
        'SuperTabItemReminder
        '
        Me.SuperTabItemReminder.AttachedControl = Me.SuperTabControlPanel3
        Me.SuperTabItemReminder.GlobalItem = False
        Me.SuperTabItemReminder.Name = "SuperTabItemReminder"
        Me.SuperTabItemReminder.Text = "Reminder"
        '
        'SuperTabControlPanel2
        '
        Me.SuperTabControlPanel2.Controls.Add(Me.PanelEx3)
        Me.SuperTabControlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel2.Location = New System.Drawing.Point(102, 0)
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTabControlPanel2.Size = New System.Drawing.Size(514, 396)
        Me.SuperTabControlPanel2.TabIndex = 2
        Me.SuperTabControlPanel2.TabItem = Me.SuperTabItemResets
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.Color.Empty
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.Label3)
        Me.PanelEx3.Controls.Add(Me.Label7)
        Me.PanelEx3.Controls.Add(Me.CheckBoxResetExerciseSets)
        Me.PanelEx3.Controls.Add(Me.PictureBox7)
        Me.PanelEx3.Controls.Add(Me.Label11)
        Me.PanelEx3.Controls.Add(Me.CheckBoxResetApplication)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx3.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Size = New System.Drawing.Size(514, 396)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Left
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(60, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(124, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Reset to default settings."
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = My.Resources.Resources.Reset
        Me.PictureBox7.Location = New System.Drawing.Point(20, 15)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox7.TabIndex = 2
        Me.PictureBox7.TabStop = False
        '
        'SuperTabItemResets
        '
        Me.SuperTabItemResets.AttachedControl = Me.SuperTabControlPanel2
        Me.SuperTabItemResets.GlobalItem = False
        Me.SuperTabItemResets.Name = "SuperTabItemResets"
        Me.SuperTabItemResets.Text = "Resets"
        '
        'SuperTabControlPanel1
        '
        Me.SuperTabControlPanel1.Controls.Add(Me.PanelEx2)
        Me.SuperTabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel1.Location = New System.Drawing.Point(102, 0)
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTabControlPanel1.Size = New System.Drawing.Size(514, 396)
        Me.SuperTabControlPanel1.TabIndex = 1
        Me.SuperTabControlPanel1.TabItem = Me.SuperTabItemFolders
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.Color.Empty
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.Label2)
        Me.PanelEx2.Controls.Add(Me.ButtonDesignObjects)
        Me.PanelEx2.Controls.Add(Me.TextBoxDesignObjects)
        Me.PanelEx2.Controls.Add(Me.Label1)
        Me.PanelEx2.Controls.Add(Me.ButtonTemplates)
        Me.PanelEx2.Controls.Add(Me.TextBoxTemplates)
        Me.PanelEx2.Controls.Add(Me.Label4)
        Me.PanelEx2.Controls.Add(Me.Label6)
        Me.PanelEx2.Controls.Add(Me.Label14)
        Me.PanelEx2.Controls.Add(Me.Label16)
        Me.PanelEx2.Controls.Add(Me.Label17)
        Me.PanelEx2.Controls.Add(Me.Label18)
        Me.PanelEx2.Controls.Add(Me.ButtonReplaceText)
        Me.PanelEx2.Controls.Add(Me.ButtonReplaceSentences)
        Me.PanelEx2.Controls.Add(Me.ButtonReplaceWordlists)
        Me.PanelEx2.Controls.Add(Me.ButtonReplaceEpigraphs)
        Me.PanelEx2.Controls.Add(Me.ButtonText)
        Me.PanelEx2.Controls.Add(Me.TextBoxText)
        Me.PanelEx2.Controls.Add(Me.ButtonSentences)
        Me.PanelEx2.Controls.Add(Me.TextBoxSentences)
        Me.PanelEx2.Controls.Add(Me.ButtonWordlists)
        Me.PanelEx2.Controls.Add(Me.TextBoxWordlists)
        Me.PanelEx2.Controls.Add(Me.ButtonClipart)
        Me.PanelEx2.Controls.Add(Me.TextBoxClipart)
        Me.PanelEx2.Controls.Add(Me.ButtonEpigraphs)
        Me.PanelEx2.Controls.Add(Me.TextBoxEpigraphs)
        Me.PanelEx2.Controls.Add(Me.ButtonDocuments)
        Me.PanelEx2.Controls.Add(Me.TextBoxDocuments)
        Me.PanelEx2.Controls.Add(Me.Label5)
        Me.PanelEx2.Controls.Add(Me.PictureBox6)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx2.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(514, 396)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Left
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(18, 343)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Design Groups:"
        '
        'ButtonDesignObjects
        '
        Me.ButtonDesignObjects.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDesignObjects.Image = My.Resources.Resources.Folder_Open
        Me.ButtonDesignObjects.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonDesignObjects.Location = New System.Drawing.Point(446, 356)
        Me.ButtonDesignObjects.Name = "ButtonDesignObjects"
        Me.ButtonDesignObjects.Size = New System.Drawing.Size(26, 26)
        Me.ButtonDesignObjects.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.ButtonDesignObjects, "Select design groups folder.")
        Me.ButtonDesignObjects.UseVisualStyleBackColor = False
        '
        'TextBoxDesignObjects
        '
        Me.TextBoxDesignObjects.Location = New System.Drawing.Point(20, 359)
        Me.TextBoxDesignObjects.MaxLength = 300
        Me.TextBoxDesignObjects.Name = "TextBoxDesignObjects"
        Me.TextBoxDesignObjects.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxDesignObjects.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(18, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Templates:"
        '
        'ButtonTemplates
        '
        Me.ButtonTemplates.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonTemplates.Image = My.Resources.Resources.Folder_Open
        Me.ButtonTemplates.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonTemplates.Location = New System.Drawing.Point(446, 122)
        Me.ButtonTemplates.Name = "ButtonTemplates"
        Me.ButtonTemplates.Size = New System.Drawing.Size(26, 26)
        Me.ButtonTemplates.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.ButtonTemplates, "Select templates folder.")
        Me.ButtonTemplates.UseVisualStyleBackColor = False
        '
        'TextBoxTemplates
        '
        Me.TextBoxTemplates.Location = New System.Drawing.Point(20, 125)
        Me.TextBoxTemplates.MaxLength = 300
        Me.TextBoxTemplates.Name = "TextBoxTemplates"
        Me.TextBoxTemplates.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxTemplates.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(18, 304)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Text files:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(18, 265)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Sentences:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(18, 226)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 13)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Word lists:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(18, 187)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Clipart:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(18, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(57, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Epigraphs:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(18, 68)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 13)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Documents:"
        '
        'ButtonReplaceText
        '
        Me.ButtonReplaceText.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonReplaceText.Image = My.Resources.Resources.Refresh16
        Me.ButtonReplaceText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonReplaceText.Location = New System.Drawing.Point(477, 317)
        Me.ButtonReplaceText.Name = "ButtonReplaceText"
        Me.ButtonReplaceText.Size = New System.Drawing.Size(26, 26)
        Me.ButtonReplaceText.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.ButtonReplaceText, "Restore default text files.")
        Me.ButtonReplaceText.UseVisualStyleBackColor = False
        '
        'ButtonReplaceSentences
        '
        Me.ButtonReplaceSentences.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonReplaceSentences.Image = My.Resources.Resources.Refresh16
        Me.ButtonReplaceSentences.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonReplaceSentences.Location = New System.Drawing.Point(477, 278)
        Me.ButtonReplaceSentences.Name = "ButtonReplaceSentences"
        Me.ButtonReplaceSentences.Size = New System.Drawing.Size(26, 26)
        Me.ButtonReplaceSentences.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.ButtonReplaceSentences, "Restore default sentence collections.")
        Me.ButtonReplaceSentences.UseVisualStyleBackColor = False
        '
        'ButtonReplaceWordlists
        '
        Me.ButtonReplaceWordlists.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonReplaceWordlists.Image = My.Resources.Resources.Refresh16
        Me.ButtonReplaceWordlists.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonReplaceWordlists.Location = New System.Drawing.Point(477, 239)
        Me.ButtonReplaceWordlists.Name = "ButtonReplaceWordlists"
        Me.ButtonReplaceWordlists.Size = New System.Drawing.Size(26, 26)
        Me.ButtonReplaceWordlists.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.ButtonReplaceWordlists, "Restore default word lists.")
        Me.ButtonReplaceWordlists.UseVisualStyleBackColor = False
        '
        'ButtonReplaceEpigraphs
        '
        Me.ButtonReplaceEpigraphs.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonReplaceEpigraphs.Image = My.Resources.Resources.Refresh16
        Me.ButtonReplaceEpigraphs.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonReplaceEpigraphs.Location = New System.Drawing.Point(477, 161)
        Me.ButtonReplaceEpigraphs.Name = "ButtonReplaceEpigraphs"
        Me.ButtonReplaceEpigraphs.Size = New System.Drawing.Size(26, 26)
        Me.ButtonReplaceEpigraphs.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.ButtonReplaceEpigraphs, "Restore default epigraph collections.")
        Me.ButtonReplaceEpigraphs.UseVisualStyleBackColor = False
        '
        'ButtonText
        '
        Me.ButtonText.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonText.Image = My.Resources.Resources.Folder_Open
        Me.ButtonText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonText.Location = New System.Drawing.Point(446, 317)
        Me.ButtonText.Name = "ButtonText"
        Me.ButtonText.Size = New System.Drawing.Size(26, 26)
        Me.ButtonText.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.ButtonText, "Select text files folder.")
        Me.ButtonText.UseVisualStyleBackColor = False
        '
        'TextBoxText
        '
        Me.TextBoxText.Location = New System.Drawing.Point(20, 320)
        Me.TextBoxText.MaxLength = 300
        Me.TextBoxText.Name = "TextBoxText"
        Me.TextBoxText.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxText.TabIndex = 16
        '
        'ButtonSentences
        '
        Me.ButtonSentences.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonSentences.Image = My.Resources.Resources.Folder_Open
        Me.ButtonSentences.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonSentences.Location = New System.Drawing.Point(446, 278)
        Me.ButtonSentences.Name = "ButtonSentences"
        Me.ButtonSentences.Size = New System.Drawing.Size(26, 26)
        Me.ButtonSentences.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.ButtonSentences, "Select sentence collections folder.")
        Me.ButtonSentences.UseVisualStyleBackColor = False
        '
        'TextBoxSentences
        '
        Me.TextBoxSentences.Location = New System.Drawing.Point(20, 281)
        Me.TextBoxSentences.MaxLength = 300
        Me.TextBoxSentences.Name = "TextBoxSentences"
        Me.TextBoxSentences.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxSentences.TabIndex = 13
        '
        'ButtonWordlists
        '
        Me.ButtonWordlists.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonWordlists.Image = My.Resources.Resources.Folder_Open
        Me.ButtonWordlists.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonWordlists.Location = New System.Drawing.Point(446, 239)
        Me.ButtonWordlists.Name = "ButtonWordlists"
        Me.ButtonWordlists.Size = New System.Drawing.Size(26, 26)
        Me.ButtonWordlists.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.ButtonWordlists, "Select word lists folder.")
        Me.ButtonWordlists.UseVisualStyleBackColor = False
        '
        'TextBoxWordlists
        '
        Me.TextBoxWordlists.Location = New System.Drawing.Point(20, 242)
        Me.TextBoxWordlists.MaxLength = 300
        Me.TextBoxWordlists.Name = "TextBoxWordlists"
        Me.TextBoxWordlists.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxWordlists.TabIndex = 10
        '
        'ButtonClipart
        '
        Me.ButtonClipart.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonClipart.Image = My.Resources.Resources.Folder_Open
        Me.ButtonClipart.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonClipart.Location = New System.Drawing.Point(446, 200)
        Me.ButtonClipart.Name = "ButtonClipart"
        Me.ButtonClipart.Size = New System.Drawing.Size(26, 26)
        Me.ButtonClipart.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.ButtonClipart, "Select clipart folder.")
        Me.ButtonClipart.UseVisualStyleBackColor = False
        '
        'TextBoxClipart
        '
        Me.TextBoxClipart.Location = New System.Drawing.Point(20, 203)
        Me.TextBoxClipart.MaxLength = 300
        Me.TextBoxClipart.Name = "TextBoxClipart"
        Me.TextBoxClipart.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxClipart.TabIndex = 8
        '
        'ButtonEpigraphs
        '
        Me.ButtonEpigraphs.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonEpigraphs.Image = My.Resources.Resources.Folder_Open
        Me.ButtonEpigraphs.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonEpigraphs.Location = New System.Drawing.Point(446, 161)
        Me.ButtonEpigraphs.Name = "ButtonEpigraphs"
        Me.ButtonEpigraphs.Size = New System.Drawing.Size(26, 26)
        Me.ButtonEpigraphs.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.ButtonEpigraphs, "Select epigraph collections folder.")
        Me.ButtonEpigraphs.UseVisualStyleBackColor = False
        '
        'TextBoxEpigraphs
        '
        Me.TextBoxEpigraphs.Location = New System.Drawing.Point(20, 164)
        Me.TextBoxEpigraphs.MaxLength = 300
        Me.TextBoxEpigraphs.Name = "TextBoxEpigraphs"
        Me.TextBoxEpigraphs.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxEpigraphs.TabIndex = 5
        '
        'ButtonDocuments
        '
        Me.ButtonDocuments.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDocuments.Image = My.Resources.Resources.Folder_Open
        Me.ButtonDocuments.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonDocuments.Location = New System.Drawing.Point(446, 81)
        Me.ButtonDocuments.Name = "ButtonDocuments"
        Me.ButtonDocuments.Size = New System.Drawing.Size(26, 26)
        Me.ButtonDocuments.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ButtonDocuments, "Select documents folder.")
        Me.ButtonDocuments.UseVisualStyleBackColor = False
        '
        'TextBoxDocuments
        '
        Me.TextBoxDocuments.Location = New System.Drawing.Point(20, 84)
        Me.TextBoxDocuments.MaxLength = 300
        Me.TextBoxDocuments.Name = "TextBoxDocuments"
        Me.TextBoxDocuments.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxDocuments.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(60, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(271, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Select the default folders for documents and collections."
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = My.Resources.Resources.Folder_Edit
        Me.PictureBox6.Location = New System.Drawing.Point(20, 15)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox6.TabIndex = 1
        Me.PictureBox6.TabStop = False
        '
        'SuperTabItemFolders
        '
        Me.SuperTabItemFolders.AttachedControl = Me.SuperTabControlPanel1
        Me.SuperTabItemFolders.GlobalItem = False
        Me.SuperTabItemFolders.Name = "SuperTabItemFolders"
        Me.SuperTabItemFolders.Text = "Folders"
        '
        'SuperTabControlPanel5
        '
        Me.SuperTabControlPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel5.Location = New System.Drawing.Point(102, 0)
        Me.SuperTabControlPanel5.Name = "SuperTabControlPanel5"
        Me.SuperTabControlPanel5.Size = New System.Drawing.Size(514, 396)
        Me.SuperTabControlPanel5.TabIndex = 0
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor))
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.SuperTooltip1.MinimumTooltipSize = New System.Drawing.Size(250, 24)
        '
        'FormOptions
        '
        Me.AcceptButton = Me.ButtonOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(628, 449)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOptions"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vocabulary Worksheet Factory Options"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel4.ResumeLayout(False)
        Me.PanelEx5.ResumeLayout(False)
        Me.PanelEx5.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel7.ResumeLayout(False)
        Me.PanelEx7.ResumeLayout(False)
        Me.PanelEx7.PerformLayout()
        Me.PanelThemePreview1.ResumeLayout(False)
        Me.PanelBackgroundPic.ResumeLayout(False)
        CType(Me.PictureBoxBackgroundPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel6.ResumeLayout(False)
        Me.PanelEx6.ResumeLayout(False)
        Me.PanelEx6.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel3.ResumeLayout(False)
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx4.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel2.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
