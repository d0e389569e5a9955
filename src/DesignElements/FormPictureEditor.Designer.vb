Namespace DesignElements
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPictureEditor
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPictureEditor))
        Me.MyContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuItemCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItemDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.PanelExBase = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBoxPreview = New System.Windows.Forms.PictureBox()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.ListViewClipart = New System.Windows.Forms.ListView()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.RibbonBarEditSize = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemEditSize = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemIncreaseSize = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemDecreaseSize = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemOpen = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelRibbonHome = New DevComponents.DotNetBar.PanelEx()
        Me.RibbonPanelHome = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBarOptions = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarSize = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainerSize = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItemSize = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItemWidth = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItemHeight = New DevComponents.DotNetBar.LabelItem()
        Me.RibbonBarEdit = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonItemPaste = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
        Me.ButtonItemCut = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemCopy = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItemDelete = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBarOpen = New DevComponents.DotNetBar.RibbonBar()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.MyContextMenuStrip.SuspendLayout()
        Me.PanelExBase.SuspendLayout()
        CType(Me.PictureBoxPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottom.SuspendLayout()
        Me.PanelRibbonHome.SuspendLayout()
        Me.RibbonPanelHome.SuspendLayout()
        Me.SuspendLayout()
        '
        'MyContextMenuStrip
        '
        Me.MyContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuItemCut, Me.ContextMenuItemCopy, Me.ContextMenuItemPaste, Me.ToolStripSeparator3, Me.ContextMenuItemDelete})
        Me.MyContextMenuStrip.Name = "ContextMenuStrip"
        Me.MyContextMenuStrip.Size = New System.Drawing.Size(145, 98)
        '
        'ContextMenuItemCut
        '
        Me.ContextMenuItemCut.Image = My.Resources.Resources.Cut16
        Me.ContextMenuItemCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ContextMenuItemCut.Name = "ContextMenuItemCut"
        Me.ContextMenuItemCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ContextMenuItemCut.Size = New System.Drawing.Size(144, 22)
        Me.ContextMenuItemCut.Text = "Cu&t"
        '
        'ContextMenuItemCopy
        '
        Me.ContextMenuItemCopy.Image = My.Resources.Resources.Copy16
        Me.ContextMenuItemCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ContextMenuItemCopy.Name = "ContextMenuItemCopy"
        Me.ContextMenuItemCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ContextMenuItemCopy.Size = New System.Drawing.Size(144, 22)
        Me.ContextMenuItemCopy.Text = "&Copy"
        '
        'ContextMenuItemPaste
        '
        Me.ContextMenuItemPaste.Image = My.Resources.Resources.Paste16
        Me.ContextMenuItemPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ContextMenuItemPaste.Name = "ContextMenuItemPaste"
        Me.ContextMenuItemPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ContextMenuItemPaste.Size = New System.Drawing.Size(144, 22)
        Me.ContextMenuItemPaste.Text = "&Paste"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(141, 6)
        '
        'ContextMenuItemDelete
        '
        Me.ContextMenuItemDelete.Image = My.Resources.Resources.Delete_Red16
        Me.ContextMenuItemDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ContextMenuItemDelete.Name = "ContextMenuItemDelete"
        Me.ContextMenuItemDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ContextMenuItemDelete.Size = New System.Drawing.Size(144, 22)
        Me.ContextMenuItemDelete.Text = "&Delete"
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonOK.Location = New System.Drawing.Point(602, 21)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(87, 27)
        Me.ButtonOK.TabIndex = 15
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonCancel.Location = New System.Drawing.Point(696, 21)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(87, 27)
        Me.ButtonCancel.TabIndex = 16
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'PanelExBase
        '
        Me.PanelExBase.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelExBase.ColorSchemeStyle = CType(6, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelExBase.Controls.Add(Me.PictureBoxPreview)
        Me.PanelExBase.Controls.Add(Me.ExpandableSplitter1)
        Me.PanelExBase.Controls.Add(Me.ListViewClipart)
        Me.PanelExBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelExBase.Location = New System.Drawing.Point(0, 86)
        Me.PanelExBase.Name = "PanelExBase"
        Me.PanelExBase.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.PanelExBase.Size = New System.Drawing.Size(798, 384)
        Me.PanelExBase.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelExBase.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelExBase.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelExBase.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelExBase.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelExBase.Style.GradientAngle = 90
        Me.PanelExBase.TabIndex = 30
        '
        'PictureBoxPreview
        '
        Me.PictureBoxPreview.BackColor = System.Drawing.Color.White
        Me.PictureBoxPreview.ContextMenuStrip = Me.MyContextMenuStrip
        Me.PictureBoxPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxPreview.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBoxPreview.Location = New System.Drawing.Point(289, 1)
        Me.PictureBoxPreview.Name = "PictureBoxPreview"
        Me.PictureBoxPreview.Size = New System.Drawing.Size(509, 382)
        Me.PictureBoxPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBoxPreview.TabIndex = 2
        Me.PictureBoxPreview.TabStop = False
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.Empty
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.None
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.None
        Me.ExpandableSplitter1.Expandable = False
        Me.ExpandableSplitter1.ExpandActionClick = False
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.ForeColor = System.Drawing.Color.Black
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.MenuBackground
        Me.ExpandableSplitter1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2 = System.Drawing.Color.Empty
        Me.ExpandableSplitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.None
        Me.ExpandableSplitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemCheckedBackground
        Me.ExpandableSplitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ExpandableSplitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.MenuBackground
        Me.ExpandableSplitter1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ExpandableSplitter1.Location = New System.Drawing.Point(280, 1)
        Me.ExpandableSplitter1.MinSize = 100
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Size = New System.Drawing.Size(9, 382)
        Me.ExpandableSplitter1.Style = CType(1, DevComponents.DotNetBar.eSplitterStyle)
        Me.ExpandableSplitter1.TabIndex = 0
        Me.ExpandableSplitter1.TabStop = False
        '
        'ListViewClipart
        '
        Me.ListViewClipart.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewClipart.Dock = System.Windows.Forms.DockStyle.Left
        Me.ListViewClipart.Location = New System.Drawing.Point(0, 1)
        Me.ListViewClipart.Name = "ListViewClipart"
        Me.ListViewClipart.Size = New System.Drawing.Size(280, 382)
        Me.ListViewClipart.TabIndex = 0
        Me.ListViewClipart.UseCompatibleStateImageBehavior = False
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.Color.Transparent
        Me.PanelBottom.Controls.Add(Me.ButtonCancel)
        Me.PanelBottom.Controls.Add(Me.ButtonOK)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 470)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(798, 62)
        Me.PanelBottom.TabIndex = 31
        '
        'RibbonBarEditSize
        '
        Me.RibbonBarEditSize.AlwaysDisplayKeyAccelerators = True
        Me.RibbonBarEditSize.AutoOverflowEnabled = True
        Me.RibbonBarEditSize.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEditSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEditSize.ContainerControlProcessDialogKey = True
        Me.RibbonBarEditSize.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarEditSize.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.RibbonBarEditSize.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemEditSize, Me.ItemContainer5})
        Me.RibbonBarEditSize.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarEditSize.Location = New System.Drawing.Point(182, 0)
        Me.RibbonBarEditSize.Name = "RibbonBarEditSize"
        Me.RibbonBarEditSize.Size = New System.Drawing.Size(178, 73)
        Me.RibbonBarEditSize.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonBarEditSize.TabIndex = 2
        Me.RibbonBarEditSize.Text = "Edit Size"
        Me.RibbonBarEditSize.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEditSize.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEditSize.TitleVisible = False
        '
        'ButtonItemEditSize
        '
        Me.ButtonItemEditSize.Image = My.Resources.Resources.Image_Compress
        Me.ButtonItemEditSize.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemEditSize.Name = "ButtonItemEditSize"
        Me.ButtonItemEditSize.RibbonWordWrap = False
        Me.ButtonItemEditSize.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemEditSize, New DevComponents.DotNetBar.SuperTooltipInfo("Edit Size", "", "Edit the size of the current image.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemEditSize.Text = "Ed&it Size" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.BackgroundStyle.PaddingBottom = 4
        Me.ItemContainer5.BackgroundStyle.PaddingLeft = 4
        Me.ItemContainer5.BackgroundStyle.PaddingRight = 4
        Me.ItemContainer5.BackgroundStyle.PaddingTop = 4
        Me.ItemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.ResizeItemsToFit = False
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemIncreaseSize, Me.ButtonItemDecreaseSize})
        Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemIncreaseSize
        '
        Me.ButtonItemIncreaseSize.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemIncreaseSize.Image = My.Resources.Resources.ImageIncrease
        Me.ButtonItemIncreaseSize.Name = "ButtonItemIncreaseSize"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemIncreaseSize, New DevComponents.DotNetBar.SuperTooltipInfo("Increase Size", "", "Increase the size of the image in 10% increments.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemIncreaseSize.Text = "I&ncrease Size"
        '
        'ButtonItemDecreaseSize
        '
        Me.ButtonItemDecreaseSize.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemDecreaseSize.Image = My.Resources.Resources.ImageDecrease
        Me.ButtonItemDecreaseSize.Name = "ButtonItemDecreaseSize"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemDecreaseSize, New DevComponents.DotNetBar.SuperTooltipInfo("Decrease Size", "", "Decrease the size of the image in 10% increments.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemDecreaseSize.Text = "&Decrease Size"
        '
        'ButtonItemOpen
        '
        Me.ButtonItemOpen.Image = My.Resources.Resources.Open
        Me.ButtonItemOpen.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOpen.Name = "ButtonItemOpen"
        Me.ButtonItemOpen.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlO)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOpen, New DevComponents.DotNetBar.SuperTooltipInfo("Open (Ctrl+O)", "", "Select a folder with clipart images to open in the editor.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOpen.Text = "&Open" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'PanelRibbonHome
        '
        Me.PanelRibbonHome.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelRibbonHome.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelRibbonHome.Controls.Add(Me.RibbonPanelHome)
        Me.PanelRibbonHome.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRibbonHome.Location = New System.Drawing.Point(0, 0)
        Me.PanelRibbonHome.Name = "PanelRibbonHome"
        Me.PanelRibbonHome.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelRibbonHome.Size = New System.Drawing.Size(798, 86)
        Me.PanelRibbonHome.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelRibbonHome.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelRibbonHome.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelRibbonHome.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelRibbonHome.Style.GradientAngle = 90
        Me.PanelRibbonHome.TabIndex = 68
        Me.PanelRibbonHome.Text = "PanelEx1"
        '
        'RibbonPanelHome
        '
        Me.RibbonPanelHome.AutoSize = True
        Me.RibbonPanelHome.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarOptions)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarSize)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarEditSize)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarEdit)
        Me.RibbonPanelHome.Controls.Add(Me.RibbonBarOpen)
        Me.RibbonPanelHome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanelHome.Location = New System.Drawing.Point(5, 5)
        Me.RibbonPanelHome.Name = "RibbonPanelHome"
        Me.RibbonPanelHome.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanelHome.Size = New System.Drawing.Size(788, 76)
        Me.RibbonPanelHome.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanelHome.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanelHome.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanelHome.TabIndex = 2
        '
        'RibbonBarOptions
        '
        Me.RibbonBarOptions.AutoOverflowEnabled = True
        Me.RibbonBarOptions.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOptions.ContainerControlProcessDialogKey = True
        Me.RibbonBarOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarOptions.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarOptions.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.RibbonBarOptions.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemOptions})
        Me.RibbonBarOptions.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarOptions.Location = New System.Drawing.Point(480, 0)
        Me.RibbonBarOptions.Name = "RibbonBarOptions"
        Me.RibbonBarOptions.OverflowButtonImage = My.Resources.Resources.Help16
        Me.RibbonBarOptions.ResizeOrderIndex = 100
        Me.RibbonBarOptions.Size = New System.Drawing.Size(68, 73)
        Me.RibbonBarOptions.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonBarOptions.TabIndex = 11
        Me.RibbonBarOptions.Text = "Options"
        Me.RibbonBarOptions.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOptions.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOptions.TitleVisible = False
        '
        'ButtonItemOptions
        '
        Me.ButtonItemOptions.Image = My.Resources.Resources.Options
        Me.ButtonItemOptions.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItemOptions.ImageSmall = My.Resources.Resources.Options16
        Me.ButtonItemOptions.Name = "ButtonItemOptions"
        Me.ButtonItemOptions.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemOptions, New DevComponents.DotNetBar.SuperTooltipInfo("Options", "", "Set the default import size option.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemOptions.Text = "Options" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'RibbonBarSize
        '
        Me.RibbonBarSize.AutoOverflowEnabled = True
        Me.RibbonBarSize.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSize.ContainerControlProcessDialogKey = True
        Me.RibbonBarSize.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarSize.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.RibbonBarSize.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainerSize})
        Me.RibbonBarSize.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarSize.Location = New System.Drawing.Point(360, 0)
        Me.RibbonBarSize.MinimumSize = New System.Drawing.Size(80, 0)
        Me.RibbonBarSize.Name = "RibbonBarSize"
        Me.RibbonBarSize.Size = New System.Drawing.Size(120, 73)
        Me.RibbonBarSize.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonBarSize.TabIndex = 13
        Me.RibbonBarSize.Text = "Image Size"
        Me.RibbonBarSize.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSize.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSize.TitleVisible = False
        '
        'ItemContainerSize
        '
        Me.ItemContainerSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainerSize.FixedSize = New System.Drawing.Size(90, 0)
        Me.ItemContainerSize.ItemSpacing = 4
        Me.ItemContainerSize.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainerSize.MinimumSize = New System.Drawing.Size(80, 0)
        Me.ItemContainerSize.Name = "ItemContainerSize"
        Me.ItemContainerSize.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItemSize, Me.LabelItemWidth, Me.LabelItemHeight})
        Me.SuperTooltip1.SetSuperTooltip(Me.ItemContainerSize, New DevComponents.DotNetBar.SuperTooltipInfo("Image Size", "", "Shows the width and height of the current image.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ItemContainerSize.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItemSize
        '
        Me.LabelItemSize.Name = "LabelItemSize"
        Me.LabelItemSize.Text = "Image Size"
        '
        'LabelItemWidth
        '
        Me.LabelItemWidth.Name = "LabelItemWidth"
        Me.LabelItemWidth.PaddingLeft = 6
        Me.LabelItemWidth.Text = "Width:   0000"
        '
        'LabelItemHeight
        '
        Me.LabelItemHeight.Name = "LabelItemHeight"
        Me.LabelItemHeight.PaddingLeft = 6
        Me.LabelItemHeight.Text = "Height:  0000"
        '
        'RibbonBarEdit
        '
        Me.RibbonBarEdit.AutoOverflowEnabled = True
        Me.RibbonBarEdit.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.ContainerControlProcessDialogKey = True
        Me.RibbonBarEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarEdit.ForeColor = System.Drawing.Color.Black
        Me.RibbonBarEdit.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.RibbonBarEdit.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemPaste, Me.ItemContainer4})
        Me.RibbonBarEdit.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarEdit.Location = New System.Drawing.Point(62, 0)
        Me.RibbonBarEdit.Name = "RibbonBarEdit"
        Me.RibbonBarEdit.OverflowButtonImage = My.Resources.Resources.Paste16
        Me.RibbonBarEdit.ResizeOrderIndex = 40
        Me.RibbonBarEdit.Size = New System.Drawing.Size(120, 73)
        Me.RibbonBarEdit.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonBarEdit.TabIndex = 7
        Me.RibbonBarEdit.Text = "Edit"
        Me.RibbonBarEdit.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarEdit.TitleStyle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonBarEdit.TitleStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.RibbonBarEdit.TitleStyle.TextColorSchemePart = CType(7, DevComponents.DotNetBar.eColorSchemePart)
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
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemPaste, New DevComponents.DotNetBar.SuperTooltipInfo("Paste (Ctrl+V)", "", "Paste any image on the Clipboard to the editor pane.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemPaste.Text = "Paste" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemCut, Me.ButtonItemCopy, Me.ButtonItemDelete})
        Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItemCut
        '
        Me.ButtonItemCut.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCut.Enabled = False
        Me.ButtonItemCut.Image = My.Resources.Resources.Cut16
        Me.ButtonItemCut.Name = "ButtonItemCut"
        Me.ButtonItemCut.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCut, New DevComponents.DotNetBar.SuperTooltipInfo("Cut (Ctrl+X)", "", "Remove the current image and put it on the Clipboard so you can paste it somew" & _
                    "here else.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCut.Text = "Cut"
        '
        'ButtonItemCopy
        '
        Me.ButtonItemCopy.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemCopy.Enabled = False
        Me.ButtonItemCopy.Image = My.Resources.Resources.Copy16
        Me.ButtonItemCopy.Name = "ButtonItemCopy"
        Me.ButtonItemCopy.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemCopy, New DevComponents.DotNetBar.SuperTooltipInfo("Copy (Ctrl+C)", "", "Put a copy of the current image on the Clipboard so you can paste it somewhere else" & _
                    ".", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemCopy.Text = "Copy"
        '
        'ButtonItemDelete
        '
        Me.ButtonItemDelete.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItemDelete.Image = My.Resources.Resources.Delete_Red16
        Me.ButtonItemDelete.Name = "ButtonItemDelete"
        Me.ButtonItemDelete.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItemDelete, New DevComponents.DotNetBar.SuperTooltipInfo("Delete (Del)", "", "Delete the current image.", Nothing, Nothing, CType(18, DevComponents.DotNetBar.eTooltipColor), True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonItemDelete.Text = "Delete"
        '
        'RibbonBarOpen
        '
        Me.RibbonBarOpen.AutoOverflowEnabled = True
        Me.RibbonBarOpen.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOpen.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOpen.ContainerControlProcessDialogKey = True
        Me.RibbonBarOpen.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBarOpen.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.RibbonBarOpen.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItemOpen})
        Me.RibbonBarOpen.ItemSpacing = 6
        Me.RibbonBarOpen.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarOpen.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBarOpen.Name = "RibbonBarOpen"
        Me.RibbonBarOpen.Size = New System.Drawing.Size(59, 73)
        Me.RibbonBarOpen.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.RibbonBarOpen.TabIndex = 12
        Me.RibbonBarOpen.Text = "Clipart"
        Me.RibbonBarOpen.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOpen.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarOpen.TitleVisible = False
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SuperTooltip1.MinimumTooltipSize = New System.Drawing.Size(215, 24)
        '
        'FormPictureEditor
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(798, 532)
        Me.Controls.Add(Me.PanelExBase)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelRibbonHome)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(464, 340)
        Me.Name = "FormPictureEditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Picture"
        Me.MyContextMenuStrip.ResumeLayout(False)
        Me.PanelExBase.ResumeLayout(False)
        CType(Me.PictureBoxPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelRibbonHome.ResumeLayout(False)
        Me.PanelRibbonHome.PerformLayout()
        Me.RibbonPanelHome.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuItemCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuItemCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuItemPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents PanelExBase As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents PictureBoxPreview As System.Windows.Forms.PictureBox
    Friend WithEvents ListViewClipart As System.Windows.Forms.ListView
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents RibbonBarEditSize As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemEditSize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemIncreaseSize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemDecreaseSize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelRibbonHome As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RibbonPanelHome As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBarOptions As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarEdit As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemPaste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemCut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarOpen As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemOpen As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemDelete As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarSize As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainerSize As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents LabelItemSize As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItemWidth As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItemHeight As DevComponents.DotNetBar.LabelItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
End Namespace
