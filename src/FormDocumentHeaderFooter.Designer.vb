<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDocumentHeaderFooter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDocumentHeaderFooter))
        Me.NumericUpDownLinePadding = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ColorPickerButton2 = New DevComponents.DotNetBar.ColorPickerButton()
        Me.CheckBoxLineVisible = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelLineWidth = New System.Windows.Forms.Label()
        Me.NumericUpDownLineWidth = New System.Windows.Forms.NumericUpDown()
        Me.RadioButtonStartPage2 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonStartPage1 = New System.Windows.Forms.RadioButton()
        Me.NumericUpDownPadding = New System.Windows.Forms.NumericUpDown()
        Me.LabelPadding = New System.Windows.Forms.Label()
        Me.LabelStart = New System.Windows.Forms.Label()
        Me.ColorPickerButton1 = New DevComponents.DotNetBar.ColorPickerButton()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelSampleText = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxExStyles = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxExSizes = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxExFont = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LabelFontSize = New System.Windows.Forms.Label()
        Me.LabelFontStyle = New System.Windows.Forms.Label()
        Me.LabelFont = New System.Windows.Forms.Label()
        Me.LabelTags = New System.Windows.Forms.Label()
        Me.TextBoxRight = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxCenter = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxLeft = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBoxVisible = New System.Windows.Forms.CheckBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonLoadDefault = New System.Windows.Forms.Button()
        Me.ButtonMakeDefault = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        CType(Me.NumericUpDownLinePadding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownLineWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownPadding, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.SuspendLayout()
        '
        'NumericUpDownLinePadding
        '
        Me.NumericUpDownLinePadding.Location = New System.Drawing.Point(71, 67)
        Me.NumericUpDownLinePadding.Name = "NumericUpDownLinePadding"
        Me.NumericUpDownLinePadding.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDownLinePadding.TabIndex = 4
        Me.NumericUpDownLinePadding.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(13, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Padding: "
        '
        'ColorPickerButton2
        '
        Me.ColorPickerButton2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton2.AutoExpandOnClick = True
        Me.ColorPickerButton2.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ColorPickerButton2.Image = CType(resources.GetObject("ColorPickerButton2.Image"), System.Drawing.Image)
        Me.ColorPickerButton2.Location = New System.Drawing.Point(71, 93)
        Me.ColorPickerButton2.Name = "ColorPickerButton2"
        Me.ColorPickerButton2.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.ColorPickerButton2.Size = New System.Drawing.Size(37, 23)
        Me.ColorPickerButton2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ColorPickerButton2.TabIndex = 6
        '
        'CheckBoxLineVisible
        '
        Me.CheckBoxLineVisible.AutoSize = True
        Me.CheckBoxLineVisible.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxLineVisible.Location = New System.Drawing.Point(16, 16)
        Me.CheckBoxLineVisible.Name = "CheckBoxLineVisible"
        Me.CheckBoxLineVisible.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxLineVisible.TabIndex = 0
        Me.CheckBoxLineVisible.Text = "Visible"
        Me.CheckBoxLineVisible.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(13, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Color:"
        '
        'LabelLineWidth
        '
        Me.LabelLineWidth.AutoSize = True
        Me.LabelLineWidth.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelLineWidth.Location = New System.Drawing.Point(13, 45)
        Me.LabelLineWidth.Name = "LabelLineWidth"
        Me.LabelLineWidth.Size = New System.Drawing.Size(38, 13)
        Me.LabelLineWidth.TabIndex = 1
        Me.LabelLineWidth.Text = "Width:"
        '
        'NumericUpDownLineWidth
        '
        Me.NumericUpDownLineWidth.Location = New System.Drawing.Point(71, 41)
        Me.NumericUpDownLineWidth.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownLineWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownLineWidth.Name = "NumericUpDownLineWidth"
        Me.NumericUpDownLineWidth.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDownLineWidth.TabIndex = 2
        Me.NumericUpDownLineWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RadioButtonStartPage2
        '
        Me.RadioButtonStartPage2.AutoSize = True
        Me.RadioButtonStartPage2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonStartPage2.Location = New System.Drawing.Point(143, 42)
        Me.RadioButtonStartPage2.Name = "RadioButtonStartPage2"
        Me.RadioButtonStartPage2.Size = New System.Drawing.Size(31, 17)
        Me.RadioButtonStartPage2.TabIndex = 3
        Me.RadioButtonStartPage2.Text = "2"
        Me.RadioButtonStartPage2.UseVisualStyleBackColor = True
        '
        'RadioButtonStartPage1
        '
        Me.RadioButtonStartPage1.AutoSize = True
        Me.RadioButtonStartPage1.Checked = True
        Me.RadioButtonStartPage1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonStartPage1.Location = New System.Drawing.Point(106, 42)
        Me.RadioButtonStartPage1.Name = "RadioButtonStartPage1"
        Me.RadioButtonStartPage1.Size = New System.Drawing.Size(31, 17)
        Me.RadioButtonStartPage1.TabIndex = 2
        Me.RadioButtonStartPage1.TabStop = True
        Me.RadioButtonStartPage1.Text = "1"
        Me.RadioButtonStartPage1.UseVisualStyleBackColor = True
        '
        'NumericUpDownPadding
        '
        Me.NumericUpDownPadding.Location = New System.Drawing.Point(106, 65)
        Me.NumericUpDownPadding.Name = "NumericUpDownPadding"
        Me.NumericUpDownPadding.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDownPadding.TabIndex = 5
        Me.NumericUpDownPadding.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'LabelPadding
        '
        Me.LabelPadding.AutoSize = True
        Me.LabelPadding.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelPadding.Location = New System.Drawing.Point(13, 69)
        Me.LabelPadding.Name = "LabelPadding"
        Me.LabelPadding.Size = New System.Drawing.Size(52, 13)
        Me.LabelPadding.TabIndex = 4
        Me.LabelPadding.Text = "Padding: "
        '
        'LabelStart
        '
        Me.LabelStart.AutoSize = True
        Me.LabelStart.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelStart.Location = New System.Drawing.Point(13, 44)
        Me.LabelStart.Name = "LabelStart"
        Me.LabelStart.Size = New System.Drawing.Size(79, 13)
        Me.LabelStart.TabIndex = 1
        Me.LabelStart.Text = "Starts on &page:"
        '
        'ColorPickerButton1
        '
        Me.ColorPickerButton1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton1.AutoExpandOnClick = True
        Me.ColorPickerButton1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ColorPickerButton1.Image = CType(resources.GetObject("ColorPickerButton1.Image"), System.Drawing.Image)
        Me.ColorPickerButton1.Location = New System.Drawing.Point(72, 101)
        Me.ColorPickerButton1.Name = "ColorPickerButton1"
        Me.ColorPickerButton1.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.ColorPickerButton1.Size = New System.Drawing.Size(37, 23)
        Me.ColorPickerButton1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ColorPickerButton1.TabIndex = 7
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.LabelSampleText)
        Me.PanelEx1.Location = New System.Drawing.Point(71, 130)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx1.Size = New System.Drawing.Size(315, 60)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 10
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
        Me.LabelSampleText.Size = New System.Drawing.Size(313, 58)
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
        Me.ComboBoxExStyles.ItemHeight = 14
        Me.ComboBoxExStyles.Location = New System.Drawing.Point(71, 49)
        Me.ComboBoxExStyles.Name = "ComboBoxExStyles"
        Me.ComboBoxExStyles.Size = New System.Drawing.Size(108, 20)
        Me.ComboBoxExStyles.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxExStyles.TabIndex = 3
        '
        'ComboBoxExSizes
        '
        Me.ComboBoxExSizes.DisplayMember = "Text"
        Me.ComboBoxExSizes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExSizes.FormattingEnabled = True
        Me.ComboBoxExSizes.ItemHeight = 14
        Me.ComboBoxExSizes.Location = New System.Drawing.Point(71, 75)
        Me.ComboBoxExSizes.MaxLength = 2
        Me.ComboBoxExSizes.Name = "ComboBoxExSizes"
        Me.ComboBoxExSizes.Size = New System.Drawing.Size(63, 20)
        Me.ComboBoxExSizes.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxExSizes.TabIndex = 5
        '
        'ComboBoxExFont
        '
        Me.ComboBoxExFont.DisplayMember = "Text"
        Me.ComboBoxExFont.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBoxExFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExFont.FormattingEnabled = True
        Me.ComboBoxExFont.IntegralHeight = False
        Me.ComboBoxExFont.ItemHeight = 17
        Me.ComboBoxExFont.Location = New System.Drawing.Point(71, 20)
        Me.ComboBoxExFont.MaxDropDownItems = 12
        Me.ComboBoxExFont.MaximumSize = New System.Drawing.Size(368, 0)
        Me.ComboBoxExFont.Name = "ComboBoxExFont"
        Me.ComboBoxExFont.Size = New System.Drawing.Size(274, 23)
        Me.ComboBoxExFont.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxExFont.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(13, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Color:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(13, 131)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Sample:"
        '
        'LabelFontSize
        '
        Me.LabelFontSize.AutoSize = True
        Me.LabelFontSize.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelFontSize.Location = New System.Drawing.Point(13, 79)
        Me.LabelFontSize.Name = "LabelFontSize"
        Me.LabelFontSize.Size = New System.Drawing.Size(30, 13)
        Me.LabelFontSize.TabIndex = 4
        Me.LabelFontSize.Text = "Size:"
        '
        'LabelFontStyle
        '
        Me.LabelFontStyle.AutoSize = True
        Me.LabelFontStyle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelFontStyle.Location = New System.Drawing.Point(13, 53)
        Me.LabelFontStyle.Name = "LabelFontStyle"
        Me.LabelFontStyle.Size = New System.Drawing.Size(33, 13)
        Me.LabelFontStyle.TabIndex = 2
        Me.LabelFontStyle.Text = "Style:"
        '
        'LabelFont
        '
        Me.LabelFont.AutoSize = True
        Me.LabelFont.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelFont.Location = New System.Drawing.Point(13, 25)
        Me.LabelFont.Name = "LabelFont"
        Me.LabelFont.Size = New System.Drawing.Size(31, 13)
        Me.LabelFont.TabIndex = 0
        Me.LabelFont.Text = "Font:"
        '
        'LabelTags
        '
        Me.LabelTags.AutoSize = True
        Me.LabelTags.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelTags.Location = New System.Drawing.Point(13, 176)
        Me.LabelTags.Name = "LabelTags"
        Me.LabelTags.Size = New System.Drawing.Size(162, 13)
        Me.LabelTags.TabIndex = 12
        Me.LabelTags.Text = "Auto content tags:  <p> <d> <D>"
        '
        'TextBoxRight
        '
        Me.TextBoxRight.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxRight.Border.Class = "TextBoxBorder"
        Me.TextBoxRight.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxRight.ForeColor = System.Drawing.Color.Black
        Me.TextBoxRight.Location = New System.Drawing.Point(106, 143)
        Me.TextBoxRight.MaxLength = 100
        Me.TextBoxRight.Name = "TextBoxRight"
        Me.TextBoxRight.Size = New System.Drawing.Size(283, 20)
        Me.TextBoxRight.TabIndex = 11
        '
        'TextBoxCenter
        '
        Me.TextBoxCenter.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxCenter.Border.Class = "TextBoxBorder"
        Me.TextBoxCenter.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxCenter.ForeColor = System.Drawing.Color.Black
        Me.TextBoxCenter.Location = New System.Drawing.Point(106, 117)
        Me.TextBoxCenter.MaxLength = 100
        Me.TextBoxCenter.Name = "TextBoxCenter"
        Me.TextBoxCenter.Size = New System.Drawing.Size(283, 20)
        Me.TextBoxCenter.TabIndex = 9
        '
        'TextBoxLeft
        '
        Me.TextBoxLeft.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxLeft.Border.Class = "TextBoxBorder"
        Me.TextBoxLeft.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxLeft.ForeColor = System.Drawing.Color.Black
        Me.TextBoxLeft.Location = New System.Drawing.Point(106, 91)
        Me.TextBoxLeft.MaxLength = 100
        Me.TextBoxLeft.Name = "TextBoxLeft"
        Me.TextBoxLeft.Size = New System.Drawing.Size(283, 20)
        Me.TextBoxLeft.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(13, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Right aligned:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(13, 119)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Center aligned:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(13, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Left aligned:"
        '
        'CheckBoxVisible
        '
        Me.CheckBoxVisible.AutoSize = True
        Me.CheckBoxVisible.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxVisible.Location = New System.Drawing.Point(16, 16)
        Me.CheckBoxVisible.Name = "CheckBoxVisible"
        Me.CheckBoxVisible.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxVisible.TabIndex = 0
        Me.CheckBoxVisible.Text = "Visible"
        Me.CheckBoxVisible.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonCancel.Location = New System.Drawing.Point(350, 305)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.Text = "Cancel"
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonOK.Location = New System.Drawing.Point(269, 305)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.Text = "OK"
        '
        'ButtonLoadDefault
        '
        Me.ButtonLoadDefault.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonLoadDefault.Location = New System.Drawing.Point(45, 252)
        Me.ButtonLoadDefault.Name = "ButtonLoadDefault"
        Me.ButtonLoadDefault.Size = New System.Drawing.Size(160, 23)
        Me.ButtonLoadDefault.TabIndex = 2
        Me.ButtonLoadDefault.Text = "&Load Current Default Settings"
        '
        'ButtonMakeDefault
        '
        Me.ButtonMakeDefault.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonMakeDefault.Location = New System.Drawing.Point(211, 252)
        Me.ButtonMakeDefault.Name = "ButtonMakeDefault"
        Me.ButtonMakeDefault.Size = New System.Drawing.Size(160, 23)
        Me.ButtonMakeDefault.TabIndex = 1
        Me.ButtonMakeDefault.Text = "&Save as New Default Settings"
        Me.ButtonMakeDefault.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(5, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(410, 237)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.LabelTags)
        Me.TabPage1.Controls.Add(Me.TextBoxCenter)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.TextBoxRight)
        Me.TabPage1.Controls.Add(Me.CheckBoxVisible)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.RadioButtonStartPage2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.RadioButtonStartPage1)
        Me.TabPage1.Controls.Add(Me.TextBoxLeft)
        Me.TabPage1.Controls.Add(Me.NumericUpDownPadding)
        Me.TabPage1.Controls.Add(Me.LabelStart)
        Me.TabPage1.Controls.Add(Me.LabelPadding)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(402, 211)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Content"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.localhelp
        Me.PictureBox2.Location = New System.Drawing.Point(185, 173)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox2, New DevComponents.DotNetBar.SuperTooltipInfo("Auto Content Tags", "", resources.GetString("PictureBox2.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox2.TabIndex = 16
        Me.PictureBox2.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.ColorPickerButton1)
        Me.TabPage2.Controls.Add(Me.ComboBoxExFont)
        Me.TabPage2.Controls.Add(Me.PanelEx1)
        Me.TabPage2.Controls.Add(Me.LabelFont)
        Me.TabPage2.Controls.Add(Me.ComboBoxExStyles)
        Me.TabPage2.Controls.Add(Me.LabelFontStyle)
        Me.TabPage2.Controls.Add(Me.ComboBoxExSizes)
        Me.TabPage2.Controls.Add(Me.LabelFontSize)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(402, 211)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Font"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.NumericUpDownLinePadding)
        Me.TabPage3.Controls.Add(Me.NumericUpDownLineWidth)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.LabelLineWidth)
        Me.TabPage3.Controls.Add(Me.ColorPickerButton2)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.CheckBoxLineVisible)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(402, 211)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Line"
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx3.Controls.Add(Me.TabControl1)
        Me.PanelEx3.Controls.Add(Me.ButtonLoadDefault)
        Me.PanelEx3.Controls.Add(Me.ButtonMakeDefault)
        Me.PanelEx3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx3.Location = New System.Drawing.Point(5, 5)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx3.Size = New System.Drawing.Size(420, 288)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 6
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.HoverDelayMultiplier = 1
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.SuperTooltip1.MinimumTooltipSize = New System.Drawing.Size(215, 24)
        Me.SuperTooltip1.TooltipDuration = 60
        '
        'FormDocumentHeaderFooter
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(430, 336)
        Me.Controls.Add(Me.PanelEx3)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDocumentHeaderFooter"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Header"
        CType(Me.NumericUpDownLinePadding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownLineWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownPadding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.PanelEx3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelLineWidth As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownLineWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButtonStartPage2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonStartPage1 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDownPadding As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelPadding As System.Windows.Forms.Label
    Friend WithEvents LabelStart As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelSampleText As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxExStyles As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxExSizes As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxExFont As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LabelFontSize As System.Windows.Forms.Label
    Friend WithEvents LabelFontStyle As System.Windows.Forms.Label
    Friend WithEvents LabelFont As System.Windows.Forms.Label
    Friend WithEvents TextBoxRight As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxCenter As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxLeft As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxVisible As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLineVisible As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonLoadDefault As System.Windows.Forms.Button
    Friend WithEvents ColorPickerButton1 As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents ColorPickerButton2 As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents LabelTags As System.Windows.Forms.Label
    Friend WithEvents ButtonMakeDefault As System.Windows.Forms.Button
    Friend WithEvents NumericUpDownLinePadding As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
