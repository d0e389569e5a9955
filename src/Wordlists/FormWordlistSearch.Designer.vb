Namespace Wordlists
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWordlistSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupFiles As System.Windows.Forms.GroupBox
    Friend WithEvents ListBoxFiles As System.Windows.Forms.ListBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonFind As System.Windows.Forms.Button
    Friend WithEvents LabelFolder As System.Windows.Forms.Label
    Friend WithEvents LabelSelect As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxClassification As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLevel As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxWord As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFolder As System.Windows.Forms.TextBox
    Friend WithEvents LabelClassification As System.Windows.Forms.Label
    Friend WithEvents LabelLevel As System.Windows.Forms.Label
    Friend WithEvents LabelWord As System.Windows.Forms.Label
    Friend WithEvents LabelTip As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWordlistSearch))
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonFind = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListBoxFiles = New System.Windows.Forms.ListBox
        Me.LabelFolder = New System.Windows.Forms.Label
        Me.LabelSelect = New System.Windows.Forms.Label
        Me.GroupCriteria = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabelTip = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelClassification = New System.Windows.Forms.Label
        Me.LabelLevel = New System.Windows.Forms.Label
        Me.LabelWord = New System.Windows.Forms.Label
        Me.TextBoxClassification = New System.Windows.Forms.TextBox
        Me.TextBoxLevel = New System.Windows.Forms.TextBox
        Me.TextBoxWord = New System.Windows.Forms.TextBox
        Me.TextBoxFolder = New System.Windows.Forms.TextBox
        Me.ButtonFolder = New System.Windows.Forms.Button
        Me.ListBoxWords = New System.Windows.Forms.ListBox
        Me.LabelRetrievedWords = New System.Windows.Forms.Label
        Me.ButtonClear = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx
        Me.GroupCriteria.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Location = New System.Drawing.Point(592, 354)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "&Cancel"
        '
        'ButtonOk
        '
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOk.Location = New System.Drawing.Point(511, 354)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 1
        Me.ButtonOk.Text = "&OK"
        '
        'ButtonFind
        '
        Me.ButtonFind.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonFind.Location = New System.Drawing.Point(9, 244)
        Me.ButtonFind.Name = "ButtonFind"
        Me.ButtonFind.Size = New System.Drawing.Size(75, 23)
        Me.ButtonFind.TabIndex = 9
        Me.ButtonFind.Text = "&Retrieve"
        Me.ToolTip1.SetToolTip(Me.ButtonFind, "Retrieve words from selected word lists using the critieria above.")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'ListBoxFiles
        '
        Me.ListBoxFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxFiles.IntegralHeight = False
        Me.ListBoxFiles.Location = New System.Drawing.Point(1, 1)
        Me.ListBoxFiles.Name = "ListBoxFiles"
        Me.ListBoxFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxFiles.Size = New System.Drawing.Size(190, 265)
        Me.ListBoxFiles.TabIndex = 0
        '
        'LabelFolder
        '
        Me.LabelFolder.Location = New System.Drawing.Point(6, 4)
        Me.LabelFolder.Name = "LabelFolder"
        Me.LabelFolder.Size = New System.Drawing.Size(116, 13)
        Me.LabelFolder.TabIndex = 0
        Me.LabelFolder.Text = "Word lists folder:"
        '
        'LabelSelect
        '
        Me.LabelSelect.AutoSize = True
        Me.LabelSelect.Location = New System.Drawing.Point(3, 47)
        Me.LabelSelect.Name = "LabelSelect"
        Me.LabelSelect.Size = New System.Drawing.Size(133, 13)
        Me.LabelSelect.TabIndex = 3
        Me.LabelSelect.Text = "Select word lists to search:"
        '
        'GroupCriteria
        '
        Me.GroupCriteria.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GroupCriteria.Controls.Add(Me.Label3)
        Me.GroupCriteria.Controls.Add(Me.ButtonFind)
        Me.GroupCriteria.Controls.Add(Me.LabelTip)
        Me.GroupCriteria.Controls.Add(Me.Label2)
        Me.GroupCriteria.Controls.Add(Me.LabelClassification)
        Me.GroupCriteria.Controls.Add(Me.LabelLevel)
        Me.GroupCriteria.Controls.Add(Me.LabelWord)
        Me.GroupCriteria.Controls.Add(Me.TextBoxClassification)
        Me.GroupCriteria.Controls.Add(Me.TextBoxLevel)
        Me.GroupCriteria.Controls.Add(Me.TextBoxWord)
        Me.GroupCriteria.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupCriteria.Location = New System.Drawing.Point(204, 58)
        Me.GroupCriteria.Name = "GroupCriteria"
        Me.GroupCriteria.Size = New System.Drawing.Size(251, 273)
        Me.GroupCriteria.TabIndex = 5
        Me.GroupCriteria.TabStop = False
        Me.GroupCriteria.Text = "Search Criteria"
        '
        'Label3
        '
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(48, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(197, 65)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "all words" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "words ending with 'ing'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "words with combination 'ei" & _
            "'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "words beginning with h ending with e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelTip
        '
        Me.LabelTip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTip.Location = New System.Drawing.Point(6, 57)
        Me.LabelTip.Name = "LabelTip"
        Me.LabelTip.Size = New System.Drawing.Size(239, 30)
        Me.LabelTip.TabIndex = 2
        Me.LabelTip.Text = "Use the wildcard character (%) to  match any number of characters. For example:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 65)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "%" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%ing" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%ei%" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "h%e"
        '
        'LabelClassification
        '
        Me.LabelClassification.AutoSize = True
        Me.LabelClassification.Location = New System.Drawing.Point(8, 191)
        Me.LabelClassification.Name = "LabelClassification"
        Me.LabelClassification.Size = New System.Drawing.Size(71, 13)
        Me.LabelClassification.TabIndex = 7
        Me.LabelClassification.Text = "Classification:"
        '
        'LabelLevel
        '
        Me.LabelLevel.AutoSize = True
        Me.LabelLevel.Location = New System.Drawing.Point(8, 150)
        Me.LabelLevel.Name = "LabelLevel"
        Me.LabelLevel.Size = New System.Drawing.Size(36, 13)
        Me.LabelLevel.TabIndex = 5
        Me.LabelLevel.Text = "Level:"
        '
        'LabelWord
        '
        Me.LabelWord.AutoSize = True
        Me.LabelWord.Location = New System.Drawing.Point(8, 17)
        Me.LabelWord.Name = "LabelWord"
        Me.LabelWord.Size = New System.Drawing.Size(36, 13)
        Me.LabelWord.TabIndex = 0
        Me.LabelWord.Text = "Word:"
        '
        'TextBoxClassification
        '
        Me.TextBoxClassification.Location = New System.Drawing.Point(9, 207)
        Me.TextBoxClassification.Name = "TextBoxClassification"
        Me.TextBoxClassification.Size = New System.Drawing.Size(236, 20)
        Me.TextBoxClassification.TabIndex = 8
        '
        'TextBoxLevel
        '
        Me.TextBoxLevel.Location = New System.Drawing.Point(9, 166)
        Me.TextBoxLevel.Name = "TextBoxLevel"
        Me.TextBoxLevel.Size = New System.Drawing.Size(236, 20)
        Me.TextBoxLevel.TabIndex = 6
        '
        'TextBoxWord
        '
        Me.TextBoxWord.Location = New System.Drawing.Point(9, 33)
        Me.TextBoxWord.Name = "TextBoxWord"
        Me.TextBoxWord.Size = New System.Drawing.Size(236, 20)
        Me.TextBoxWord.TabIndex = 1
        Me.TextBoxWord.Text = "%"
        '
        'TextBoxFolder
        '
        Me.TextBoxFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxFolder.Location = New System.Drawing.Point(6, 20)
        Me.TextBoxFolder.Name = "TextBoxFolder"
        Me.TextBoxFolder.ReadOnly = True
        Me.TextBoxFolder.Size = New System.Drawing.Size(416, 20)
        Me.TextBoxFolder.TabIndex = 1
        Me.TextBoxFolder.WordWrap = False
        '
        'ButtonFolder
        '
        Me.ButtonFolder.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFolder.Image = My.Resources.Resources.Folder_Open
        Me.ButtonFolder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonFolder.Location = New System.Drawing.Point(431, 17)
        Me.ButtonFolder.Name = "ButtonFolder"
        Me.ButtonFolder.Size = New System.Drawing.Size(24, 24)
        Me.ButtonFolder.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ButtonFolder, "Select folder containing word lists to search.")
        Me.ButtonFolder.UseVisualStyleBackColor = False
        '
        'ListBoxWords
        '
        Me.ListBoxWords.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxWords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxWords.IntegralHeight = False
        Me.ListBoxWords.Location = New System.Drawing.Point(1, 1)
        Me.ListBoxWords.Name = "ListBoxWords"
        Me.ListBoxWords.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxWords.Size = New System.Drawing.Size(191, 264)
        Me.ListBoxWords.TabIndex = 0
        '
        'LabelRetrievedWords
        '
        Me.LabelRetrievedWords.AutoSize = True
        Me.LabelRetrievedWords.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelRetrievedWords.Location = New System.Drawing.Point(461, 47)
        Me.LabelRetrievedWords.Name = "LabelRetrievedWords"
        Me.LabelRetrievedWords.Size = New System.Drawing.Size(99, 13)
        Me.LabelRetrievedWords.TabIndex = 6
        Me.LabelRetrievedWords.Text = "Retrieved words:  0"
        '
        'ButtonClear
        '
        Me.ButtonClear.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonClear.Image = My.Resources.Resources.Clear16
        Me.ButtonClear.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonClear.Location = New System.Drawing.Point(629, 36)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(24, 24)
        Me.ButtonClear.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.ButtonClear, "Clear all retrieved words.")
        Me.ButtonClear.UseVisualStyleBackColor = False
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx1.Controls.Add(Me.ListBoxFiles)
        Me.PanelEx1.Location = New System.Drawing.Point(6, 64)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx1.Size = New System.Drawing.Size(192, 267)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 4
        Me.PanelEx1.Text = "PanelEx1"
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx2.Controls.Add(Me.ListBoxWords)
        Me.PanelEx2.Location = New System.Drawing.Point(461, 65)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx2.Size = New System.Drawing.Size(193, 266)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 7
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx3.Controls.Add(Me.ButtonClear)
        Me.PanelEx3.Controls.Add(Me.GroupCriteria)
        Me.PanelEx3.Controls.Add(Me.ButtonFolder)
        Me.PanelEx3.Controls.Add(Me.LabelFolder)
        Me.PanelEx3.Controls.Add(Me.PanelEx1)
        Me.PanelEx3.Controls.Add(Me.LabelRetrievedWords)
        Me.PanelEx3.Controls.Add(Me.TextBoxFolder)
        Me.PanelEx3.Controls.Add(Me.LabelSelect)
        Me.PanelEx3.Controls.Add(Me.PanelEx2)
        Me.PanelEx3.Location = New System.Drawing.Point(6, 7)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Padding = New System.Windows.Forms.Padding(4)
        Me.PanelEx3.Size = New System.Drawing.Size(661, 338)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 0
        Me.PanelEx3.Text = "PanelEx3"
        '
        'FormWordlistSearch
        '
        Me.AcceptButton = Me.ButtonOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(679, 386)
        Me.Controls.Add(Me.PanelEx3)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWordlistSearch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search and Retrieve"
        Me.GroupCriteria.ResumeLayout(False)
        Me.GroupCriteria.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonFolder As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ListBoxWords As System.Windows.Forms.ListBox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelRetrievedWords As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
End Class
End Namespace
