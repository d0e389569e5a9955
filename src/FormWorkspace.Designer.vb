<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWorkspace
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
        Me.components = New System.ComponentModel.Container()
        Me.RibbonControl1 = New DevComponents.DotNetBar.RibbonControl()
        Me.RibbonPanelHome = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonTabItemHome = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonBarFile = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemNew = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemOpen = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainerRecent = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainerTemplates = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemTemplates = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSave = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSaveAs = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSaveAsTemplate = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemClose = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarEdit = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemCut = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemCopy = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPasteBefore = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPasteAfter = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemDelete = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemMoveUp = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemMoveDown = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarUndoRedo = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemUndo = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemRedo = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarPrinting = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemPrint = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonPanelInsert = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonTabItemInsert = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonBarActivities = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemWordLists = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSentences = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemText = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemMiscellaneous = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarDesign = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemTitle = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemTitleGroup = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemTextBlock = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemPicture = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemDividerLine = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemLineSpace = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAlphabet = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemEpigraph = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarGenerate = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemGenerate = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemGenerateAll = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAnswerKey = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemSaveOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonPanelDocument = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonTabItemDocument = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonBarContent = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemEditWordList = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemEditSentences = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemEditText = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemEditEpigraphs = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarPage = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemHeader = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemFooter = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemBackground = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemNumbering = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarFormat = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemFont = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemFontColor = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemAnswerLines = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemKeyColor = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonPanelTools = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonTabItemTools = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonBarToolsTab = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemThesaurus = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemUpdate = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.TabControlDocuments = New DevComponents.DotNetBar.TabControl()
        Me.BarStatus = New DevComponents.DotNetBar.Bar()
        Me.ButtonItemZoomPage = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemZoomWidth = New DevComponents.DotNetBar.ButtonItem()
        Me.SliderItemZoom = New DevComponents.DotNetBar.SliderItem()
        Me.ImageListPictureEditor = New System.Windows.Forms.ImageList(Me.components)
        Me.RibbonControl1.SuspendLayout()
        Me.RibbonPanelHome.SuspendLayout()
        Me.RibbonPanelInsert.SuspendLayout()
        Me.RibbonPanelDocument.SuspendLayout()
        Me.RibbonPanelTools.SuspendLayout()
        CType(Me.TabControlDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.CaptionVisible = False
        Me.RibbonControl1.Controls.Add(Me.RibbonPanelHome)
        Me.RibbonControl1.Controls.Add(Me.RibbonPanelInsert)
        Me.RibbonControl1.Controls.Add(Me.RibbonPanelDocument)
        Me.RibbonControl1.Controls.Add(Me.RibbonPanelTools)
        Me.RibbonControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RibbonControl1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RibbonTabItemHome, Me.RibbonTabItemInsert, Me.RibbonTabItemDocument, Me.RibbonTabItemTools})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Size = New System.Drawing.Size(1000, 120)
        Me.RibbonControl1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonControl1.TabIndex = 0
        '
        'RibbonBarFile
        '
        Me.RibbonBarFile.AutoOverflowEnabled = True
        Me.RibbonBarFile.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFile.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarFile.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemNew, Me.ButtonItemOpen, Me.ButtonItemTemplates, Me.ButtonItemSave, Me.ButtonItemSaveAs, Me.ButtonItemSaveAsTemplate, Me.ButtonItemClose})
        Me.RibbonBarFile.Name = "RibbonBarFile"
        Me.RibbonBarFile.Size = New System.Drawing.Size(448, 86)
        Me.RibbonBarFile.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarFile.Text = "File"
        Me.RibbonBarFile.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemNew
        '
        Me.ButtonItemNew.Image = My.Resources.Resources.New16
        Me.ButtonItemNew.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemNew.Name = "ButtonItemNew"
        Me.ButtonItemNew.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlN)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemNew, New DevComponents.DotNetBar.SuperTooltipInfo("New", "", "Create a new document.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemNew.Text = "New"
        '
        'ButtonItemOpen
        '
        Me.ButtonItemOpen.Image = My.Resources.Resources.Open
        Me.ButtonItemOpen.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOpen.Name = "ButtonItemOpen"
        Me.ButtonItemOpen.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlO)
        Me.ButtonItemOpen.AutoExpandOnClick = False
        Me.ButtonItemOpen.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerRecent})
        Me.ButtonItemOpen.SubItemsExpandWidth = 14
        '
        'ItemContainerRecent
        '
        Me.ItemContainerRecent.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerRecent.Name = "ItemContainerRecent"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOpen, New DevComponents.DotNetBar.SuperTooltipInfo("Open", "", "Open a saved document. The drop-down lists recent documents.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOpen.Text = "Open"
        '
        'ButtonItemTemplates
        '
        Me.ButtonItemTemplates.Image = My.Resources.Resources.Open16
        Me.ButtonItemTemplates.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemTemplates.Name = "ButtonItemTemplates"
        Me.ButtonItemTemplates.AutoExpandOnClick = True
        Me.ButtonItemTemplates.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerTemplates})
        Me.ButtonItemTemplates.SubItemsExpandWidth = 14
        '
        'ItemContainerTemplates
        '
        Me.ItemContainerTemplates.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerTemplates.Name = "ItemContainerTemplates"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemTemplates, New DevComponents.DotNetBar.SuperTooltipInfo("Templates", "", "Start a new document from a template.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemTemplates.Text = "Templates"
        '
        'ButtonItemSave
        '
        Me.ButtonItemSave.Image = My.Resources.Resources.Save16
        Me.ButtonItemSave.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemSave.Name = "ButtonItemSave"
        Me.ButtonItemSave.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlS)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSave, New DevComponents.DotNetBar.SuperTooltipInfo("Save", "", "Save the document.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSave.Text = "Save"
        '
        'ButtonItemSaveAs
        '
        Me.ButtonItemSaveAs.Image = My.Resources.Resources.Save_As16
        Me.ButtonItemSaveAs.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemSaveAs.Name = "ButtonItemSaveAs"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSaveAs, New DevComponents.DotNetBar.SuperTooltipInfo("Save As", "", "Save the document under a new name.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSaveAs.Text = "Save As"
        '
        'ButtonItemSaveAsTemplate
        '
        Me.ButtonItemSaveAsTemplate.Image = My.Resources.Resources.Save_As_Template16
        Me.ButtonItemSaveAsTemplate.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemSaveAsTemplate.Name = "ButtonItemSaveAsTemplate"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSaveAsTemplate, New DevComponents.DotNetBar.SuperTooltipInfo("Save As Template", "", "Save the document as a template.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSaveAsTemplate.Text = "Save As Template"
        '
        'ButtonItemClose
        '
        Me.ButtonItemClose.Image = My.Resources.Resources.Delete_Red16
        Me.ButtonItemClose.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemClose.Name = "ButtonItemClose"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemClose, New DevComponents.DotNetBar.SuperTooltipInfo("Close", "", "Close the document.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemClose.Text = "Close"
        '
        'RibbonBarEdit
        '
        Me.RibbonBarEdit.AutoOverflowEnabled = True
        Me.RibbonBarEdit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarEdit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCut, Me.ButtonItemCopy, Me.ButtonItemPasteBefore, Me.ButtonItemPasteAfter, Me.ButtonItemDelete, Me.ButtonItemMoveUp, Me.ButtonItemMoveDown})
        Me.RibbonBarEdit.Name = "RibbonBarEdit"
        Me.RibbonBarEdit.Size = New System.Drawing.Size(448, 86)
        Me.RibbonBarEdit.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarEdit.Text = "Edit"
        Me.RibbonBarEdit.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemCut
        '
        Me.ButtonItemCut.Image = My.Resources.Resources.Cut16
        Me.ButtonItemCut.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemCut.Name = "ButtonItemCut"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCut, New DevComponents.DotNetBar.SuperTooltipInfo("Cut", "", "Cut the selected section or activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCut.Text = "Cut"
        '
        'ButtonItemCopy
        '
        Me.ButtonItemCopy.Image = My.Resources.Resources.Copy16
        Me.ButtonItemCopy.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemCopy.Name = "ButtonItemCopy"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCopy, New DevComponents.DotNetBar.SuperTooltipInfo("Copy", "", "Copy the selected section or activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCopy.Text = "Copy"
        '
        'ButtonItemPasteBefore
        '
        Me.ButtonItemPasteBefore.Image = My.Resources.Resources.Paste16
        Me.ButtonItemPasteBefore.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemPasteBefore.Name = "ButtonItemPasteBefore"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPasteBefore, New DevComponents.DotNetBar.SuperTooltipInfo("Paste Before", "", "Paste before the selection.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPasteBefore.Text = "Paste Before"
        '
        'ButtonItemPasteAfter
        '
        Me.ButtonItemPasteAfter.Image = My.Resources.Resources.Paste16
        Me.ButtonItemPasteAfter.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemPasteAfter.Name = "ButtonItemPasteAfter"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPasteAfter, New DevComponents.DotNetBar.SuperTooltipInfo("Paste After", "", "Paste after the selection.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPasteAfter.Text = "Paste After"
        '
        'ButtonItemDelete
        '
        Me.ButtonItemDelete.Image = My.Resources.Resources.Delete_Red16
        Me.ButtonItemDelete.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemDelete.Name = "ButtonItemDelete"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemDelete, New DevComponents.DotNetBar.SuperTooltipInfo("Delete", "", "Delete the selected section or activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemDelete.Text = "Delete"
        '
        'ButtonItemMoveUp
        '
        Me.ButtonItemMoveUp.Image = My.Resources.Resources.DB_Previous
        Me.ButtonItemMoveUp.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemMoveUp.Name = "ButtonItemMoveUp"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemMoveUp, New DevComponents.DotNetBar.SuperTooltipInfo("Move Up", "", "Move the selection up.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemMoveUp.Text = "Move Up"
        '
        'ButtonItemMoveDown
        '
        Me.ButtonItemMoveDown.Image = My.Resources.Resources.DB_Next
        Me.ButtonItemMoveDown.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemMoveDown.Name = "ButtonItemMoveDown"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemMoveDown, New DevComponents.DotNetBar.SuperTooltipInfo("Move Down", "", "Move the selection down.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemMoveDown.Text = "Move Down"
        '
        'RibbonBarUndoRedo
        '
        Me.RibbonBarUndoRedo.AutoOverflowEnabled = True
        Me.RibbonBarUndoRedo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarUndoRedo.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarUndoRedo.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemUndo, Me.ButtonItemRedo})
        Me.RibbonBarUndoRedo.Name = "RibbonBarUndoRedo"
        Me.RibbonBarUndoRedo.Size = New System.Drawing.Size(128, 86)
        Me.RibbonBarUndoRedo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarUndoRedo.Text = "Undo"
        Me.RibbonBarUndoRedo.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemUndo
        '
        Me.ButtonItemUndo.Image = My.Resources.Resources.Undo16
        Me.ButtonItemUndo.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemUndo.Name = "ButtonItemUndo"
        Me.ButtonItemUndo.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemUndo, New DevComponents.DotNetBar.SuperTooltipInfo("Undo", "", "Undo the last change.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemUndo.Text = "Undo"
        '
        'ButtonItemRedo
        '
        Me.ButtonItemRedo.Image = My.Resources.Resources.Redo16
        Me.ButtonItemRedo.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemRedo.Name = "ButtonItemRedo"
        Me.ButtonItemRedo.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlY)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemRedo, New DevComponents.DotNetBar.SuperTooltipInfo("Redo", "", "Redo the last undone change.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemRedo.Text = "Redo"
        '
        'RibbonBarPrinting
        '
        Me.RibbonBarPrinting.AutoOverflowEnabled = True
        Me.RibbonBarPrinting.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarPrinting.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarPrinting.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemPrint})
        Me.RibbonBarPrinting.Name = "RibbonBarPrinting"
        Me.RibbonBarPrinting.Size = New System.Drawing.Size(70, 86)
        Me.RibbonBarPrinting.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarPrinting.Text = "Printing"
        Me.RibbonBarPrinting.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemPrint
        '
        Me.ButtonItemPrint.Image = My.Resources.Resources.Print
        Me.ButtonItemPrint.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemPrint.Name = "ButtonItemPrint"
        Me.ButtonItemPrint.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlP)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPrint, New DevComponents.DotNetBar.SuperTooltipInfo("Print", "", "Print the document and its answer key.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPrint.Text = "Print"
        '
        'RibbonPanelHome
        '
        Me.RibbonPanelHome.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarPrinting)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarUndoRedo)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarEdit)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarFile)
        Me.RibbonPanelHome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanelHome.Name = "RibbonPanelHome"
        Me.RibbonPanelHome.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanelHome.Size = New System.Drawing.Size(1000, 90)
        Me.RibbonPanelHome.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonTabItemHome
        '
        Me.RibbonTabItemHome.Checked = True
        Me.RibbonTabItemHome.Name = "RibbonTabItemHome"
        Me.RibbonTabItemHome.Panel = Me.RibbonPanelHome
        Me.RibbonTabItemHome.Text = "Home"
        '
        'RibbonBarActivities
        '
        Me.RibbonBarActivities.AutoOverflowEnabled = True
        Me.RibbonBarActivities.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarActivities.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarActivities.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemWordLists, Me.ButtonItemSentences, Me.ButtonItemText, Me.ButtonItemMiscellaneous})
        Me.RibbonBarActivities.Name = "RibbonBarActivities"
        Me.RibbonBarActivities.Size = New System.Drawing.Size(256, 86)
        Me.RibbonBarActivities.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarActivities.Text = "Activities"
        Me.RibbonBarActivities.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemWordLists
        '
        Me.ButtonItemWordLists.Image = My.Resources.Resources.Book_Green
        Me.ButtonItemWordLists.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemWordLists.Name = "ButtonItemWordLists"
        Me.ButtonItemWordLists.AutoExpandOnClick = True
        Me.ButtonItemWordLists.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemWordLists, New DevComponents.DotNetBar.SuperTooltipInfo("Word Lists", "", "Add a word list activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemWordLists.Text = "Word Lists"
        '
        'ButtonItemSentences
        '
        Me.ButtonItemSentences.Image = My.Resources.Resources.Book_Green
        Me.ButtonItemSentences.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemSentences.Name = "ButtonItemSentences"
        Me.ButtonItemSentences.AutoExpandOnClick = True
        Me.ButtonItemSentences.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSentences, New DevComponents.DotNetBar.SuperTooltipInfo("Sentences", "", "Add a sentence activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSentences.Text = "Sentences"
        '
        'ButtonItemText
        '
        Me.ButtonItemText.Image = My.Resources.Resources.Book_Green
        Me.ButtonItemText.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemText.Name = "ButtonItemText"
        Me.ButtonItemText.AutoExpandOnClick = True
        Me.ButtonItemText.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemText, New DevComponents.DotNetBar.SuperTooltipInfo("Text", "", "Add a text activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemText.Text = "Text"
        '
        'ButtonItemMiscellaneous
        '
        Me.ButtonItemMiscellaneous.Image = My.Resources.Resources.Book_Green
        Me.ButtonItemMiscellaneous.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemMiscellaneous.Name = "ButtonItemMiscellaneous"
        Me.ButtonItemMiscellaneous.AutoExpandOnClick = True
        Me.ButtonItemMiscellaneous.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemMiscellaneous, New DevComponents.DotNetBar.SuperTooltipInfo("Miscellaneous", "", "Add a miscellaneous activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemMiscellaneous.Text = "Miscellaneous"
        '
        'RibbonBarDesign
        '
        Me.RibbonBarDesign.AutoOverflowEnabled = True
        Me.RibbonBarDesign.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarDesign.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarDesign.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemTitle, Me.ButtonItemTitleGroup, Me.ButtonItemTextBlock, Me.ButtonItemPicture, Me.ButtonItemDividerLine, Me.ButtonItemLineSpace, Me.ButtonItemAlphabet, Me.ButtonItemEpigraph})
        Me.RibbonBarDesign.Name = "RibbonBarDesign"
        Me.RibbonBarDesign.Size = New System.Drawing.Size(512, 86)
        Me.RibbonBarDesign.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarDesign.Text = "Design"
        Me.RibbonBarDesign.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemTitle
        '
        Me.ButtonItemTitle.Image = My.Resources.Resources.Font
        Me.ButtonItemTitle.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemTitle.Name = "ButtonItemTitle"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemTitle, New DevComponents.DotNetBar.SuperTooltipInfo("Title", "", "Add a title.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemTitle.Text = "Title"
        '
        'ButtonItemTitleGroup
        '
        Me.ButtonItemTitleGroup.Image = My.Resources.Resources.Font
        Me.ButtonItemTitleGroup.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemTitleGroup.Name = "ButtonItemTitleGroup"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemTitleGroup, New DevComponents.DotNetBar.SuperTooltipInfo("Title Group", "", "Add a title group.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemTitleGroup.Text = "Title Group"
        '
        'ButtonItemTextBlock
        '
        Me.ButtonItemTextBlock.Image = My.Resources.Resources.Font
        Me.ButtonItemTextBlock.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemTextBlock.Name = "ButtonItemTextBlock"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemTextBlock, New DevComponents.DotNetBar.SuperTooltipInfo("Text Block", "", "Add a block of formatted text.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemTextBlock.Text = "Text Block"
        '
        'ButtonItemPicture
        '
        Me.ButtonItemPicture.Image = My.Resources.Resources.PasteImage16
        Me.ButtonItemPicture.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemPicture.Name = "ButtonItemPicture"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPicture, New DevComponents.DotNetBar.SuperTooltipInfo("Picture", "", "Add a picture.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPicture.Text = "Picture"
        '
        'ButtonItemDividerLine
        '
        Me.ButtonItemDividerLine.Image = My.Resources.Resources.Editor1_16
        Me.ButtonItemDividerLine.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemDividerLine.Name = "ButtonItemDividerLine"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemDividerLine, New DevComponents.DotNetBar.SuperTooltipInfo("Divider Line", "", "Add a divider line.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemDividerLine.Text = "Divider Line"
        '
        'ButtonItemLineSpace
        '
        Me.ButtonItemLineSpace.Image = My.Resources.Resources.Editor2_16
        Me.ButtonItemLineSpace.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemLineSpace.Name = "ButtonItemLineSpace"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemLineSpace, New DevComponents.DotNetBar.SuperTooltipInfo("Line Space", "", "Add an empty line space.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemLineSpace.Text = "Line Space"
        '
        'ButtonItemAlphabet
        '
        Me.ButtonItemAlphabet.Image = My.Resources.Resources.Editor3_16
        Me.ButtonItemAlphabet.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemAlphabet.Name = "ButtonItemAlphabet"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemAlphabet, New DevComponents.DotNetBar.SuperTooltipInfo("Alphabet", "", "Add the alphabet.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemAlphabet.Text = "Alphabet"
        '
        'ButtonItemEpigraph
        '
        Me.ButtonItemEpigraph.Image = My.Resources.Resources.Editor4_16
        Me.ButtonItemEpigraph.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemEpigraph.Name = "ButtonItemEpigraph"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemEpigraph, New DevComponents.DotNetBar.SuperTooltipInfo("Epigraph", "", "Add an epigraph.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemEpigraph.Text = "Epigraph"
        '
        'RibbonBarGenerate
        '
        Me.RibbonBarGenerate.AutoOverflowEnabled = True
        Me.RibbonBarGenerate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarGenerate.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarGenerate.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemGenerate, Me.ButtonItemGenerateAll, Me.ButtonItemAnswerKey, Me.ButtonItemSaveOptions})
        Me.RibbonBarGenerate.Name = "RibbonBarGenerate"
        Me.RibbonBarGenerate.Size = New System.Drawing.Size(256, 86)
        Me.RibbonBarGenerate.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarGenerate.Text = "Generate"
        Me.RibbonBarGenerate.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemGenerate
        '
        Me.ButtonItemGenerate.Image = My.Resources.Resources.Execute16
        Me.ButtonItemGenerate.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemGenerate.Name = "ButtonItemGenerate"
        Me.ButtonItemGenerate.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlG)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemGenerate, New DevComponents.DotNetBar.SuperTooltipInfo("Generate", "", "Generate new values for the selected activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemGenerate.Text = "Generate"
        '
        'ButtonItemGenerateAll
        '
        Me.ButtonItemGenerateAll.Image = My.Resources.Resources.ExecuteAll16
        Me.ButtonItemGenerateAll.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemGenerateAll.Name = "ButtonItemGenerateAll"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemGenerateAll, New DevComponents.DotNetBar.SuperTooltipInfo("Generate All", "", "Generate new values for all activities.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemGenerateAll.Text = "Generate All"
        '
        'ButtonItemAnswerKey
        '
        Me.ButtonItemAnswerKey.Image = My.Resources.Resources.TickRed16
        Me.ButtonItemAnswerKey.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemAnswerKey.Name = "ButtonItemAnswerKey"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemAnswerKey, New DevComponents.DotNetBar.SuperTooltipInfo("Answer Key", "", "Show or hide the answer key.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemAnswerKey.Text = "Answer Key"
        '
        'ButtonItemSaveOptions
        '
        Me.ButtonItemSaveOptions.Image = My.Resources.Resources.SaveOptions
        Me.ButtonItemSaveOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemSaveOptions.Name = "ButtonItemSaveOptions"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemSaveOptions, New DevComponents.DotNetBar.SuperTooltipInfo("Save Options", "", "Save the options of the selection as the defaults.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemSaveOptions.Text = "Save Options"
        '
        'RibbonPanelInsert
        '
        Me.RibbonPanelInsert.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonPanelInsert.Controls.Add(Me.RibbonBarGenerate)
        Me.RibbonPanelInsert.Controls.Add(Me.RibbonBarDesign)
        Me.RibbonPanelInsert.Controls.Add(Me.RibbonBarActivities)
        Me.RibbonPanelInsert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanelInsert.Name = "RibbonPanelInsert"
        Me.RibbonPanelInsert.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanelInsert.Size = New System.Drawing.Size(1000, 90)
        Me.RibbonPanelInsert.Visible = False
        Me.RibbonPanelInsert.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonTabItemInsert
        '
        Me.RibbonTabItemInsert.Name = "RibbonTabItemInsert"
        Me.RibbonTabItemInsert.Panel = Me.RibbonPanelInsert
        Me.RibbonTabItemInsert.Text = "Insert"
        '
        'RibbonBarContent
        '
        Me.RibbonBarContent.AutoOverflowEnabled = True
        Me.RibbonBarContent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarContent.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarContent.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemEditWordList, Me.ButtonItemEditSentences, Me.ButtonItemEditText, Me.ButtonItemEditEpigraphs})
        Me.RibbonBarContent.Name = "RibbonBarContent"
        Me.RibbonBarContent.Size = New System.Drawing.Size(256, 86)
        Me.RibbonBarContent.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarContent.Text = "Content"
        Me.RibbonBarContent.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemEditWordList
        '
        Me.ButtonItemEditWordList.Image = My.Resources.Resources.dbTable_Edit16
        Me.ButtonItemEditWordList.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemEditWordList.Name = "ButtonItemEditWordList"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemEditWordList, New DevComponents.DotNetBar.SuperTooltipInfo("Word List", "", "Edit the word list of the selected activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemEditWordList.Text = "Word List"
        '
        'ButtonItemEditSentences
        '
        Me.ButtonItemEditSentences.Image = My.Resources.Resources.dbTable_Edit16
        Me.ButtonItemEditSentences.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemEditSentences.Name = "ButtonItemEditSentences"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemEditSentences, New DevComponents.DotNetBar.SuperTooltipInfo("Sentences", "", "Edit the sentences of the selected activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemEditSentences.Text = "Sentences"
        '
        'ButtonItemEditText
        '
        Me.ButtonItemEditText.Image = My.Resources.Resources.dbTable_Edit16
        Me.ButtonItemEditText.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemEditText.Name = "ButtonItemEditText"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemEditText, New DevComponents.DotNetBar.SuperTooltipInfo("Text", "", "Edit the text of the selected activity.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemEditText.Text = "Text"
        '
        'ButtonItemEditEpigraphs
        '
        Me.ButtonItemEditEpigraphs.Image = My.Resources.Resources.dbTable_Edit16
        Me.ButtonItemEditEpigraphs.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemEditEpigraphs.Name = "ButtonItemEditEpigraphs"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemEditEpigraphs, New DevComponents.DotNetBar.SuperTooltipInfo("Epigraphs", "", "Edit the epigraphs.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemEditEpigraphs.Text = "Epigraphs"
        '
        'RibbonBarPage
        '
        Me.RibbonBarPage.AutoOverflowEnabled = True
        Me.RibbonBarPage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarPage.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarPage.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemHeader, Me.ButtonItemFooter, Me.ButtonItemBackground, Me.ButtonItemNumbering})
        Me.RibbonBarPage.Name = "RibbonBarPage"
        Me.RibbonBarPage.Size = New System.Drawing.Size(256, 86)
        Me.RibbonBarPage.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarPage.Text = "Page"
        Me.RibbonBarPage.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemHeader
        '
        Me.ButtonItemHeader.Image = My.Resources.Resources.Options16
        Me.ButtonItemHeader.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemHeader.Name = "ButtonItemHeader"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemHeader, New DevComponents.DotNetBar.SuperTooltipInfo("Header", "", "Edit the page header.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemHeader.Text = "Header"
        '
        'ButtonItemFooter
        '
        Me.ButtonItemFooter.Image = My.Resources.Resources.Options16
        Me.ButtonItemFooter.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemFooter.Name = "ButtonItemFooter"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemFooter, New DevComponents.DotNetBar.SuperTooltipInfo("Footer", "", "Edit the page footer.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemFooter.Text = "Footer"
        '
        'ButtonItemBackground
        '
        Me.ButtonItemBackground.Image = My.Resources.Resources.PasteImage16
        Me.ButtonItemBackground.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemBackground.Name = "ButtonItemBackground"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemBackground, New DevComponents.DotNetBar.SuperTooltipInfo("Background", "", "Set a page background picture.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemBackground.Text = "Background"
        '
        'ButtonItemNumbering
        '
        Me.ButtonItemNumbering.Image = My.Resources.Resources.Options16
        Me.ButtonItemNumbering.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemNumbering.Name = "ButtonItemNumbering"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemNumbering, New DevComponents.DotNetBar.SuperTooltipInfo("Numbering", "", "Set the numbering of the questions.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemNumbering.Text = "Numbering"
        '
        'RibbonBarFormat
        '
        Me.RibbonBarFormat.AutoOverflowEnabled = True
        Me.RibbonBarFormat.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarFormat.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarFormat.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemFont, Me.ButtonItemFontColor, Me.ButtonItemAnswerLines, Me.ButtonItemKeyColor})
        Me.RibbonBarFormat.Name = "RibbonBarFormat"
        Me.RibbonBarFormat.Size = New System.Drawing.Size(256, 86)
        Me.RibbonBarFormat.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarFormat.Text = "Format"
        Me.RibbonBarFormat.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemFont
        '
        Me.ButtonItemFont.Image = My.Resources.Resources.Font
        Me.ButtonItemFont.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemFont.Name = "ButtonItemFont"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemFont, New DevComponents.DotNetBar.SuperTooltipInfo("Font", "", "Set the font of the whole document.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemFont.Text = "Font"
        '
        'ButtonItemFontColor
        '
        Me.ButtonItemFontColor.Image = My.Resources.Resources.Font
        Me.ButtonItemFontColor.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemFontColor.Name = "ButtonItemFontColor"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemFontColor, New DevComponents.DotNetBar.SuperTooltipInfo("Font Color", "", "Set the text colour of the whole document.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemFontColor.Text = "Font Color"
        '
        'ButtonItemAnswerLines
        '
        Me.ButtonItemAnswerLines.Image = My.Resources.Resources.Editor1_16
        Me.ButtonItemAnswerLines.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemAnswerLines.Name = "ButtonItemAnswerLines"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemAnswerLines, New DevComponents.DotNetBar.SuperTooltipInfo("Answer Lines", "", "Set the answer lines of the whole document.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemAnswerLines.Text = "Answer Lines"
        '
        'ButtonItemKeyColor
        '
        Me.ButtonItemKeyColor.Image = My.Resources.Resources.TickRed16
        Me.ButtonItemKeyColor.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemKeyColor.Name = "ButtonItemKeyColor"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemKeyColor, New DevComponents.DotNetBar.SuperTooltipInfo("Key Color", "", "Set the colour of the answers in the key.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemKeyColor.Text = "Key Color"
        '
        'RibbonPanelDocument
        '
        Me.RibbonPanelDocument.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonPanelDocument.Controls.Add(Me.RibbonBarFormat)
        Me.RibbonPanelDocument.Controls.Add(Me.RibbonBarPage)
        Me.RibbonPanelDocument.Controls.Add(Me.RibbonBarContent)
        Me.RibbonPanelDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanelDocument.Name = "RibbonPanelDocument"
        Me.RibbonPanelDocument.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanelDocument.Size = New System.Drawing.Size(1000, 90)
        Me.RibbonPanelDocument.Visible = False
        Me.RibbonPanelDocument.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonTabItemDocument
        '
        Me.RibbonTabItemDocument.Name = "RibbonTabItemDocument"
        Me.RibbonTabItemDocument.Panel = Me.RibbonPanelDocument
        Me.RibbonTabItemDocument.Text = "Document"
        '
        'RibbonBarToolsTab
        '
        Me.RibbonBarToolsTab.AutoOverflowEnabled = True
        Me.RibbonBarToolsTab.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarToolsTab.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarToolsTab.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemOptions, Me.ButtonItemThesaurus, Me.ButtonItemUpdate})
        Me.RibbonBarToolsTab.Name = "RibbonBarToolsTab"
        Me.RibbonBarToolsTab.Size = New System.Drawing.Size(192, 86)
        Me.RibbonBarToolsTab.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonBarToolsTab.Text = "Tools"
        Me.RibbonBarToolsTab.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemOptions
        '
        Me.ButtonItemOptions.Image = My.Resources.Resources.Options
        Me.ButtonItemOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOptions.Name = "ButtonItemOptions"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOptions, New DevComponents.DotNetBar.SuperTooltipInfo("Options", "", "Set the program options.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOptions.Text = "Options"
        '
        'ButtonItemThesaurus
        '
        Me.ButtonItemThesaurus.Image = My.Resources.Resources.Thesaurus
        Me.ButtonItemThesaurus.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemThesaurus.Name = "ButtonItemThesaurus"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemThesaurus, New DevComponents.DotNetBar.SuperTooltipInfo("Thesaurus", "", "Look up synonyms.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemThesaurus.Text = "Thesaurus"
        '
        'ButtonItemUpdate
        '
        Me.ButtonItemUpdate.Image = My.Resources.Resources.Update64
        Me.ButtonItemUpdate.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemUpdate.Name = "ButtonItemUpdate"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemUpdate, New DevComponents.DotNetBar.SuperTooltipInfo("Check for Updates", "", "Check for a newer version.", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemUpdate.Text = "Check for Updates"
        '
        'RibbonPanelTools
        '
        Me.RibbonPanelTools.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.RibbonPanelTools.Controls.Add(Me.RibbonBarToolsTab)
        Me.RibbonPanelTools.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanelTools.Name = "RibbonPanelTools"
        Me.RibbonPanelTools.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanelTools.Size = New System.Drawing.Size(1000, 90)
        Me.RibbonPanelTools.Visible = False
        Me.RibbonPanelTools.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonTabItemTools
        '
        Me.RibbonTabItemTools.Name = "RibbonTabItemTools"
        Me.RibbonTabItemTools.Panel = Me.RibbonPanelTools
        Me.RibbonTabItemTools.Text = "Tools"
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultFont = New System.Drawing.Font("Segoe UI", 9.0!)
        '
        'TabControlDocuments
        '
        Me.TabControlDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlDocuments.Location = New System.Drawing.Point(0, 120)
        Me.TabControlDocuments.Name = "TabControlDocuments"
        Me.TabControlDocuments.Size = New System.Drawing.Size(1000, 456)
        Me.TabControlDocuments.Style = DevComponents.DotNetBar.eTabStripStyle.Metro
        Me.TabControlDocuments.TabIndex = 1
        '
        'BarStatus
        '
        Me.BarStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarStatus.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemZoomPage, Me.ButtonItemZoomWidth, Me.SliderItemZoom})
        Me.BarStatus.Name = "BarStatus"
        Me.BarStatus.Size = New System.Drawing.Size(1000, 24)
        Me.BarStatus.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.BarStatus.TabIndex = 2
        '
        'ButtonItemZoomPage
        '
        Me.ButtonItemZoomPage.Name = "ButtonItemZoomPage"
        Me.ButtonItemZoomPage.Text = "Whole Page"
        '
        'ButtonItemZoomWidth
        '
        Me.ButtonItemZoomWidth.Name = "ButtonItemZoomWidth"
        Me.ButtonItemZoomWidth.Text = "Page Width"
        '
        'SliderItemZoom
        '
        Me.SliderItemZoom.Maximum = 200
        Me.SliderItemZoom.Minimum = 20
        Me.SliderItemZoom.Name = "SliderItemZoom"
        Me.SliderItemZoom.Text = "70%"
        Me.SliderItemZoom.Value = 70
        Me.SliderItemZoom.Width = 150
        '
        'ImageListPictureEditor
        '
        Me.ImageListPictureEditor.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListPictureEditor.ImageSize = New System.Drawing.Size(100, 100)
        Me.ImageListPictureEditor.TransparentColor = System.Drawing.Color.Transparent
        '
        'FormWorkspace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.TabControlDocuments)
        Me.Controls.Add(Me.BarStatus)
        Me.Controls.Add(Me.RibbonControl1)
        Me.KeyPreview = True
        Me.Name = "FormWorkspace"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Vocabulary Worksheets"
        Me.RibbonPanelTools.ResumeLayout(False)
        Me.RibbonPanelDocument.ResumeLayout(False)
        Me.RibbonPanelInsert.ResumeLayout(False)
        Me.RibbonPanelHome.ResumeLayout(False)
        Me.RibbonControl1.ResumeLayout(False)
        CType(Me.TabControlDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonControl1 As DevComponents.DotNetBar.RibbonControl
    Friend WithEvents RibbonPanelHome As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonTabItemHome As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonBarFile As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemNew As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemOpen As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainerRecent As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainerTemplates As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemTemplates As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSave As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSaveAs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSaveAsTemplate As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemClose As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarEdit As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemCut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPasteBefore As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPasteAfter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemDelete As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemMoveUp As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemMoveDown As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarUndoRedo As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemUndo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRedo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarPrinting As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemPrint As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonPanelInsert As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonTabItemInsert As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonBarActivities As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemWordLists As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSentences As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemText As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemMiscellaneous As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarDesign As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemTitle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemTitleGroup As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemTextBlock As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPicture As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemDividerLine As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemLineSpace As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAlphabet As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemEpigraph As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarGenerate As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemGenerate As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemGenerateAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAnswerKey As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSaveOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonPanelDocument As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonTabItemDocument As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonBarContent As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemEditWordList As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemEditSentences As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemEditText As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemEditEpigraphs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarPage As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemHeader As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemFooter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemBackground As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemNumbering As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarFormat As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemFont As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemFontColor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemAnswerLines As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemKeyColor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonPanelTools As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonTabItemTools As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonBarToolsTab As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemThesaurus As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemUpdate As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents TabControlDocuments As DevComponents.DotNetBar.TabControl
    Friend WithEvents BarStatus As DevComponents.DotNetBar.Bar
    Friend WithEvents ButtonItemZoomPage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemZoomWidth As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SliderItemZoom As DevComponents.DotNetBar.SliderItem
    Friend WithEvents ImageListPictureEditor As System.Windows.Forms.ImageList
End Class
