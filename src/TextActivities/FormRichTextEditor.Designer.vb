Namespace TextActivities
Partial Class FormRichTextEditor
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DefaultDialogFormProvider1 As Keyoti.Thesaurus.Windows.DefaultDialogFormProvider = New Keyoti.Thesaurus.Windows.DefaultDialogFormProvider()
        Dim DefaultThesaurusControlProvider1 As Keyoti.Thesaurus.Windows.DefaultThesaurusControlProvider = New Keyoti.Thesaurus.Windows.DefaultThesaurusControlProvider()
        Me.ButtonItemOpen = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemNew = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSave = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSaveAs = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPrint = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPrintPreview = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPageSetup = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPaste = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPasteFormatted = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPasteUnformatted = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemCut = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemCopy = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSelectAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemUndo = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemRedo = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemBold = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemItalic = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemUnderline = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSubscript = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSuperscript = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemClear = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSymbols = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemCharacterMap = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSpellCheck = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemThesaurus = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemZoomIn = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemZoomOut = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer13 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer18 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer19 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainerRecent = New DevComponents.DotNetBar.ItemContainer()
        Me.RibbonBarFile = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBarPrinting = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBarEdit = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBarUndoRedo = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBarFont = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBarSymbols = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBarProofing = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBarZoom = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBarOptions = New DevComponents.DotNetBar.RibbonBar()
        Me.ContextMenuStripCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripPasteUnformatted = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItalicsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnderlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuperscriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearFormattingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.GalleryContainerRecent = New DevComponents.DotNetBar.GalleryContainer()
        Me.ComboBoxItemFonts = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ComboBoxItemFontSize = New DevComponents.DotNetBar.ComboBoxItem()
        Me.PanelRibbon = New DevComponents.DotNetBar.PanelEx()
        Me.RibbonPanelHome = New DevComponents.DotNetBar.RibbonPanel()
        Me.PanelBase = New DevComponents.DotNetBar.PanelEx()
        Me.PanelBottom = New DevComponents.DotNetBar.PanelEx()
        Me.RichTextBox1 = New ZallaLor.AYTRichTextBoxPrintControl.RichTextBoxControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CheckBoxApplyToAllActivities = New System.Windows.Forms.CheckBox()
        Me.CheckBoxApplyToAllDocuments = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.SuperTooltipLocalHelp = New DevComponents.DotNetBar.SuperTooltip()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.RapidSpellDialog1 = New Keyoti.RapidSpell.RapidSpellDialog(Me.components)
        Me.Thesaurus1 = New Keyoti.Thesaurus.Windows.Thesaurus(Me.components)
        Me.RapidSpellAsYouType1 = New Keyoti.RapidSpell.RapidSpellAsYouType(Me.components)
        Me.RapidSpellDialogCoupler1 = New Keyoti.RapidSpell.RapidSpellAYTDialogCoupler(Me.components)
        Me.PanelRibbon.SuspendLayout()
        Me.RibbonPanelHome.SuspendLayout()
        Me.PanelBase.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RapidSpellAsYouType1
        '
        Me.RapidSpellAsYouType1.CheckAsYouType = True
        Me.RapidSpellAsYouType1.TextBoxBase = Nothing
        Me.RapidSpellAsYouType1.UnderlineColor = System.Drawing.Color.Red
        '
        'RapidSpellDialog1
        '
        Me.RapidSpellDialog1.ThirdPartyTextComponentToCheck = Nothing
        Me.RapidSpellDialog1.UserDictionaryFile = ""
        '
        'Thesaurus1
        '
        Me.Thesaurus1.DialogFormProvider = DefaultDialogFormProvider1
        Me.Thesaurus1.TextBoxBase = Nothing
        Me.Thesaurus1.ThesaurusControlProvider = DefaultThesaurusControlProvider1
        '
        'PanelRibbon
        '
        Me.PanelRibbon.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelRibbon.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelRibbon.Controls.Add(Me.RibbonPanelHome)
        Me.PanelRibbon.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRibbon.Location = New System.Drawing.Point(0, 0)
        Me.PanelRibbon.Name = "PanelRibbon"
        Me.PanelRibbon.Size = New System.Drawing.Size(994, 89)
        Me.PanelRibbon.TabIndex = 0
        '
        'RibbonPanelHome
        '
        Me.RibbonPanelHome.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarOptions)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarZoom)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarProofing)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarSymbols)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarFont)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarUndoRedo)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarEdit)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarPrinting)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarFile)
        Me.RibbonPanelHome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanelHome.Location = New System.Drawing.Point(0, 0)
        Me.RibbonPanelHome.Name = "RibbonPanelHome"
        Me.RibbonPanelHome.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanelHome.Size = New System.Drawing.Size(994, 89)
        Me.RibbonPanelHome.TabIndex = 0
        '
        'RibbonBarFile
        '
        Me.RibbonBarFile.AutoOverflowEnabled = True
        Me.RibbonBarFile.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFile.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarFile.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemOpen, Me.ItemContainer19})
        Me.RibbonBarFile.Name = "RibbonBarFile"
        Me.RibbonBarFile.Size = New System.Drawing.Size(120, 83)
        Me.RibbonBarFile.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarFile.Text = "File"
        '
        'ButtonItemOpen
        '
        Me.ButtonItemOpen.Image = My.Resources.Resources.Open
        Me.ButtonItemOpen.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOpen.Name = "ButtonItemOpen"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOpen, New DevComponents.DotNetBar.SuperTooltipInfo("Open", "", "Open a text file (rtf or txt). Or click the drop down list to select from recently used text files.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOpen.Text = "Open"
        Me.ButtonItemOpen.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.GalleryContainerRecent})
        Me.ButtonItemOpen.SubItemsExpandWidth = 14
        '
        'GalleryContainerRecent
        '
        Me.GalleryContainerRecent.Name = "GalleryContainerRecent"
        Me.GalleryContainerRecent.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerRecent})
        '
        'ItemContainerRecent
        '
        Me.ItemContainerRecent.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerRecent.Name = "ItemContainerRecent"
        '
        'ItemContainer19
        '
        Me.ItemContainer19.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer19.Name = "ItemContainer19"
        Me.ItemContainer19.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemNew, Me.ButtonItemSave, Me.ButtonItemSaveAs})
        '
        'ButtonItemNew
        '
        Me.ButtonItemNew.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemNew.Image = My.Resources.Resources.New16
        Me.ButtonItemNew.Name = "ButtonItemNew"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemNew, New DevComponents.DotNetBar.SuperTooltipInfo("New", "", "Start a new text.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemNew.Text = "New"
        '
        'ButtonItemSave
        '
        Me.ButtonItemSave.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSave.Image = My.Resources.Resources.Save16
        Me.ButtonItemSave.Name = "ButtonItemSave"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSave, New DevComponents.DotNetBar.SuperTooltipInfo("Save", "", "Save the text.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSave.Text = "Save"
        '
        'ButtonItemSaveAs
        '
        Me.ButtonItemSaveAs.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSaveAs.Image = My.Resources.Resources.Save_As16
        Me.ButtonItemSaveAs.Name = "ButtonItemSaveAs"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSaveAs, New DevComponents.DotNetBar.SuperTooltipInfo("Save As", "", "Save the text under a new name.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSaveAs.Text = "Save As"
        '
        'RibbonBarPrinting
        '
        Me.RibbonBarPrinting.AutoOverflowEnabled = True
        Me.RibbonBarPrinting.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarPrinting.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarPrinting.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemPrint, Me.ItemContainer1})
        Me.RibbonBarPrinting.Name = "RibbonBarPrinting"
        Me.RibbonBarPrinting.Size = New System.Drawing.Size(110, 83)
        Me.RibbonBarPrinting.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarPrinting.Text = "Print"
        '
        'ButtonItemPrint
        '
        Me.ButtonItemPrint.Image = My.Resources.Resources.Print
        Me.ButtonItemPrint.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemPrint.Name = "ButtonItemPrint"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPrint, New DevComponents.DotNetBar.SuperTooltipInfo("Print", "", "Print the text.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPrint.Text = "Print"
        '
        'ItemContainer1
        '
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemPrintPreview, Me.ButtonItemPageSetup})
        '
        'ButtonItemPrintPreview
        '
        Me.ButtonItemPrintPreview.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemPrintPreview.Image = My.Resources.Resources.Print_View16
        Me.ButtonItemPrintPreview.Name = "ButtonItemPrintPreview"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPrintPreview, New DevComponents.DotNetBar.SuperTooltipInfo("Preview", "", "Preview the printed text.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPrintPreview.Text = "Preview"
        '
        'ButtonItemPageSetup
        '
        Me.ButtonItemPageSetup.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemPageSetup.Image = My.Resources.Resources.Print16
        Me.ButtonItemPageSetup.Name = "ButtonItemPageSetup"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPageSetup, New DevComponents.DotNetBar.SuperTooltipInfo("Page Setup", "", "Set up the printed page.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPageSetup.Text = "Page Setup"
        '
        'RibbonBarEdit
        '
        Me.RibbonBarEdit.AutoOverflowEnabled = True
        Me.RibbonBarEdit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarEdit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemPaste, Me.ItemContainer18})
        Me.RibbonBarEdit.Name = "RibbonBarEdit"
        Me.RibbonBarEdit.Size = New System.Drawing.Size(120, 83)
        Me.RibbonBarEdit.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarEdit.Text = "Edit"
        '
        'ButtonItemPaste
        '
        Me.ButtonItemPaste.Image = My.Resources.Resources.Paste
        Me.ButtonItemPaste.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemPaste.Name = "ButtonItemPaste"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPaste, New DevComponents.DotNetBar.SuperTooltipInfo("Paste", "", "Paste formatted or unformatted text.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPaste.Text = "Paste"
        Me.ButtonItemPaste.AutoExpandOnClick = True
        Me.ButtonItemPaste.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemPasteFormatted, Me.ButtonItemPasteUnformatted})
        '
        'ButtonItemPasteFormatted
        '
        Me.ButtonItemPasteFormatted.Image = My.Resources.Resources.Paste16
        Me.ButtonItemPasteFormatted.Name = "ButtonItemPasteFormatted"
        Me.ButtonItemPasteFormatted.Text = "Paste Formatted"
        '
        'ButtonItemPasteUnformatted
        '
        Me.ButtonItemPasteUnformatted.Image = My.Resources.Resources.Paste16
        Me.ButtonItemPasteUnformatted.Name = "ButtonItemPasteUnformatted"
        Me.ButtonItemPasteUnformatted.Text = "Paste Unformatted"
        '
        'ItemContainer18
        '
        Me.ItemContainer18.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer18.Name = "ItemContainer18"
        Me.ItemContainer18.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCut, Me.ButtonItemCopy, Me.ButtonItemSelectAll})
        '
        'ButtonItemCut
        '
        Me.ButtonItemCut.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCut.Image = My.Resources.Resources.Cut16
        Me.ButtonItemCut.Name = "ButtonItemCut"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCut, New DevComponents.DotNetBar.SuperTooltipInfo("Cut", "", "Cut the selection.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCut.Text = "Cut"
        '
        'ButtonItemCopy
        '
        Me.ButtonItemCopy.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCopy.Image = My.Resources.Resources.Copy16
        Me.ButtonItemCopy.Name = "ButtonItemCopy"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCopy, New DevComponents.DotNetBar.SuperTooltipInfo("Copy", "", "Copy the selection.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCopy.Text = "Copy"
        '
        'ButtonItemSelectAll
        '
        Me.ButtonItemSelectAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSelectAll.Image = My.Resources.Resources.Select_All16
        Me.ButtonItemSelectAll.Name = "ButtonItemSelectAll"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSelectAll, New DevComponents.DotNetBar.SuperTooltipInfo("Select All", "", "Select the whole text.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSelectAll.Text = "Select All"
        '
        'RibbonBarUndoRedo
        '
        Me.RibbonBarUndoRedo.AutoOverflowEnabled = True
        Me.RibbonBarUndoRedo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarUndoRedo.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarUndoRedo.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer13})
        Me.RibbonBarUndoRedo.Name = "RibbonBarUndoRedo"
        Me.RibbonBarUndoRedo.Size = New System.Drawing.Size(70, 83)
        Me.RibbonBarUndoRedo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarUndoRedo.Text = "Undo"
        '
        'ItemContainer13
        '
        Me.ItemContainer13.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer13.Name = "ItemContainer13"
        Me.ItemContainer13.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemUndo, Me.ButtonItemRedo})
        '
        'ButtonItemUndo
        '
        Me.ButtonItemUndo.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemUndo.Image = My.Resources.Resources.Undo16
        Me.ButtonItemUndo.Name = "ButtonItemUndo"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemUndo, New DevComponents.DotNetBar.SuperTooltipInfo("Undo", "", "Undo the last change.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemUndo.Text = "Undo"
        '
        'ButtonItemRedo
        '
        Me.ButtonItemRedo.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemRedo.Image = My.Resources.Resources.Redo16
        Me.ButtonItemRedo.Name = "ButtonItemRedo"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemRedo, New DevComponents.DotNetBar.SuperTooltipInfo("Redo", "", "Redo the last undone change.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemRedo.Text = "Redo"
        '
        'RibbonBarFont
        '
        Me.RibbonBarFont.AutoOverflowEnabled = True
        Me.RibbonBarFont.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFont.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarFont.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer5, Me.ItemContainer7})
        Me.RibbonBarFont.Name = "RibbonBarFont"
        Me.RibbonBarFont.Size = New System.Drawing.Size(230, 83)
        Me.RibbonBarFont.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarFont.Text = "Font"
        '
        'ItemContainer5
        '
        Me.ItemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ComboBoxItemFonts, Me.ComboBoxItemFontSize})
        '
        'ComboBoxItemFonts
        '
        Me.ComboBoxItemFonts.DropDownHeight = 200
        Me.ComboBoxItemFonts.Name = "ComboBoxItemFonts"
        '
        'ComboBoxItemFontSize
        '
        Me.ComboBoxItemFontSize.Name = "ComboBoxItemFontSize"
        '
        'ItemContainer7
        '
        Me.ItemContainer7.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Horizontal
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemBold, Me.ButtonItemItalic, Me.ButtonItemUnderline, Me.ButtonItemSubscript, Me.ButtonItemSuperscript, Me.ButtonItemClear})
        '
        'ButtonItemBold
        '
        Me.ButtonItemBold.Name = "ButtonItemBold"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemBold, New DevComponents.DotNetBar.SuperTooltipInfo("B", "", "Bold", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemBold.Text = "B"
        '
        'ButtonItemItalic
        '
        Me.ButtonItemItalic.Name = "ButtonItemItalic"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemItalic, New DevComponents.DotNetBar.SuperTooltipInfo("I", "", "Italic", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemItalic.Text = "I"
        '
        'ButtonItemUnderline
        '
        Me.ButtonItemUnderline.Name = "ButtonItemUnderline"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemUnderline, New DevComponents.DotNetBar.SuperTooltipInfo("U", "", "Underline", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemUnderline.Text = "U"
        '
        'ButtonItemSubscript
        '
        Me.ButtonItemSubscript.Name = "ButtonItemSubscript"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSubscript, New DevComponents.DotNetBar.SuperTooltipInfo("Sub", "", "Subscript", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSubscript.Text = "Sub"
        '
        'ButtonItemSuperscript
        '
        Me.ButtonItemSuperscript.Name = "ButtonItemSuperscript"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSuperscript, New DevComponents.DotNetBar.SuperTooltipInfo("Sup", "", "Superscript", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSuperscript.Text = "Sup"
        '
        'ButtonItemClear
        '
        Me.ButtonItemClear.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemClear.Image = My.Resources.Resources.Clear16
        Me.ButtonItemClear.Name = "ButtonItemClear"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemClear, New DevComponents.DotNetBar.SuperTooltipInfo("Clear", "", "Clear the formatting of the selection.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemClear.Text = "Clear"
        '
        'RibbonBarSymbols
        '
        Me.RibbonBarSymbols.AutoOverflowEnabled = True
        Me.RibbonBarSymbols.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSymbols.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarSymbols.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer3})
        Me.RibbonBarSymbols.Name = "RibbonBarSymbols"
        Me.RibbonBarSymbols.Size = New System.Drawing.Size(110, 83)
        Me.RibbonBarSymbols.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarSymbols.Text = "Symbols"
        '
        'ItemContainer3
        '
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSymbols, Me.ButtonItemCharacterMap})
        '
        'ButtonItemSymbols
        '
        Me.ButtonItemSymbols.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemSymbols.Image = My.Resources.Resources.Symbol_Insert16
        Me.ButtonItemSymbols.Name = "ButtonItemSymbols"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSymbols, New DevComponents.DotNetBar.SuperTooltipInfo("Symbols", "", "Insert a symbol at the cursor.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSymbols.Text = "Symbols"
        '
        'ButtonItemCharacterMap
        '
        Me.ButtonItemCharacterMap.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCharacterMap.Image = My.Resources.Resources.charactermap
        Me.ButtonItemCharacterMap.Name = "ButtonItemCharacterMap"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCharacterMap, New DevComponents.DotNetBar.SuperTooltipInfo("Character Map", "", "Choose any character of the current font and insert it.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCharacterMap.Text = "Character Map"
        '
        'RibbonBarProofing
        '
        Me.RibbonBarProofing.AutoOverflowEnabled = True
        Me.RibbonBarProofing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarProofing.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarProofing.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemSpellCheck, Me.ButtonItemThesaurus})
        Me.RibbonBarProofing.Name = "RibbonBarProofing"
        Me.RibbonBarProofing.Size = New System.Drawing.Size(120, 83)
        Me.RibbonBarProofing.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarProofing.Text = "Proofing"
        '
        'ButtonItemSpellCheck
        '
        Me.ButtonItemSpellCheck.Image = My.Resources.Resources.Spell_Check
        Me.ButtonItemSpellCheck.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemSpellCheck.Name = "ButtonItemSpellCheck"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSpellCheck, New DevComponents.DotNetBar.SuperTooltipInfo("Spelling", "", "Check the spelling of the text.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSpellCheck.Text = "Spelling"
        '
        'ButtonItemThesaurus
        '
        Me.ButtonItemThesaurus.Image = My.Resources.Resources.Thesaurus
        Me.ButtonItemThesaurus.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemThesaurus.Name = "ButtonItemThesaurus"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemThesaurus, New DevComponents.DotNetBar.SuperTooltipInfo("Thesaurus", "", "Look up synonyms of the selected word.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemThesaurus.Text = "Thesaurus"
        '
        'RibbonBarZoom
        '
        Me.RibbonBarZoom.AutoOverflowEnabled = True
        Me.RibbonBarZoom.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarZoom.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarZoom.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2})
        Me.RibbonBarZoom.Name = "RibbonBarZoom"
        Me.RibbonBarZoom.Size = New System.Drawing.Size(80, 83)
        Me.RibbonBarZoom.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarZoom.Text = "Zoom"
        '
        'ItemContainer2
        '
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemZoomIn, Me.ButtonItemZoomOut})
        '
        'ButtonItemZoomIn
        '
        Me.ButtonItemZoomIn.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemZoomIn.Image = My.Resources.Resources.ImageIncrease
        Me.ButtonItemZoomIn.Name = "ButtonItemZoomIn"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemZoomIn, New DevComponents.DotNetBar.SuperTooltipInfo("Zoom In", "", "Enlarge the text on the screen.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemZoomIn.Text = "Zoom In"
        '
        'ButtonItemZoomOut
        '
        Me.ButtonItemZoomOut.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemZoomOut.Image = My.Resources.Resources.ImageDecrease
        Me.ButtonItemZoomOut.Name = "ButtonItemZoomOut"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemZoomOut, New DevComponents.DotNetBar.SuperTooltipInfo("Zoom Out", "", "Reduce the text on the screen.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemZoomOut.Text = "Zoom Out"
        '
        'RibbonBarOptions
        '
        Me.RibbonBarOptions.AutoOverflowEnabled = True
        Me.RibbonBarOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarOptions.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemOptions})
        Me.RibbonBarOptions.Name = "RibbonBarOptions"
        Me.RibbonBarOptions.Size = New System.Drawing.Size(70, 83)
        Me.RibbonBarOptions.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarOptions.Text = "Options"
        '
        'ButtonItemOptions
        '
        Me.ButtonItemOptions.Image = My.Resources.Resources.Options
        Me.ButtonItemOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOptions.Name = "ButtonItemOptions"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOptions, New DevComponents.DotNetBar.SuperTooltipInfo("Options", "", "Text editor options.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOptions.Text = "Options"
        '
        'PanelBase
        '
        Me.PanelBase.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBase.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelBase.Controls.Add(Me.RichTextBox1)
        Me.PanelBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBase.Location = New System.Drawing.Point(0, 89)
        Me.PanelBase.Name = "PanelBase"
        Me.PanelBase.Padding = New System.Windows.Forms.Padding(6)
        Me.PanelBase.Size = New System.Drawing.Size(994, 430)
        Me.PanelBase.TabIndex = 1
        '
        'RichTextBox1
        '
        Me.RichTextBox1.AcceptsTab = True
        Me.RichTextBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.HideSelection = False
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStripCut, Me.ContextMenuStripCopy, Me.ContextMenuStripPaste, Me.ContextMenuStripPasteUnformatted, Me.ToolStripSeparator5, Me.FormatToolStripMenuItem, Me.ToolStripSeparator1, Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'ContextMenuStripCut
        '
        Me.ContextMenuStripCut.Name = "ContextMenuStripCut"
        Me.ContextMenuStripCut.Text = "Cut"
        '
        'ContextMenuStripCopy
        '
        Me.ContextMenuStripCopy.Name = "ContextMenuStripCopy"
        Me.ContextMenuStripCopy.Text = "Copy"
        '
        'ContextMenuStripPaste
        '
        Me.ContextMenuStripPaste.Name = "ContextMenuStripPaste"
        Me.ContextMenuStripPaste.Text = "Paste"
        '
        'ContextMenuStripPasteUnformatted
        '
        Me.ContextMenuStripPasteUnformatted.Name = "ContextMenuStripPasteUnformatted"
        Me.ContextMenuStripPasteUnformatted.Text = "Paste Unformatted"
        '
        'FormatToolStripMenuItem
        '
        Me.FormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BoldToolStripMenuItem, Me.ItalicsToolStripMenuItem, Me.UnderlineToolStripMenuItem, Me.SubToolStripMenuItem, Me.SuperscriptToolStripMenuItem, Me.ClearFormattingToolStripMenuItem})
        Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
        Me.FormatToolStripMenuItem.Text = "Format"
        '
        'BoldToolStripMenuItem
        '
        Me.BoldToolStripMenuItem.Name = "BoldToolStripMenuItem"
        Me.BoldToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.BoldToolStripMenuItem.Text = "Bold"
        '
        'ItalicsToolStripMenuItem
        '
        Me.ItalicsToolStripMenuItem.Name = "ItalicsToolStripMenuItem"
        Me.ItalicsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ItalicsToolStripMenuItem.Text = "Italics"
        '
        'UnderlineToolStripMenuItem
        '
        Me.UnderlineToolStripMenuItem.Name = "UnderlineToolStripMenuItem"
        Me.UnderlineToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.UnderlineToolStripMenuItem.Text = "Underline"
        '
        'SubToolStripMenuItem
        '
        Me.SubToolStripMenuItem.Name = "SubToolStripMenuItem"
        Me.SubToolStripMenuItem.Text = "Subscript"
        '
        'SuperscriptToolStripMenuItem
        '
        Me.SuperscriptToolStripMenuItem.Name = "SuperscriptToolStripMenuItem"
        Me.SuperscriptToolStripMenuItem.Text = "Superscript"
        '
        'ClearFormattingToolStripMenuItem
        '
        Me.ClearFormattingToolStripMenuItem.Name = "ClearFormattingToolStripMenuItem"
        Me.ClearFormattingToolStripMenuItem.Text = "Clear Formatting"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.Text = "Redo"
        '
        'PanelBottom
        '
        Me.PanelBottom.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelBottom.Controls.Add(Me.CheckBoxApplyToAllActivities)
        Me.PanelBottom.Controls.Add(Me.PictureBox1)
        Me.PanelBottom.Controls.Add(Me.CheckBoxApplyToAllDocuments)
        Me.PanelBottom.Controls.Add(Me.PictureBox2)
        Me.PanelBottom.Controls.Add(Me.ButtonOK)
        Me.PanelBottom.Controls.Add(Me.ButtonCancel)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 519)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(994, 44)
        Me.PanelBottom.TabIndex = 2
        '
        'CheckBoxApplyToAllActivities
        '
        Me.CheckBoxApplyToAllActivities.AutoSize = True
        Me.CheckBoxApplyToAllActivities.Location = New System.Drawing.Point(12, 13)
        Me.CheckBoxApplyToAllActivities.Name = "CheckBoxApplyToAllActivities"
        Me.CheckBoxApplyToAllActivities.TabIndex = 0
        Me.CheckBoxApplyToAllActivities.Text = "Apply to all text activities in this document"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.localhelp
        Me.PictureBox1.Location = New System.Drawing.Point(290, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabStop = False
        Me.SuperTooltipLocalHelp.SetSuperTooltip(Me.PictureBox1, New DevComponents.DotNetBar.SuperTooltipInfo("Apply to All Text Activities", "", "When checked, the text is applied to every text activity in this document.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        '
        'CheckBoxApplyToAllDocuments
        '
        Me.CheckBoxApplyToAllDocuments.AutoSize = True
        Me.CheckBoxApplyToAllDocuments.Enabled = False
        Me.CheckBoxApplyToAllDocuments.Location = New System.Drawing.Point(320, 13)
        Me.CheckBoxApplyToAllDocuments.Name = "CheckBoxApplyToAllDocuments"
        Me.CheckBoxApplyToAllDocuments.TabIndex = 1
        Me.CheckBoxApplyToAllDocuments.Text = "Apply to all text activities in all documents"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.localhelp
        Me.PictureBox2.Location = New System.Drawing.Point(600, 13)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.TabStop = False
        Me.SuperTooltipLocalHelp.SetSuperTooltip(Me.PictureBox2, New DevComponents.DotNetBar.SuperTooltipInfo("Apply to All Text Activities in All Documents", "", "When checked, the text is applied to every text activity in all open documents. Only available when more than one document is open.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(826, 10)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(907, 10)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray)
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'FormRichTextEditor
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(994, 563)
        Me.Controls.Add(Me.PanelBase)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelRibbon)
        Me.HelpButton = True
        Me.MaximizeBox = True
        Me.MinimizeBox = False
        Me.Name = "FormRichTextEditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Text Editor"
        Me.PanelRibbon.ResumeLayout(False)
        Me.RibbonPanelHome.ResumeLayout(False)
        Me.PanelBase.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents RichTextBox1 As ZallaLor.AYTRichTextBoxPrintControl.RichTextBoxControl
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStripCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RapidSpellDialog1 As Keyoti.RapidSpell.RapidSpellDialog
    Friend WithEvents Thesaurus1 As Keyoti.Thesaurus.Windows.Thesaurus
    Friend WithEvents ContextMenuStripPasteUnformatted As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonItem6 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem9 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem10 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarFont As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemBold As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemItalic As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemUnderline As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSubscript As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSuperscript As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemClear As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelBase As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RibbonPanelHome As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBarOptions As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarUndoRedo As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer13 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemUndo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRedo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarProofing As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemSpellCheck As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemThesaurus As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarEdit As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemPaste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer18 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemCut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarPrinting As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemPrint As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPrintPreview As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarFile As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemOpen As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer19 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemNew As DevComponents.DotNetBar.ButtonItem
End Class
End Namespace
