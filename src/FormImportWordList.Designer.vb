<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImportWordList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormImportWordList))
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.ButtonFile = New System.Windows.Forms.Button
        Me.TextBoxFile = New System.Windows.Forms.TextBox
        Me.ComboBoxCol6 = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboItem40 = New DevComponents.Editors.ComboItem
        Me.ComboItem41 = New DevComponents.Editors.ComboItem
        Me.ComboItem42 = New DevComponents.Editors.ComboItem
        Me.ComboItem43 = New DevComponents.Editors.ComboItem
        Me.ComboItem44 = New DevComponents.Editors.ComboItem
        Me.ComboItem45 = New DevComponents.Editors.ComboItem
        Me.ComboItem5 = New DevComponents.Editors.ComboItem
        Me.Label15 = New System.Windows.Forms.Label
        Me.ComboBoxCol5 = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboItem34 = New DevComponents.Editors.ComboItem
        Me.ComboItem35 = New DevComponents.Editors.ComboItem
        Me.ComboItem36 = New DevComponents.Editors.ComboItem
        Me.ComboItem37 = New DevComponents.Editors.ComboItem
        Me.ComboItem38 = New DevComponents.Editors.ComboItem
        Me.ComboItem39 = New DevComponents.Editors.ComboItem
        Me.ComboItem4 = New DevComponents.Editors.ComboItem
        Me.Label14 = New System.Windows.Forms.Label
        Me.ComboBoxCol4 = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboItem28 = New DevComponents.Editors.ComboItem
        Me.ComboItem29 = New DevComponents.Editors.ComboItem
        Me.ComboItem30 = New DevComponents.Editors.ComboItem
        Me.ComboItem31 = New DevComponents.Editors.ComboItem
        Me.ComboItem32 = New DevComponents.Editors.ComboItem
        Me.ComboItem33 = New DevComponents.Editors.ComboItem
        Me.ComboItem3 = New DevComponents.Editors.ComboItem
        Me.Label13 = New System.Windows.Forms.Label
        Me.ComboBoxCol3 = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboItem22 = New DevComponents.Editors.ComboItem
        Me.ComboItem23 = New DevComponents.Editors.ComboItem
        Me.ComboItem24 = New DevComponents.Editors.ComboItem
        Me.ComboItem25 = New DevComponents.Editors.ComboItem
        Me.ComboItem26 = New DevComponents.Editors.ComboItem
        Me.ComboItem27 = New DevComponents.Editors.ComboItem
        Me.ComboItem2 = New DevComponents.Editors.ComboItem
        Me.Label12 = New System.Windows.Forms.Label
        Me.ComboBoxCol2 = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboItem16 = New DevComponents.Editors.ComboItem
        Me.ComboItem17 = New DevComponents.Editors.ComboItem
        Me.ComboItem18 = New DevComponents.Editors.ComboItem
        Me.ComboItem19 = New DevComponents.Editors.ComboItem
        Me.ComboItem20 = New DevComponents.Editors.ComboItem
        Me.ComboItem21 = New DevComponents.Editors.ComboItem
        Me.ComboItem1 = New DevComponents.Editors.ComboItem
        Me.Label11 = New System.Windows.Forms.Label
        Me.ComboBoxCol1 = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboItemWord = New DevComponents.Editors.ComboItem
        Me.ComboItemLevel = New DevComponents.Editors.ComboItem
        Me.ComboItemClassification = New DevComponents.Editors.ComboItem
        Me.ComboItemClue1 = New DevComponents.Editors.ComboItem
        Me.ComboItemClue2 = New DevComponents.Editors.ComboItem
        Me.ComboItemClue3 = New DevComponents.Editors.ComboItem
        Me.ComboItemNone = New DevComponents.Editors.ComboItem
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBoxDelimiter = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboItemPipe = New DevComponents.Editors.ComboItem
        Me.ComboItemOblique = New DevComponents.Editors.ComboItem
        Me.ComboItemComma = New DevComponents.Editors.ComboItem
        Me.ComboItemSemiColon = New DevComponents.Editors.ComboItem
        Me.ComboItemTab = New DevComponents.Editors.ComboItem
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.PanelEx2.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.PictureBox3)
        Me.PanelEx2.Controls.Add(Me.PictureBox2)
        Me.PanelEx2.Controls.Add(Me.PictureBox1)
        Me.PanelEx2.Controls.Add(Me.Label18)
        Me.PanelEx2.Controls.Add(Me.ButtonFile)
        Me.PanelEx2.Controls.Add(Me.TextBoxFile)
        Me.PanelEx2.Controls.Add(Me.ComboBoxCol6)
        Me.PanelEx2.Controls.Add(Me.Label15)
        Me.PanelEx2.Controls.Add(Me.ComboBoxCol5)
        Me.PanelEx2.Controls.Add(Me.Label14)
        Me.PanelEx2.Controls.Add(Me.ComboBoxCol4)
        Me.PanelEx2.Controls.Add(Me.Label13)
        Me.PanelEx2.Controls.Add(Me.ComboBoxCol3)
        Me.PanelEx2.Controls.Add(Me.Label12)
        Me.PanelEx2.Controls.Add(Me.ComboBoxCol2)
        Me.PanelEx2.Controls.Add(Me.Label11)
        Me.PanelEx2.Controls.Add(Me.ComboBoxCol1)
        Me.PanelEx2.Controls.Add(Me.Label9)
        Me.PanelEx2.Controls.Add(Me.Label5)
        Me.PanelEx2.Controls.Add(Me.ComboBoxDelimiter)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx2.Location = New System.Drawing.Point(4, 4)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(489, 219)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.localhelp
        Me.PictureBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox3.Location = New System.Drawing.Point(119, 11)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox3, New DevComponents.DotNetBar.SuperTooltipInfo("Select file for import", "", "A delimiter must be inserted between each column of data to indicate where one f" & _
                        "ield ends and the next field begins. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For example:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "words|levels|classifications|clues1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox3.TabIndex = 37
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.localhelp
        Me.PictureBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox2.Location = New System.Drawing.Point(426, 107)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox2, New DevComponents.DotNetBar.SuperTooltipInfo("Columns", "", resources.GetString("PictureBox2.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox2.TabIndex = 36
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.localhelp
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(119, 64)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox1, New DevComponents.DotNetBar.SuperTooltipInfo("Delimiter", "", "Select the character or tab delimiter that separates the columns in the text file" & _
                        " to be imported. The default delimiter is a pipe ' | '. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.PictureBox1.TabIndex = 35
        Me.PictureBox1.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(13, 14)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(102, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Select file for import:"
        '
        'ButtonFile
        '
        Me.ButtonFile.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFile.Image = My.Resources.Folder_Open
        Me.ButtonFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonFile.Location = New System.Drawing.Point(451, 27)
        Me.ButtonFile.Name = "ButtonFile"
        Me.ButtonFile.Size = New System.Drawing.Size(26, 26)
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonFile, New DevComponents.DotNetBar.SuperTooltipInfo("Select file for import", "", resources.GetString("ButtonFile.SuperTooltip"), Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow, True, False, New System.Drawing.Size(0, 0)))
        Me.ButtonFile.TabIndex = 2
        Me.ButtonFile.UseVisualStyleBackColor = False
        '
        'TextBoxFile
        '
        Me.TextBoxFile.Location = New System.Drawing.Point(16, 30)
        Me.TextBoxFile.MaxLength = 300
        Me.TextBoxFile.Name = "TextBoxFile"
        Me.TextBoxFile.Size = New System.Drawing.Size(426, 20)
        Me.TextBoxFile.TabIndex = 1
        '
        'ComboBoxCol6
        '
        Me.ComboBoxCol6.DisplayMember = "Text"
        Me.ComboBoxCol6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxCol6.FormattingEnabled = True
        Me.ComboBoxCol6.ItemHeight = 14
        Me.ComboBoxCol6.Items.AddRange(New Object() {Me.ComboItem40, Me.ComboItem41, Me.ComboItem42, Me.ComboItem43, Me.ComboItem44, Me.ComboItem45, Me.ComboItem5})
        Me.ComboBoxCol6.Location = New System.Drawing.Point(307, 179)
        Me.ComboBoxCol6.Name = "ComboBoxCol6"
        Me.ComboBoxCol6.Size = New System.Drawing.Size(135, 20)
        Me.ComboBoxCol6.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxCol6.TabIndex = 16
        Me.ComboBoxCol6.Text = "Clues 3"
        '
        'ComboItem40
        '
        Me.ComboItem40.Text = "Words"
        '
        'ComboItem41
        '
        Me.ComboItem41.Text = "Levels"
        '
        'ComboItem42
        '
        Me.ComboItem42.Text = "Classifications"
        '
        'ComboItem43
        '
        Me.ComboItem43.Text = "Clues 1"
        '
        'ComboItem44
        '
        Me.ComboItem44.Text = "Clues 2"
        '
        'ComboItem45
        '
        Me.ComboItem45.Text = "Clues 3"
        '
        'ComboItem5
        '
        Me.ComboItem5.Text = "None"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(246, 183)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "Column 6:"
        '
        'ComboBoxCol5
        '
        Me.ComboBoxCol5.DisplayMember = "Text"
        Me.ComboBoxCol5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxCol5.FormattingEnabled = True
        Me.ComboBoxCol5.ItemHeight = 14
        Me.ComboBoxCol5.Items.AddRange(New Object() {Me.ComboItem34, Me.ComboItem35, Me.ComboItem36, Me.ComboItem37, Me.ComboItem38, Me.ComboItem39, Me.ComboItem4})
        Me.ComboBoxCol5.Location = New System.Drawing.Point(307, 153)
        Me.ComboBoxCol5.Name = "ComboBoxCol5"
        Me.ComboBoxCol5.Size = New System.Drawing.Size(135, 20)
        Me.ComboBoxCol5.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxCol5.TabIndex = 14
        Me.ComboBoxCol5.Text = "Clues 2"
        '
        'ComboItem34
        '
        Me.ComboItem34.Text = "Words"
        '
        'ComboItem35
        '
        Me.ComboItem35.Text = "Levels"
        '
        'ComboItem36
        '
        Me.ComboItem36.Text = "Classifications"
        '
        'ComboItem37
        '
        Me.ComboItem37.Text = "Clues 1"
        '
        'ComboItem38
        '
        Me.ComboItem38.Text = "Clues 2"
        '
        'ComboItem39
        '
        Me.ComboItem39.Text = "Clues 3"
        '
        'ComboItem4
        '
        Me.ComboItem4.Text = "None"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(246, 157)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Column 5:"
        '
        'ComboBoxCol4
        '
        Me.ComboBoxCol4.DisplayMember = "Text"
        Me.ComboBoxCol4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxCol4.FormattingEnabled = True
        Me.ComboBoxCol4.ItemHeight = 14
        Me.ComboBoxCol4.Items.AddRange(New Object() {Me.ComboItem28, Me.ComboItem29, Me.ComboItem30, Me.ComboItem31, Me.ComboItem32, Me.ComboItem33, Me.ComboItem3})
        Me.ComboBoxCol4.Location = New System.Drawing.Point(307, 127)
        Me.ComboBoxCol4.Name = "ComboBoxCol4"
        Me.ComboBoxCol4.Size = New System.Drawing.Size(135, 20)
        Me.ComboBoxCol4.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxCol4.TabIndex = 12
        Me.ComboBoxCol4.Text = "Clues 1"
        '
        'ComboItem28
        '
        Me.ComboItem28.Text = "Words"
        '
        'ComboItem29
        '
        Me.ComboItem29.Text = "Levels"
        '
        'ComboItem30
        '
        Me.ComboItem30.Text = "Classifications"
        '
        'ComboItem31
        '
        Me.ComboItem31.Text = "Clues 1"
        '
        'ComboItem32
        '
        Me.ComboItem32.Text = "Clues 2"
        '
        'ComboItem33
        '
        Me.ComboItem33.Text = "Clues 3"
        '
        'ComboItem3
        '
        Me.ComboItem3.Text = "None"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(246, 131)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Column 4:"
        '
        'ComboBoxCol3
        '
        Me.ComboBoxCol3.DisplayMember = "Text"
        Me.ComboBoxCol3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxCol3.FormattingEnabled = True
        Me.ComboBoxCol3.ItemHeight = 14
        Me.ComboBoxCol3.Items.AddRange(New Object() {Me.ComboItem22, Me.ComboItem23, Me.ComboItem24, Me.ComboItem25, Me.ComboItem26, Me.ComboItem27, Me.ComboItem2})
        Me.ComboBoxCol3.Location = New System.Drawing.Point(74, 179)
        Me.ComboBoxCol3.Name = "ComboBoxCol3"
        Me.ComboBoxCol3.Size = New System.Drawing.Size(135, 20)
        Me.ComboBoxCol3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxCol3.TabIndex = 10
        Me.ComboBoxCol3.Text = "Classifications"
        '
        'ComboItem22
        '
        Me.ComboItem22.Text = "Words"
        '
        'ComboItem23
        '
        Me.ComboItem23.Text = "Levels"
        '
        'ComboItem24
        '
        Me.ComboItem24.Text = "Classifications"
        '
        'ComboItem25
        '
        Me.ComboItem25.Text = "Clues 1"
        '
        'ComboItem26
        '
        Me.ComboItem26.Text = "Clues 2"
        '
        'ComboItem27
        '
        Me.ComboItem27.Text = "Clues 3"
        '
        'ComboItem2
        '
        Me.ComboItem2.Text = "None"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 183)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Column 3:"
        '
        'ComboBoxCol2
        '
        Me.ComboBoxCol2.DisplayMember = "Text"
        Me.ComboBoxCol2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxCol2.FormattingEnabled = True
        Me.ComboBoxCol2.ItemHeight = 14
        Me.ComboBoxCol2.Items.AddRange(New Object() {Me.ComboItem16, Me.ComboItem17, Me.ComboItem18, Me.ComboItem19, Me.ComboItem20, Me.ComboItem21, Me.ComboItem1})
        Me.ComboBoxCol2.Location = New System.Drawing.Point(74, 153)
        Me.ComboBoxCol2.Name = "ComboBoxCol2"
        Me.ComboBoxCol2.Size = New System.Drawing.Size(135, 20)
        Me.ComboBoxCol2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxCol2.TabIndex = 8
        Me.ComboBoxCol2.Text = "Levels"
        '
        'ComboItem16
        '
        Me.ComboItem16.Text = "Words"
        '
        'ComboItem17
        '
        Me.ComboItem17.Text = "Levels"
        '
        'ComboItem18
        '
        Me.ComboItem18.Text = "Classifications"
        '
        'ComboItem19
        '
        Me.ComboItem19.Text = "Clues 1"
        '
        'ComboItem20
        '
        Me.ComboItem20.Text = "Clues 2"
        '
        'ComboItem21
        '
        Me.ComboItem21.Text = "Clues 3"
        '
        'ComboItem1
        '
        Me.ComboItem1.Text = "None"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 157)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Column 2:"
        '
        'ComboBoxCol1
        '
        Me.ComboBoxCol1.DisplayMember = "Text"
        Me.ComboBoxCol1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxCol1.FormattingEnabled = True
        Me.ComboBoxCol1.ItemHeight = 14
        Me.ComboBoxCol1.Items.AddRange(New Object() {Me.ComboItemWord, Me.ComboItemLevel, Me.ComboItemClassification, Me.ComboItemClue1, Me.ComboItemClue2, Me.ComboItemClue3, Me.ComboItemNone})
        Me.ComboBoxCol1.Location = New System.Drawing.Point(74, 127)
        Me.ComboBoxCol1.Name = "ComboBoxCol1"
        Me.ComboBoxCol1.Size = New System.Drawing.Size(135, 20)
        Me.ComboBoxCol1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxCol1.TabIndex = 6
        Me.ComboBoxCol1.Text = "Words"
        '
        'ComboItemWord
        '
        Me.ComboItemWord.Text = "Words"
        '
        'ComboItemLevel
        '
        Me.ComboItemLevel.Text = "Levels"
        '
        'ComboItemClassification
        '
        Me.ComboItemClassification.Text = "Classifications"
        '
        'ComboItemClue1
        '
        Me.ComboItemClue1.Text = "Clues 1"
        '
        'ComboItemClue2
        '
        Me.ComboItemClue2.Text = "Clues 2"
        '
        'ComboItemClue3
        '
        Me.ComboItemClue3.Text = "Clues 3"
        '
        'ComboItemNone
        '
        Me.ComboItemNone.Text = "None"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 131)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Column 1:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Delimiter:"
        '
        'ComboBoxDelimiter
        '
        Me.ComboBoxDelimiter.DisplayMember = "Text"
        Me.ComboBoxDelimiter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxDelimiter.FormattingEnabled = True
        Me.ComboBoxDelimiter.ItemHeight = 14
        Me.ComboBoxDelimiter.Items.AddRange(New Object() {Me.ComboItemPipe, Me.ComboItemOblique, Me.ComboItemComma, Me.ComboItemSemiColon, Me.ComboItemTab})
        Me.ComboBoxDelimiter.Location = New System.Drawing.Point(16, 83)
        Me.ComboBoxDelimiter.Name = "ComboBoxDelimiter"
        Me.ComboBoxDelimiter.Size = New System.Drawing.Size(119, 20)
        Me.ComboBoxDelimiter.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ComboBoxDelimiter.TabIndex = 4
        Me.ComboBoxDelimiter.Text = "Pipe ' | '"
        '
        'ComboItemPipe
        '
        Me.ComboItemPipe.Text = "Pipe  ' | ' "
        '
        'ComboItemOblique
        '
        Me.ComboItemOblique.Text = "Oblique  ' / ' "
        '
        'ComboItemComma
        '
        Me.ComboItemComma.Text = "Comma  ' , ' "
        '
        'ComboItemSemiColon
        '
        Me.ComboItemSemiColon.Text = "Semi-colon  ' ; ' "
        '
        'ComboItemTab
        '
        Me.ComboItemTab.Text = "Tab"
        '
        'ButtonOk
        '
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(334, 241)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 1
        Me.ButtonOk.Text = "Import"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(415, 241)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.System)
        Me.SuperTooltip1.HoverDelayMultiplier = 1
        Me.SuperTooltip1.IgnoreFormActiveState = True
        Me.SuperTooltip1.LicenseKey = "00000000-0000-0000-0000-000000000000"
        Me.SuperTooltip1.MinimumTooltipSize = New System.Drawing.Size(215, 24)
        Me.SuperTooltip1.TooltipDuration = 60
        '
        'FormImportWordList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 271)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.PanelEx2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormImportWordList"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Wordlist"
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ComboBoxCol6 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem40 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem41 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem42 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem43 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem44 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem45 As DevComponents.Editors.ComboItem
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCol5 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem34 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem35 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem36 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem37 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem38 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem39 As DevComponents.Editors.ComboItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCol4 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem28 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem29 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem30 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem31 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem32 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem33 As DevComponents.Editors.ComboItem
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCol3 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem22 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem23 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem24 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem25 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem26 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem27 As DevComponents.Editors.ComboItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCol2 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem16 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem17 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem18 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem19 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem20 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem21 As DevComponents.Editors.ComboItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCol1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItemWord As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemLevel As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemClassification As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemClue1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemClue2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemClue3 As DevComponents.Editors.ComboItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxDelimiter As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItemPipe As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemOblique As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemComma As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemSemiColon As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemTab As DevComponents.Editors.ComboItem
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ButtonFile As System.Windows.Forms.Button
    Friend WithEvents TextBoxFile As System.Windows.Forms.TextBox
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemNone As DevComponents.Editors.ComboItem
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
End Class
