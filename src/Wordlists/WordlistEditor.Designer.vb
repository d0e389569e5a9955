Namespace Wordlists
Partial Class WordlistEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WordlistEditor))
        Dim DefaultDialogFormProvider1 As Keyoti.Thesaurus.Windows.DefaultDialogFormProvider = New Keyoti.Thesaurus.Windows.DefaultDialogFormProvider
        Dim DefaultThesaurusControlProvider1 As Keyoti.Thesaurus.Windows.DefaultThesaurusControlProvider = New Keyoti.Thesaurus.Windows.DefaultThesaurusControlProvider
        Me.PanelGrid = New DevComponents.DotNetBar.PanelEx
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ColumnIndex = New DevComponents.DotNetBar.Controls.DataGridViewLabelXColumn
        Me.ColumnActive = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ColumnWord = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnLevel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnClassification = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnClue1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnClue2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnClue3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IsFiltered = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.PanelBottom = New DevComponents.DotNetBar.PanelEx
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.CheckBoxApplyToAllDocuments = New System.Windows.Forms.CheckBox
        Me.CheckBoxApplyToAllActivities = New System.Windows.Forms.CheckBox
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.RibbonPanelHome = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBarHelp = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItemOptions = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarPrinting = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemPrint = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemPrintPreview = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarData = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItemImportList = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemExportList = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemTextDistiller = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemSearch = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarUndoRedo = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemUndo = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemRedo = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarSymbols = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemSymbols = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemCharacterMap = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarProofing = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItemSpellCheck = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemThesaurus = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemDictionary = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarGrid = New DevComponents.DotNetBar.RibbonBar
        Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemInsertRow = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemDeleteRow = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemFillDown = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarActivate = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItemFilter = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer11 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemActivateAll = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemDeactivateAll = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarEdit = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItemPaste = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemCut = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemCopy = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBarFile = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItemOpen = New DevComponents.DotNetBar.ButtonItem
        Me.GalleryContainerRecent = New DevComponents.DotNetBar.GalleryContainer
        Me.ItemContainerRecent = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemOpenAppend = New DevComponents.DotNetBar.ButtonItem
        Me.GalleryContainerRecentAppend = New DevComponents.DotNetBar.GalleryContainer
        Me.ItemContainerRecentAppend = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItemNew = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemSave = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItemSaveAs = New DevComponents.DotNetBar.ButtonItem
        Me.Thesaurus1 = New Keyoti.Thesaurus.Windows.Thesaurus(Me.components)
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.RapidSpellDialog1 = New Keyoti.RapidSpell.RapidSpellDialog(Me.components)
        Me.RapidSpellDialogCoupler1 = New Keyoti.RapidSpell.RapidSpellAYTDialogCoupler
        Me.RapidSpellAsYouType1 = New Keyoti.RapidSpell.RapidSpellAsYouType(Me.components)
        Me.PanelRibbon = New DevComponents.DotNetBar.PanelEx
        Me.SuperTooltipLocalHelp = New DevComponents.DotNetBar.SuperTooltip
        Me.PanelGrid.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottom.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonPanelHome.SuspendLayout()
        Me.PanelRibbon.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelGrid
        '
        Me.PanelGrid.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelGrid.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelGrid.Controls.Add(Me.DataGridView1)
        Me.PanelGrid.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 86)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Size = New System.Drawing.Size(1227, 333)
        Me.PanelGrid.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelGrid.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.PanelGrid.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelGrid.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelGrid.Style.GradientAngle = 90
        Me.PanelGrid.TabIndex = 1
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnIndex, Me.ColumnActive, Me.ColumnWord, Me.ColumnLevel, Me.ColumnClassification, Me.ColumnClue1, Me.ColumnClue2, Me.ColumnClue3, Me.IsFiltered})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(2)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.GridColor = System.Drawing.Color.Silver
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowTemplate.Height = 28
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(1227, 333)
        Me.DataGridView1.TabIndex = 0
        '
        'ColumnIndex
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColumnIndex.DefaultCellStyle = DataGridViewCellStyle4
        Me.ColumnIndex.HeaderText = "Index"
        Me.ColumnIndex.MinimumWidth = 50
        Me.ColumnIndex.Name = "ColumnIndex"
        Me.ColumnIndex.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnIndex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnIndex.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.ColumnIndex.Width = 50
        '
        'ColumnActive
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle5.NullValue = False
        Me.ColumnActive.DefaultCellStyle = DataGridViewCellStyle5
        Me.ColumnActive.HeaderText = "Active"
        Me.ColumnActive.MinimumWidth = 60
        Me.ColumnActive.Name = "ColumnActive"
        Me.ColumnActive.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnActive.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnActive.Width = 60
        '
        'ColumnWord
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnWord.DefaultCellStyle = DataGridViewCellStyle6
        Me.ColumnWord.HeaderText = "Word"
        Me.ColumnWord.MaxInputLength = 100
        Me.ColumnWord.MinimumWidth = 100
        Me.ColumnWord.Name = "ColumnWord"
        Me.ColumnWord.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnWord.Width = 140
        '
        'ColumnLevel
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnLevel.DefaultCellStyle = DataGridViewCellStyle7
        Me.ColumnLevel.HeaderText = "Level"
        Me.ColumnLevel.MaxInputLength = 500
        Me.ColumnLevel.MinimumWidth = 60
        Me.ColumnLevel.Name = "ColumnLevel"
        Me.ColumnLevel.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnLevel.Width = 60
        '
        'ColumnClassification
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnClassification.DefaultCellStyle = DataGridViewCellStyle8
        Me.ColumnClassification.HeaderText = "Classification"
        Me.ColumnClassification.MaxInputLength = 500
        Me.ColumnClassification.MinimumWidth = 100
        Me.ColumnClassification.Name = "ColumnClassification"
        Me.ColumnClassification.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnClassification.Width = 120
        '
        'ColumnClue1
        '
        Me.ColumnClue1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnClue1.DefaultCellStyle = DataGridViewCellStyle9
        Me.ColumnClue1.HeaderText = "Clue 1"
        Me.ColumnClue1.MaxInputLength = 1000
        Me.ColumnClue1.MinimumWidth = 100
        Me.ColumnClue1.Name = "ColumnClue1"
        Me.ColumnClue1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'ColumnClue2
        '
        Me.ColumnClue2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnClue2.DefaultCellStyle = DataGridViewCellStyle10
        Me.ColumnClue2.HeaderText = "Clue 2"
        Me.ColumnClue2.MaxInputLength = 1000
        Me.ColumnClue2.MinimumWidth = 100
        Me.ColumnClue2.Name = "ColumnClue2"
        Me.ColumnClue2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'ColumnClue3
        '
        Me.ColumnClue3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnClue3.DefaultCellStyle = DataGridViewCellStyle11
        Me.ColumnClue3.HeaderText = "Clue 3"
        Me.ColumnClue3.MaxInputLength = 1000
        Me.ColumnClue3.MinimumWidth = 100
        Me.ColumnClue3.Name = "ColumnClue3"
        Me.ColumnClue3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'IsFiltered
        '
        Me.IsFiltered.HeaderText = "IsFiltered"
        Me.IsFiltered.Name = "IsFiltered"
        Me.IsFiltered.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsFiltered.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsFiltered.Visible = False
        '
        'PanelBottom
        '
        Me.PanelBottom.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelBottom.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBottom.Controls.Add(Me.PictureBox2)
        Me.PanelBottom.Controls.Add(Me.PictureBox1)
        Me.PanelBottom.Controls.Add(Me.CheckBoxApplyToAllDocuments)
        Me.PanelBottom.Controls.Add(Me.CheckBoxApplyToAllActivities)
        Me.PanelBottom.Controls.Add(Me.ButtonCancel)
        Me.PanelBottom.Controls.Add(Me.ButtonOK)
        Me.PanelBottom.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.PanelBottom.Location = New System.Drawing.Point(0, 419)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBottom.Size = New System.Drawing.Size(1227, 55)
        Me.PanelBottom.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBottom.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelBottom.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBottom.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.PanelBottom.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.PanelBottom.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBottom.Style.GradientAngle = 90
        Me.PanelBottom.TabIndex = 0
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.localhelphot
        Me.PictureBox2.Location = New System.Drawing.Point(982, 27)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(15, 15)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SuperTooltipLocalHelp.SetSuperTooltip(Me.PictureBox2, New DevComponents.DotNetBar.SuperTooltipInfo("Apply to All Word List Activities in All Documents", "", resources.GetString("PictureBox2.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox2.TabIndex = 5
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.localhelphot
        Me.PictureBox1.Location = New System.Drawing.Point(961, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(15, 15)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SuperTooltipLocalHelp.SetSuperTooltip(Me.PictureBox1, New DevComponents.DotNetBar.SuperTooltipInfo("Apply to All Word List Activities in Document", "", "Apply to all current word list activities in the active document. This option is o" & _
                        "nly available when word list activities are active in the current document.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'CheckBoxApplyToAllDocuments
        '
        Me.CheckBoxApplyToAllDocuments.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxApplyToAllDocuments.AutoSize = True
        Me.CheckBoxApplyToAllDocuments.Enabled = False
        Me.CheckBoxApplyToAllDocuments.Location = New System.Drawing.Point(704, 26)
        Me.CheckBoxApplyToAllDocuments.Name = "CheckBoxApplyToAllDocuments"
        Me.CheckBoxApplyToAllDocuments.Size = New System.Drawing.Size(274, 19)
        Me.CheckBoxApplyToAllDocuments.TabIndex = 1
        Me.CheckBoxApplyToAllDocuments.Text = "Apply to all word list activities in all documents"
        Me.CheckBoxApplyToAllDocuments.UseVisualStyleBackColor = True
        '
        'CheckBoxApplyToAllActivities
        '
        Me.CheckBoxApplyToAllActivities.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxApplyToAllActivities.AutoSize = True
        Me.CheckBoxApplyToAllActivities.Location = New System.Drawing.Point(704, 8)
        Me.CheckBoxApplyToAllActivities.Name = "CheckBoxApplyToAllActivities"
        Me.CheckBoxApplyToAllActivities.Size = New System.Drawing.Size(254, 19)
        Me.CheckBoxApplyToAllActivities.TabIndex = 0
        Me.CheckBoxApplyToAllActivities.Text = "Apply to all word list activities in document"
        Me.CheckBoxApplyToAllActivities.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonCancel.Location = New System.Drawing.Point(1125, 15)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(87, 27)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonOK.Location = New System.Drawing.Point(1032, 15)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(87, 27)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "OK"
        '
        'RibbonPanelHome
        '
        Me.RibbonPanelHome.ColorSchemeStyle = CType(7, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarHelp)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarPrinting)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarData)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarUndoRedo)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarSymbols)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarProofing)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarGrid)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarActivate)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarEdit)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarFile)
        Me.RibbonPanelHome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanelHome.Location = New System.Drawing.Point(0, 0)
        Me.RibbonPanelHome.Name = "RibbonPanelHome"
        Me.RibbonPanelHome.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanelHome.Size = New System.Drawing.Size(1227, 86)
        Me.RibbonPanelHome.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanelHome.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanelHome.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanelHome.TabIndex = 0
        '
        'RibbonBarHelp
        '
        Me.RibbonBarHelp.AutoOverflowEnabled = True
        Me.RibbonBarHelp.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarHelp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarHelp.ContainerControlProcessDialogKey = True
        Me.RibbonBarHelp.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarHelp.DragDropSupport = True
        Me.RibbonBarHelp.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarHelp.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemOptions})
        Me.RibbonBarHelp.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarHelp.Location = New System.Drawing.Point(1122, 0)
        Me.RibbonBarHelp.Name = "RibbonBarHelp"
        Me.RibbonBarHelp.OverflowButtonImage = My.Resources.Resources.Options16
        Me.RibbonBarHelp.ResizeOrderIndex = 100
        Me.RibbonBarHelp.Size = New System.Drawing.Size(56, 83)
        Me.RibbonBarHelp.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarHelp.TabIndex = 9
        Me.RibbonBarHelp.TabStop = False
        Me.RibbonBarHelp.Text = "Options"
        Me.RibbonBarHelp.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarHelp.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarHelp.TitleVisible = False
        '
        'ButtonItemOptions
        '
        Me.ButtonItemOptions.Image = My.Resources.Resources.Options
        Me.ButtonItemOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOptions.ImageSmall = My.Resources.Resources.Options16
        Me.ButtonItemOptions.Name = "ButtonItemOptions"
        Me.ButtonItemOptions.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOptions, New DevComponents.DotNetBar.SuperTooltipInfo("Options", "<a href=""Header"">Click here </a>for more help.", "Change optional settings for this editor.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOptions.Text = "Options" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'RibbonBarPrinting
        '
        Me.RibbonBarPrinting.AutoOverflowEnabled = True
        Me.RibbonBarPrinting.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarPrinting.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarPrinting.ContainerControlProcessDialogKey = True
        Me.RibbonBarPrinting.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarPrinting.DragDropSupport = True
        Me.RibbonBarPrinting.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarPrinting.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer6})
        Me.RibbonBarPrinting.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarPrinting.Location = New System.Drawing.Point(1016, 0)
        Me.RibbonBarPrinting.Name = "RibbonBarPrinting"
        Me.RibbonBarPrinting.OverflowButtonImage = My.Resources.Resources.Print16
        Me.RibbonBarPrinting.ResizeOrderIndex = 90
        Me.RibbonBarPrinting.Size = New System.Drawing.Size(106, 83)
        Me.RibbonBarPrinting.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarPrinting.TabIndex = 8
        Me.RibbonBarPrinting.TabStop = False
        Me.RibbonBarPrinting.Text = "Printing"
        Me.RibbonBarPrinting.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarPrinting.TitleStyle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonBarPrinting.TitleStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.RibbonBarPrinting.TitleStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.RibbonBarPrinting.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarPrinting.TitleVisible = False
        '
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemPrint, Me.ButtonItemPrintPreview})
        Me.ItemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemPrint
        '
        Me.ButtonItemPrint.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemPrint.Image = My.Resources.Resources.Print16
        Me.ButtonItemPrint.ImageSmall = My.Resources.Resources.Print16
        Me.ButtonItemPrint.KeyTips = "P"
        Me.ButtonItemPrint.Name = "ButtonItemPrint"
        Me.ButtonItemPrint.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlP)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPrint, New DevComponents.DotNetBar.SuperTooltipInfo("Print (Ctrl+P)", "<a href=""Header"">Click here </a>for more help.", "Print the active word list.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPrint.Text = "Print"
        '
        'ButtonItemPrintPreview
        '
        Me.ButtonItemPrintPreview.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemPrintPreview.Image = My.Resources.Resources.Print_View16
        Me.ButtonItemPrintPreview.ImageSmall = My.Resources.Resources.Print_View16
        Me.ButtonItemPrintPreview.Name = "ButtonItemPrintPreview"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPrintPreview, New DevComponents.DotNetBar.SuperTooltipInfo("Print Preview", "<a href=""Header"">Click here </a>for more help.", "View a print preview of the active word list.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPrintPreview.Text = "Print Preview"
        '
        'RibbonBarData
        '
        Me.RibbonBarData.AutoOverflowEnabled = True
        Me.RibbonBarData.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarData.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarData.ContainerControlProcessDialogKey = True
        Me.RibbonBarData.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarData.DragDropSupport = True
        Me.RibbonBarData.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarData.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemImportList, Me.ItemContainer8})
        Me.RibbonBarData.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarData.Location = New System.Drawing.Point(872, 0)
        Me.RibbonBarData.Name = "RibbonBarData"
        Me.RibbonBarData.OverflowButtonImage = My.Resources.Resources.ImportList16
        Me.RibbonBarData.ResizeOrderIndex = 80
        Me.RibbonBarData.Size = New System.Drawing.Size(144, 83)
        Me.RibbonBarData.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarData.TabIndex = 7
        Me.RibbonBarData.TabStop = False
        Me.RibbonBarData.Text = "Import"
        Me.RibbonBarData.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarData.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarData.TitleVisible = False
        '
        'ButtonItemImportList
        '
        Me.ButtonItemImportList.Image = My.Resources.Resources.ImportList
        Me.ButtonItemImportList.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemImportList.ImageSmall = My.Resources.Resources.ImportList16
        Me.ButtonItemImportList.Name = "ButtonItemImportList"
        Me.ButtonItemImportList.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemImportList, New DevComponents.DotNetBar.SuperTooltipInfo("Import List", "<a href=""Header"">Click here </a>for more help.", "Import a word list from a delimited text file.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemImportList.Text = "Import List"
        '
        'ItemContainer8
        '
        Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemExportList, Me.ButtonItemTextDistiller, Me.ButtonItemSearch})
        Me.ItemContainer8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemExportList
        '
        Me.ButtonItemExportList.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemExportList.Image = My.Resources.Resources.ExportList16
        Me.ButtonItemExportList.Name = "ButtonItemExportList"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemExportList, New DevComponents.DotNetBar.SuperTooltipInfo("Export List", "<a href=""Header"">Click here </a>for more help.", "Export the active word list to a delimited text file.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemExportList.Text = "Export List"
        '
        'ButtonItemTextDistiller
        '
        Me.ButtonItemTextDistiller.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemTextDistiller.Image = My.Resources.Resources.MagicTextDistiller
        Me.ButtonItemTextDistiller.Name = "ButtonItemTextDistiller"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemTextDistiller, New DevComponents.DotNetBar.SuperTooltipInfo("Text Distiller", "<a href=""Header"">Click here </a>for more help.", "Obtain words from a text file.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemTextDistiller.Text = "Text Distiller"
        '
        'ButtonItemSearch
        '
        Me.ButtonItemSearch.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSearch.Image = My.Resources.Resources.Search16
        Me.ButtonItemSearch.Name = "ButtonItemSearch"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSearch, New DevComponents.DotNetBar.SuperTooltipInfo("Search", "<a href=""Header"">Click here </a>for more help.", "Search and retrieve words from word list files in a selected folder.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSearch.Text = "Search "
        '
        'RibbonBarUndoRedo
        '
        Me.RibbonBarUndoRedo.AutoOverflowEnabled = True
        Me.RibbonBarUndoRedo.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarUndoRedo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarUndoRedo.ContainerControlProcessDialogKey = True
        Me.RibbonBarUndoRedo.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarUndoRedo.DragDropSupport = True
        Me.RibbonBarUndoRedo.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarUndoRedo.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer3})
        Me.RibbonBarUndoRedo.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarUndoRedo.Location = New System.Drawing.Point(808, 0)
        Me.RibbonBarUndoRedo.Name = "RibbonBarUndoRedo"
        Me.RibbonBarUndoRedo.OverflowButtonImage = My.Resources.Resources.Undo16
        Me.RibbonBarUndoRedo.ResizeOrderIndex = 70
        Me.RibbonBarUndoRedo.Size = New System.Drawing.Size(64, 83)
        Me.RibbonBarUndoRedo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarUndoRedo.TabIndex = 6
        Me.RibbonBarUndoRedo.TabStop = False
        Me.RibbonBarUndoRedo.Text = "Undo"
        Me.RibbonBarUndoRedo.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarUndoRedo.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarUndoRedo.TitleVisible = False
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemUndo, Me.ButtonItemRedo})
        Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemUndo
        '
        Me.ButtonItemUndo.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemUndo.Enabled = False
        Me.ButtonItemUndo.Image = My.Resources.Resources.Undo16
        Me.ButtonItemUndo.Name = "ButtonItemUndo"
        Me.ButtonItemUndo.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemUndo, New DevComponents.DotNetBar.SuperTooltipInfo("Undo", "<a href=""Header"">Click here </a>for more help.", "Reverse the last change to the word list collection.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemUndo.Text = "Undo"
        '
        'ButtonItemRedo
        '
        Me.ButtonItemRedo.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemRedo.Enabled = False
        Me.ButtonItemRedo.Image = My.Resources.Resources.Redo16
        Me.ButtonItemRedo.Name = "ButtonItemRedo"
        Me.ButtonItemRedo.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemRedo, New DevComponents.DotNetBar.SuperTooltipInfo("Redo", "<a href=""Header"">Click here </a>for more help.", "Redo the last reversed change to the word list collection.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemRedo.Text = "Redo"
        '
        'RibbonBarSymbols
        '
        Me.RibbonBarSymbols.AutoOverflowEnabled = True
        Me.RibbonBarSymbols.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSymbols.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSymbols.ContainerControlProcessDialogKey = True
        Me.RibbonBarSymbols.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarSymbols.DragDropSupport = True
        Me.RibbonBarSymbols.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer5})
        Me.RibbonBarSymbols.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarSymbols.Location = New System.Drawing.Point(688, 0)
        Me.RibbonBarSymbols.Name = "RibbonBarSymbols"
        Me.RibbonBarSymbols.OverflowButtonImage = My.Resources.Resources.Symbol_Insert16
        Me.RibbonBarSymbols.ResizeOrderIndex = 60
        Me.RibbonBarSymbols.Size = New System.Drawing.Size(120, 83)
        Me.RibbonBarSymbols.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarSymbols.TabIndex = 5
        Me.RibbonBarSymbols.TabStop = False
        Me.RibbonBarSymbols.Text = "Symbols"
        Me.RibbonBarSymbols.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSymbols.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSymbols.TitleVisible = False
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSymbols, Me.ButtonItemCharacterMap})
        Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemSymbols
        '
        Me.ButtonItemSymbols.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSymbols.Enabled = False
        Me.ButtonItemSymbols.Image = My.Resources.Resources.Symbol_Insert16
        Me.ButtonItemSymbols.ImageSmall = My.Resources.Resources.Symbol_Insert16
        Me.ButtonItemSymbols.Name = "ButtonItemSymbols"
        Me.ButtonItemSymbols.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSymbols, New DevComponents.DotNetBar.SuperTooltipInfo("Quick Symbols", "", resources.GetString("ButtonItemSymbols.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSymbols.Text = "Quick Symbols"
        '
        'ButtonItemCharacterMap
        '
        Me.ButtonItemCharacterMap.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCharacterMap.Image = My.Resources.Resources.charactermap
        Me.ButtonItemCharacterMap.ImageSmall = My.Resources.Resources.charactermap
        Me.ButtonItemCharacterMap.Name = "ButtonItemCharacterMap"
        Me.ButtonItemCharacterMap.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCharacterMap, New DevComponents.DotNetBar.SuperTooltipInfo("Character Map", "", resources.GetString("ButtonItemCharacterMap.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCharacterMap.Text = "Character Map"
        '
        'RibbonBarProofing
        '
        Me.RibbonBarProofing.AutoOverflowEnabled = True
        Me.RibbonBarProofing.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarProofing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarProofing.ContainerControlProcessDialogKey = True
        Me.RibbonBarProofing.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarProofing.DragDropSupport = True
        Me.RibbonBarProofing.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarProofing.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSpellCheck, Me.ItemContainer1})
        Me.RibbonBarProofing.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarProofing.Location = New System.Drawing.Point(544, 0)
        Me.RibbonBarProofing.Name = "RibbonBarProofing"
        Me.RibbonBarProofing.OverflowButtonImage = My.Resources.Resources.Spell_Check16
        Me.RibbonBarProofing.ResizeOrderIndex = 50
        Me.RibbonBarProofing.Size = New System.Drawing.Size(144, 83)
        Me.RibbonBarProofing.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarProofing.TabIndex = 4
        Me.RibbonBarProofing.TabStop = False
        Me.RibbonBarProofing.Text = "Proofing"
        Me.RibbonBarProofing.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarProofing.TitleStyle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonBarProofing.TitleStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.RibbonBarProofing.TitleStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.RibbonBarProofing.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarProofing.TitleVisible = False
        '
        'ButtonItemSpellCheck
        '
        Me.ButtonItemSpellCheck.Image = My.Resources.Resources.Spell_Check
        Me.ButtonItemSpellCheck.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemSpellCheck.ImageSmall = My.Resources.Resources.Spell_Check16
        Me.ButtonItemSpellCheck.Name = "ButtonItemSpellCheck"
        Me.ButtonItemSpellCheck.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F7)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSpellCheck, New DevComponents.DotNetBar.SuperTooltipInfo("Spelling", "", "Check your spelling.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItemSpellCheck.Text = "Spelling" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemThesaurus, Me.ButtonItemDictionary})
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemThesaurus
        '
        Me.ButtonItemThesaurus.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemThesaurus.Image = My.Resources.Resources.Thesaurus16
        Me.ButtonItemThesaurus.Name = "ButtonItemThesaurus"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemThesaurus, New DevComponents.DotNetBar.SuperTooltipInfo("Thesuarus", "<a href=""Header"">Click here </a>for more help.", "Get suggested synonyms.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemThesaurus.Text = "Thesaurus"
        '
        'ButtonItemDictionary
        '
        Me.ButtonItemDictionary.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemDictionary.Image = My.Resources.Resources.Book_Green
        Me.ButtonItemDictionary.Name = "ButtonItemDictionary"
        Me.ButtonItemDictionary.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F5)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemDictionary, New DevComponents.DotNetBar.SuperTooltipInfo("Dictionary", "<a href=""Header"">Click here </a>for more help.", "Get suggested clues from the default dictionary.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemDictionary.Text = "Dictionary"
        '
        'RibbonBarGrid
        '
        Me.RibbonBarGrid.AutoOverflowEnabled = True
        Me.RibbonBarGrid.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarGrid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarGrid.ContainerControlProcessDialogKey = True
        Me.RibbonBarGrid.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarGrid.DragDropSupport = True
        Me.RibbonBarGrid.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarGrid.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer9})
        Me.RibbonBarGrid.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarGrid.Location = New System.Drawing.Point(432, 0)
        Me.RibbonBarGrid.Name = "RibbonBarGrid"
        Me.RibbonBarGrid.OverflowButtonImage = My.Resources.Resources.FillDown16
        Me.RibbonBarGrid.ResizeOrderIndex = 40
        Me.RibbonBarGrid.Size = New System.Drawing.Size(112, 83)
        Me.RibbonBarGrid.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarGrid.TabIndex = 3
        Me.RibbonBarGrid.TabStop = False
        Me.RibbonBarGrid.Text = "Grid"
        Me.RibbonBarGrid.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarGrid.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarGrid.TitleVisible = False
        '
        'ItemContainer9
        '
        Me.ItemContainer9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer9.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer9.Name = "ItemContainer9"
        Me.ItemContainer9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemInsertRow, Me.ButtonItemDeleteRow, Me.ButtonItemFillDown})
        Me.ItemContainer9.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemInsertRow
        '
        Me.ButtonItemInsertRow.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemInsertRow.Image = My.Resources.Resources.InsertRow16
        Me.ButtonItemInsertRow.Name = "ButtonItemInsertRow"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemInsertRow, New DevComponents.DotNetBar.SuperTooltipInfo("Insert Row", "<a href=""Header"">Click here </a>for more help.", "Insert a new row above the selected row.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemInsertRow.Text = "Insert Row"
        '
        'ButtonItemDeleteRow
        '
        Me.ButtonItemDeleteRow.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemDeleteRow.Image = My.Resources.Resources.RemoveRow16
        Me.ButtonItemDeleteRow.Name = "ButtonItemDeleteRow"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemDeleteRow, New DevComponents.DotNetBar.SuperTooltipInfo("Delete Row(s)", "<a href=""Header"">Click here </a>for more help.", "Delete the selected rows.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemDeleteRow.Text = "Delete Row(s)"
        '
        'ButtonItemFillDown
        '
        Me.ButtonItemFillDown.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemFillDown.Image = My.Resources.Resources.FillDown16b
        Me.ButtonItemFillDown.Name = "ButtonItemFillDown"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemFillDown, New DevComponents.DotNetBar.SuperTooltipInfo("Fill Down", "<a href=""Header"">Click here </a>for more help.", "Repeat the contents of the selected cell to neighboring cells below.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemFillDown.Text = "Fill Down"
        '
        'RibbonBarActivate
        '
        Me.RibbonBarActivate.AutoOverflowEnabled = True
        Me.RibbonBarActivate.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarActivate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarActivate.ContainerControlProcessDialogKey = True
        Me.RibbonBarActivate.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarActivate.DragDropSupport = True
        Me.RibbonBarActivate.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarActivate.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemFilter, Me.ItemContainer11})
        Me.RibbonBarActivate.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarActivate.Location = New System.Drawing.Point(280, 0)
        Me.RibbonBarActivate.Name = "RibbonBarActivate"
        Me.RibbonBarActivate.OverflowButtonImage = My.Resources.Resources.Filter16
        Me.RibbonBarActivate.OverflowButtonText = "Activation"
        Me.RibbonBarActivate.ResizeOrderIndex = 30
        Me.RibbonBarActivate.Size = New System.Drawing.Size(152, 83)
        Me.RibbonBarActivate.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarActivate.TabIndex = 2
        Me.RibbonBarActivate.TabStop = False
        Me.RibbonBarActivate.Text = "Activate"
        Me.RibbonBarActivate.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarActivate.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarActivate.TitleVisible = False
        '
        'ButtonItemFilter
        '
        Me.ButtonItemFilter.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemFilter.Image = My.Resources.Resources.Filter
        Me.ButtonItemFilter.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemFilter.ImageSmall = My.Resources.Resources.Filter16
        Me.ButtonItemFilter.Name = "ButtonItemFilter"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemFilter, New DevComponents.DotNetBar.SuperTooltipInfo("Filter", "<a href=""Header"">Click here </a>for more help.", "Activate words based on selected filters for Level and Classification.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemFilter.Text = "Filter"
        '
        'ItemContainer11
        '
        Me.ItemContainer11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer11.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer11.Name = "ItemContainer11"
        Me.ItemContainer11.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemActivateAll, Me.ButtonItemDeactivateAll})
        Me.ItemContainer11.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemActivateAll
        '
        Me.ButtonItemActivateAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemActivateAll.Image = My.Resources.Resources.activateall16
        Me.ButtonItemActivateAll.Name = "ButtonItemActivateAll"
        Me.ButtonItemActivateAll.RibbonWordWrap = False
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemActivateAll, New DevComponents.DotNetBar.SuperTooltipInfo("Activate All", "<a href=""Header"">Click here </a>for more help.", "Make all the word items in the current list active.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemActivateAll.Text = "Activate All"
        '
        'ButtonItemDeactivateAll
        '
        Me.ButtonItemDeactivateAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemDeactivateAll.Image = My.Resources.Resources.deactivateall16
        Me.ButtonItemDeactivateAll.Name = "ButtonItemDeactivateAll"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemDeactivateAll, New DevComponents.DotNetBar.SuperTooltipInfo("Deactivate All", "<a href=""Header"">Click here </a>for more help.", "Make all the word items in the current list inactive.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemDeactivateAll.Text = "Deactivate All"
        '
        'RibbonBarEdit
        '
        Me.RibbonBarEdit.AutoOverflowEnabled = True
        Me.RibbonBarEdit.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.ContainerControlProcessDialogKey = True
        Me.RibbonBarEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarEdit.DragDropSupport = True
        Me.RibbonBarEdit.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarEdit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemPaste, Me.ItemContainer4})
        Me.RibbonBarEdit.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarEdit.Location = New System.Drawing.Point(176, 0)
        Me.RibbonBarEdit.Name = "RibbonBarEdit"
        Me.RibbonBarEdit.OverflowButtonImage = My.Resources.Resources.Paste16
        Me.RibbonBarEdit.ResizeOrderIndex = 20
        Me.RibbonBarEdit.Size = New System.Drawing.Size(104, 83)
        Me.RibbonBarEdit.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarEdit.TabIndex = 1
        Me.RibbonBarEdit.TabStop = False
        Me.RibbonBarEdit.Text = "Edit"
        Me.RibbonBarEdit.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.TitleStyle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonBarEdit.TitleStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.RibbonBarEdit.TitleStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.RibbonBarEdit.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.TitleVisible = False
        '
        'ButtonItemPaste
        '
        Me.ButtonItemPaste.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemPaste.Enabled = False
        Me.ButtonItemPaste.Image = My.Resources.Resources.Paste
        Me.ButtonItemPaste.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemPaste.ImageSmall = My.Resources.Resources.Paste16
        Me.ButtonItemPaste.Name = "ButtonItemPaste"
        Me.ButtonItemPaste.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPaste, New DevComponents.DotNetBar.SuperTooltipInfo("Paste (Ctrl+V)", "<a href=""Header"">Click here </a>for more help.", "Add text on the clipboard to the active cell.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPaste.Text = "Paste" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCut, Me.ButtonItemCopy})
        Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemCut
        '
        Me.ButtonItemCut.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCut.Enabled = False
        Me.ButtonItemCut.Image = My.Resources.Resources.Cut16
        Me.ButtonItemCut.Name = "ButtonItemCut"
        Me.ButtonItemCut.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCut, New DevComponents.DotNetBar.SuperTooltipInfo("Cut (Ctrl+X)", "<a href=""Header"">Click here </a>for more help.", "Remove the selected text in the active cell and put it on the Clipboard so you can p" & _
                        "aste it somewhere else.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCut.Text = "Cut"
        '
        'ButtonItemCopy
        '
        Me.ButtonItemCopy.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCopy.Enabled = False
        Me.ButtonItemCopy.Image = My.Resources.Resources.Copy16
        Me.ButtonItemCopy.Name = "ButtonItemCopy"
        Me.ButtonItemCopy.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCopy, New DevComponents.DotNetBar.SuperTooltipInfo("Copy (Ctrl+C)", "<a href=""Header"">Click here </a>for more help.", "Put a copy of the selected text on the Clipboard so you can paste it somewhere els" & _
                        "e.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCopy.Text = "Copy"
        '
        'RibbonBarFile
        '
        Me.RibbonBarFile.AutoOverflowEnabled = True
        Me.RibbonBarFile.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFile.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFile.ContainerControlProcessDialogKey = True
        Me.RibbonBarFile.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarFile.DragDropSupport = True
        Me.RibbonBarFile.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarFile.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemOpen, Me.ButtonItemOpenAppend, Me.ItemContainer2})
        Me.RibbonBarFile.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarFile.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBarFile.Name = "RibbonBarFile"
        Me.RibbonBarFile.OverflowButtonImage = My.Resources.Resources.Open16
        Me.RibbonBarFile.ResizeOrderIndex = 10
        Me.RibbonBarFile.Size = New System.Drawing.Size(173, 83)
        Me.RibbonBarFile.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBarFile.TabIndex = 0
        Me.RibbonBarFile.TabStop = False
        Me.RibbonBarFile.Text = "File"
        Me.RibbonBarFile.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFile.TitleStyle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonBarFile.TitleStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.RibbonBarFile.TitleStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.RibbonBarFile.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFile.TitleVisible = False
        '
        'ButtonItemOpen
        '
        Me.ButtonItemOpen.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemOpen.Image = My.Resources.Resources.Open
        Me.ButtonItemOpen.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOpen.ImageSmall = My.Resources.Resources.Open16
        Me.ButtonItemOpen.KeyTips = "O"
        Me.ButtonItemOpen.Name = "ButtonItemOpen"
        Me.ButtonItemOpen.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlO)
        Me.ButtonItemOpen.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.GalleryContainerRecent})
        Me.ButtonItemOpen.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOpen, New DevComponents.DotNetBar.SuperTooltipInfo("Open", "<a href=""Header"">Click here </a>for more help.", "Open a windows file dialog to select an existing word list. Or click the drop down" & _
                        " list to select from recently used word lists.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOpen.Text = "&Open"
        '
        'GalleryContainerRecent
        '
        Me.GalleryContainerRecent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GalleryContainerRecent.DefaultSize = New System.Drawing.Size(170, 235)
        Me.GalleryContainerRecent.EnableGalleryPopup = False
        Me.GalleryContainerRecent.MinimumSize = New System.Drawing.Size(170, 235)
        Me.GalleryContainerRecent.Name = "GalleryContainerRecent"
        Me.GalleryContainerRecent.PopupUsesStandardScrollbars = False
        Me.GalleryContainerRecent.ScrollAnimation = False
        Me.GalleryContainerRecent.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerRecent})
        Me.GalleryContainerRecent.Text = "GalleryContainer1"
        Me.GalleryContainerRecent.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainerRecent
        '
        Me.ItemContainerRecent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerRecent.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerRecent.Name = "ItemContainerRecent"
        Me.ItemContainerRecent.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemOpenAppend
        '
        Me.ButtonItemOpenAppend.Image = My.Resources.Resources.OpenAppend32
        Me.ButtonItemOpenAppend.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOpenAppend.ImageSmall = My.Resources.Resources.OpenAppend16
        Me.ButtonItemOpenAppend.Name = "ButtonItemOpenAppend"
        Me.ButtonItemOpenAppend.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.GalleryContainerRecentAppend})
        Me.ButtonItemOpenAppend.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOpenAppend, New DevComponents.DotNetBar.SuperTooltipInfo("Append", "", "Open a windows file dialog to select and append a word list to the current word" & _
                        " list. Or click the drop down list to select from recently used word lists.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOpenAppend.Text = "Append"
        '
        'GalleryContainerRecentAppend
        '
        Me.GalleryContainerRecentAppend.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GalleryContainerRecentAppend.DefaultSize = New System.Drawing.Size(170, 235)
        Me.GalleryContainerRecentAppend.EnableGalleryPopup = False
        Me.GalleryContainerRecentAppend.MinimumSize = New System.Drawing.Size(170, 235)
        Me.GalleryContainerRecentAppend.Name = "GalleryContainerRecentAppend"
        Me.GalleryContainerRecentAppend.PopupUsesStandardScrollbars = False
        Me.GalleryContainerRecentAppend.ScrollAnimation = False
        Me.GalleryContainerRecentAppend.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerRecentAppend})
        Me.GalleryContainerRecentAppend.Text = "GalleryContainer1"
        Me.GalleryContainerRecentAppend.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainerRecentAppend
        '
        Me.ItemContainerRecentAppend.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerRecentAppend.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerRecentAppend.Name = "ItemContainerRecentAppend"
        Me.ItemContainerRecentAppend.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemNew, Me.ButtonItemSave, Me.ButtonItemSaveAs})
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemNew
        '
        Me.ButtonItemNew.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemNew.Image = My.Resources.Resources.New16
        Me.ButtonItemNew.KeyTips = "N"
        Me.ButtonItemNew.Name = "ButtonItemNew"
        Me.ButtonItemNew.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlN)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemNew, New DevComponents.DotNetBar.SuperTooltipInfo("New (Ctrl+N)", "<a href=""Header"">Click here </a>for more help.", "Create a new word list.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemNew.Text = "New"
        '
        'ButtonItemSave
        '
        Me.ButtonItemSave.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSave.Image = My.Resources.Resources.Save16
        Me.ButtonItemSave.KeyTips = "S"
        Me.ButtonItemSave.Name = "ButtonItemSave"
        Me.ButtonItemSave.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlS)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSave, New DevComponents.DotNetBar.SuperTooltipInfo("Save (Ctrl+S)", "<a href=""Header"">Click here </a>for more help.", "Save the current word list.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSave.Text = "Save"
        '
        'ButtonItemSaveAs
        '
        Me.ButtonItemSaveAs.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSaveAs.Image = My.Resources.Resources.Save_As16
        Me.ButtonItemSaveAs.KeyTips = "SA"
        Me.ButtonItemSaveAs.Name = "ButtonItemSaveAs"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSaveAs, New DevComponents.DotNetBar.SuperTooltipInfo("Save As", "<a href=""Header"">Click here </a>for more help.", "Save the active word list.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSaveAs.Text = "Save As"
        '
        'Thesaurus1
        '
        Me.Thesaurus1.DialogFormProvider = DefaultDialogFormProvider1
        Me.Thesaurus1.TextBoxBase = Nothing
        Me.Thesaurus1.TextBoxBases = Nothing
        Me.Thesaurus1.ThesaurusControlProvider = DefaultThesaurusControlProvider1
        Me.Thesaurus1.ThirdPartyTextComponent = Nothing
        Me.Thesaurus1.ThirdPartyTextComponents = Nothing
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Office2003)
        Me.SuperTooltip1.IgnoreFormActiveState = True
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SuperTooltip1.MinimumTooltipSize = New System.Drawing.Size(215, 24)
        '
        'RapidSpellDialog1
        '
        Me.RapidSpellDialog1.AllOperationScope = Keyoti.RapidSpell.OperationScope.AllTextBoxes
        Me.RapidSpellDialog1.AllowAnyCase = False
        Me.RapidSpellDialog1.AllowMixedCase = False
        Me.RapidSpellDialog1.AlwaysShowDialog = False
        Me.RapidSpellDialog1.BackColor = System.Drawing.Color.Empty
        Me.RapidSpellDialog1.CheckCompoundWords = False
        Me.RapidSpellDialog1.CheckDisabledTextBoxes = False
        Me.RapidSpellDialog1.CheckFromStartOfTextOnMultiples = True
        Me.RapidSpellDialog1.CheckReadOnlyTextBoxes = False
        Me.RapidSpellDialog1.ConsiderationRange = 500
        Me.RapidSpellDialog1.ControlBox = True
        Me.RapidSpellDialog1.DictFilePath = Nothing
        Me.RapidSpellDialog1.FindCapitalizedSuggestions = False
        Me.RapidSpellDialog1.ForeColor = System.Drawing.Color.Empty
        Me.RapidSpellDialog1.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.RapidSpellDialog1.GUILanguage = Keyoti.RapidSpell.LanguageType.ENGLISH
        Me.RapidSpellDialog1.Icon = Nothing
        Me.RapidSpellDialog1.IgnoreCapitalizedWords = False
        Me.RapidSpellDialog1.IgnoreIncorrectSentenceCapitalization = True
        Me.RapidSpellDialog1.IgnoreInEnglishLowerCaseI = False
        Me.RapidSpellDialog1.IgnoreURLsAndEmailAddresses = True
        Me.RapidSpellDialog1.IgnoreWordsWithDigits = True
        Me.RapidSpellDialog1.IgnoreXML = False
        Me.RapidSpellDialog1.IncludeUserDictionaryInSuggestions = False
        Me.RapidSpellDialog1.LanguageParser = Keyoti.RapidSpell.LanguageType.ENGLISH
        Me.RapidSpellDialog1.Location = New System.Drawing.Point(300, 200)
        Me.RapidSpellDialog1.LookIntoHyphenatedText = True
        Me.RapidSpellDialog1.MdiParent = Nothing
        Me.RapidSpellDialog1.MinimizeBox = False
        Me.RapidSpellDialog1.Modal = False
        Me.RapidSpellDialog1.ModalAutoDispose = True
        Me.RapidSpellDialog1.ModalOwner = Nothing
        Me.RapidSpellDialog1.NumberSuggestionList = False
        Me.RapidSpellDialog1.OptionsEnabled = False
        Me.RapidSpellDialog1.OptionsFileName = "RapidSpell_UserSettings.xml"
        Me.RapidSpellDialog1.OptionsStorageLocation = Keyoti.RapidSpell.Options.UserOptions.StorageType.Registry
        Me.RapidSpellDialog1.QueryTextBoxMultiline = True
        Me.RapidSpellDialog1.SeparateHyphenWords = False
        Me.RapidSpellDialog1.ShowContextSentence = True
        Me.RapidSpellDialog1.ShowFinishedBoxAtEnd = True
        Me.RapidSpellDialog1.ShowInTaskbar = False
        Me.RapidSpellDialog1.ShowOptionForCheckAsYouType = True
        Me.RapidSpellDialog1.ShowOptionsButton = True
        Me.RapidSpellDialog1.ShowUndoButton = True
        Me.RapidSpellDialog1.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Auto
        Me.RapidSpellDialog1.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.RapidSpellDialog1.SuggestionsMethod = Keyoti.RapidSpell.SuggestionsMethodType.HashingSuggestions
        Me.RapidSpellDialog1.SuggestSplitWords = True
        Me.RapidSpellDialog1.TextBoxBaseToCheck = Nothing
        Me.RapidSpellDialog1.Texts.AddButtonText = "A&dd"
        Me.RapidSpellDialog1.Texts.CancelButtonText = "Canc&el"
        Me.RapidSpellDialog1.Texts.ChangeAllButtonText = "Chan&ge All"
        Me.RapidSpellDialog1.Texts.ChangeButtonText = "&Change"
        Me.RapidSpellDialog1.Texts.CheckCompletePopUpText = "The spelling check is complete."
        Me.RapidSpellDialog1.Texts.CheckCompletePopUpTitle = "Spelling"
        Me.RapidSpellDialog1.Texts.CheckingSpellingText = "Checking Document..."
        Me.RapidSpellDialog1.Texts.DialogTitleText = "Spelling"
        Me.RapidSpellDialog1.Texts.FindingSuggestionsLabelText = "Finding Suggestions..."
        Me.RapidSpellDialog1.Texts.FindSuggestionsLabelText = "Find Suggestions?"
        Me.RapidSpellDialog1.Texts.FinishedCheckingSelectionPopUpText = "Finished checking selection, would you like to check the rest of the text?"
        Me.RapidSpellDialog1.Texts.FinishedCheckingSelectionPopUpTitle = "Finished Checking Selection"
        Me.RapidSpellDialog1.Texts.IgnoreAllButtonText = "Ignore &All"
        Me.RapidSpellDialog1.Texts.IgnoreButtonText = "&Ignore"
        Me.RapidSpellDialog1.Texts.InDictionaryLabelText = "In Dictionary:"
        Me.RapidSpellDialog1.Texts.LoadingDictionaryText = "Loading Dictionary..."
        Me.RapidSpellDialog1.Texts.NoSuggestionsText = "No Suggestions."
        Me.RapidSpellDialog1.Texts.NotInDictionaryLabelText = "Not In Dictionary:"
        Me.RapidSpellDialog1.Texts.OptionsButtonText = "Options..."
        Me.RapidSpellDialog1.Texts.OptionsFormAdvancedSettingsText = "Advanced Settings"
        Me.RapidSpellDialog1.Texts.OptionsFormAlwaysSuggestCorrectionsText = "Always suggest corrections"
        Me.RapidSpellDialog1.Texts.OptionsFormBasicSettingsText = "Basic Settings"
        Me.RapidSpellDialog1.Texts.OptionsFormCancelText = "Cancel"
        Me.RapidSpellDialog1.Texts.OptionsFormCheckAsYouTypeText = "Check spelling as you type"
        Me.RapidSpellDialog1.Texts.OptionsFormIgnoreImproperCaseText = "Ignore improper case (eg. ""australia"", ""tABle"")"
        Me.RapidSpellDialog1.Texts.OptionsFormIgnoreInternetAddressesText = "Ignore internet addresses and emails"
        Me.RapidSpellDialog1.Texts.OptionsFormIgnoreWordsInUppercaseText = "Ignore words in UPPERCASE"
        Me.RapidSpellDialog1.Texts.OptionsFormIgnoreWordsWithNumbersText = "Ignore words with numbers"
        Me.RapidSpellDialog1.Texts.OptionsFormOKText = "OK"
        Me.RapidSpellDialog1.Texts.OptionsFormRecheckTextText = "Recheck Text"
        Me.RapidSpellDialog1.Texts.OptionsFormSuggestFromMainDictionaryOnlyText = "Suggest from main dictionary only"
        Me.RapidSpellDialog1.Texts.OptionsFormTitleText = "Spelling"
        Me.RapidSpellDialog1.Texts.OptionsFormUserDictionaryEditText = "User Dictionary..."
        Me.RapidSpellDialog1.Texts.RemoveDuplicateWordText = "Remove duplicate word"
        Me.RapidSpellDialog1.Texts.ResumeButtonText = "&Resume"
        Me.RapidSpellDialog1.Texts.SuggestionsLabelText = "Suggestions:"
        Me.RapidSpellDialog1.Texts.UndoButtonText = "Undo"
        Me.RapidSpellDialog1.Texts.UserDictionaryFormAddText = "Add"
        Me.RapidSpellDialog1.Texts.UserDictionaryFormCancelText = "Cancel"
        Me.RapidSpellDialog1.Texts.UserDictionaryFormContentsText = "User Dictionary Contents"
        Me.RapidSpellDialog1.Texts.UserDictionaryFormDeleteText = "Delete"
        Me.RapidSpellDialog1.Texts.UserDictionaryFormDictionaryLabelText = "Dictionary:"
        Me.RapidSpellDialog1.Texts.UserDictionaryFormOKText = "OK"
        Me.RapidSpellDialog1.Texts.UserDictionaryFormTitleText = "User Dictionary"
        Me.RapidSpellDialog1.Texts.UserDictionaryFormWordLabelText = "Word:"
        Me.RapidSpellDialog1.ThirdPartyTextComponentToCheck = Nothing
        Me.RapidSpellDialog1.TopLevel = True
        Me.RapidSpellDialog1.TopMost = False
        Me.RapidSpellDialog1.UserDictionaryFile = Nothing
        Me.RapidSpellDialog1.V2Parser = True
        Me.RapidSpellDialog1.WarnDuplicates = True
        '
        'RapidSpellDialogCoupler1
        '
        Me.RapidSpellDialogCoupler1.RapidSpellAsYouType = Me.RapidSpellAsYouType1
        Me.RapidSpellDialogCoupler1.RapidSpellDialog = Me.RapidSpellDialog1
        '
        'RapidSpellAsYouType1
        '
        Me.RapidSpellAsYouType1.AddMenuText = "Add"
        Me.RapidSpellAsYouType1.AllowAnyCase = False
        Me.RapidSpellAsYouType1.AllowMixedCase = False
        Me.RapidSpellAsYouType1.AutoCorrectEnabled = True
        Me.RapidSpellAsYouType1.CheckAsYouType = True
        Me.RapidSpellAsYouType1.CheckCompoundWords = False
        Me.RapidSpellAsYouType1.CheckDisabledTextBoxes = False
        Me.RapidSpellAsYouType1.CheckReadOnlyTextBoxes = False
        Me.RapidSpellAsYouType1.ConsiderationRange = 500
        Me.RapidSpellAsYouType1.ContextMenuStripEnabled = True
        Me.RapidSpellAsYouType1.DictFilePath = Nothing
        Me.RapidSpellAsYouType1.FindCapitalizedSuggestions = False
        Me.RapidSpellAsYouType1.GUILanguage = Keyoti.RapidSpell.LanguageType.ENGLISH
        Me.RapidSpellAsYouType1.IgnoreAllMenuText = "Ignore All"
        Me.RapidSpellAsYouType1.IgnoreCapitalizedWords = False
        Me.RapidSpellAsYouType1.IgnoreIncorrectSentenceCapitalization = True
        Me.RapidSpellAsYouType1.IgnoreInEnglishLowerCaseI = False
        Me.RapidSpellAsYouType1.IgnoreMenuText = "Ignore"
        Me.RapidSpellAsYouType1.IgnoreURLsAndEmailAddresses = True
        Me.RapidSpellAsYouType1.IgnoreWordsWithDigits = True
        Me.RapidSpellAsYouType1.IgnoreXML = False
        Me.RapidSpellAsYouType1.IncludeUserDictionaryInSuggestions = False
        Me.RapidSpellAsYouType1.LanguageParser = Keyoti.RapidSpell.LanguageType.ENGLISH
        Me.RapidSpellAsYouType1.LookIntoHyphenatedText = True
        Me.RapidSpellAsYouType1.OptionsEnabled = False
        Me.RapidSpellAsYouType1.OptionsFileName = "RapidSpell_UserSettings.xml"
        Me.RapidSpellAsYouType1.OptionsStorageLocation = Keyoti.RapidSpell.Options.UserOptions.StorageType.IsolatedStorage
        Me.RapidSpellAsYouType1.RemoveDuplicateWordText = "Remove duplicate word"
        Me.RapidSpellAsYouType1.SeparateHyphenWords = False
        Me.RapidSpellAsYouType1.ShowAddMenuOption = True
        Me.RapidSpellAsYouType1.ShowCutCopyPasteMenuOnTextBoxBase = True
        Me.RapidSpellAsYouType1.ShowSuggestionsContextMenu = False
        Me.RapidSpellAsYouType1.ShowSuggestionsWhenTextIsSelected = False
        Me.RapidSpellAsYouType1.SuggestionsMethod = Keyoti.RapidSpell.SuggestionsMethodType.HashingSuggestions
        Me.RapidSpellAsYouType1.SuggestSplitWords = True
        Me.RapidSpellAsYouType1.TextBoxBase = Nothing
        Me.RapidSpellAsYouType1.TextComponent = Nothing
        Me.RapidSpellAsYouType1.UnderlineColor = System.Drawing.Color.Red
        Me.RapidSpellAsYouType1.UnderlineStyle = Keyoti.RapidSpell.UnderlineStyle.Squiggle
        Me.RapidSpellAsYouType1.UpdateAllTextBoxes = True
        Me.RapidSpellAsYouType1.UserDictionaryFile = Nothing
        Me.RapidSpellAsYouType1.V2Parser = True
        Me.RapidSpellAsYouType1.WarnDuplicates = True
        '
        'PanelRibbon
        '
        Me.PanelRibbon.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelRibbon.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelRibbon.Controls.Add(Me.RibbonPanelHome)
        Me.PanelRibbon.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelRibbon.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRibbon.Location = New System.Drawing.Point(0, 0)
        Me.PanelRibbon.Name = "PanelRibbon"
        Me.PanelRibbon.Size = New System.Drawing.Size(1227, 86)
        Me.PanelRibbon.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelRibbon.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.RibbonPanelBackground
        Me.PanelRibbon.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelRibbon.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelRibbon.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelRibbon.Style.GradientAngle = 90
        Me.PanelRibbon.TabIndex = 0
        '
        'SuperTooltipLocalHelp
        '
        Me.SuperTooltipLocalHelp.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon, True, False, New System.Drawing.Size(0, 0))
        Me.SuperTooltipLocalHelp.HoverDelayMultiplier = 0
        Me.SuperTooltipLocalHelp.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SuperTooltipLocalHelp.MinimumTooltipSize = New System.Drawing.Size(215, 24)
        '
        'WordlistEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1227, 474)
        Me.Controls.Add(Me.PanelGrid)
        Me.Controls.Add(Me.PanelRibbon)
        Me.Controls.Add(Me.PanelBottom)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(550, 300)
        Me.Name = "WordlistEditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Word List"
        Me.PanelGrid.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonPanelHome.ResumeLayout(False)
        Me.PanelRibbon.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
