Namespace Basic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomThesaurusControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MyReplaceTextBox = New System.Windows.Forms.TextBox()
        Me.MyLabel1 = New System.Windows.Forms.Label()
        Me.MyLookedUpList = New System.Windows.Forms.ComboBox()
        Me.MyLabel2 = New System.Windows.Forms.Label()
        Me.MyMeaningsListBox = New System.Windows.Forms.ListBox()
        Me.MySynonymsListBox = New System.Windows.Forms.ListBox()
        Me.MyLabel3 = New System.Windows.Forms.Label()
        Me.MyLookupButton = New System.Windows.Forms.Button()
        Me.MyCancelButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.MyReplaceButton = New System.Windows.Forms.Button()
        Me.MyPreviousButton = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonFind = New System.Windows.Forms.Button()
        Me.ButtonCopy = New System.Windows.Forms.Button()
        Me.TextBoxSearch = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MyReplaceTextBox
        '
        Me.MyReplaceTextBox.Location = New System.Drawing.Point(212, 27)
        Me.MyReplaceTextBox.Name = "MyReplaceTextBox"
        Me.MyReplaceTextBox.Size = New System.Drawing.Size(144, 20)
        Me.MyReplaceTextBox.TabIndex = 4
        '
        'MyLabel1
        '
        Me.MyLabel1.AutoSize = True
        Me.MyLabel1.Location = New System.Drawing.Point(9, 11)
        Me.MyLabel1.Name = "MyLabel1"
        Me.MyLabel1.Size = New System.Drawing.Size(49, 13)
        Me.MyLabel1.TabIndex = 0
        Me.MyLabel1.Text = "Loo&k up:"
        '
        'MyLookedUpList
        '
        Me.MyLookedUpList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyLookedUpList.Location = New System.Drawing.Point(12, 194)
        Me.MyLookedUpList.Name = "MyLookedUpList"
        Me.MyLookedUpList.Size = New System.Drawing.Size(95, 21)
        Me.MyLookedUpList.TabIndex = 14
        Me.MyLookedUpList.Visible = False
        '
        'MyLabel2
        '
        Me.MyLabel2.AutoSize = True
        Me.MyLabel2.Location = New System.Drawing.Point(9, 55)
        Me.MyLabel2.Name = "MyLabel2"
        Me.MyLabel2.Size = New System.Drawing.Size(56, 13)
        Me.MyLabel2.TabIndex = 7
        Me.MyLabel2.Text = "&Meanings:"
        '
        'MyMeaningsListBox
        '
        Me.MyMeaningsListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyMeaningsListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyMeaningsListBox.IntegralHeight = False
        Me.MyMeaningsListBox.Location = New System.Drawing.Point(1, 1)
        Me.MyMeaningsListBox.Name = "MyMeaningsListBox"
        Me.MyMeaningsListBox.Size = New System.Drawing.Size(174, 108)
        Me.MyMeaningsListBox.TabIndex = 0
        '
        'MySynonymsListBox
        '
        Me.MySynonymsListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MySynonymsListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MySynonymsListBox.IntegralHeight = False
        Me.MySynonymsListBox.Location = New System.Drawing.Point(1, 1)
        Me.MySynonymsListBox.Name = "MySynonymsListBox"
        Me.MySynonymsListBox.Size = New System.Drawing.Size(206, 108)
        Me.MySynonymsListBox.TabIndex = 0
        '
        'MyLabel3
        '
        Me.MyLabel3.AutoSize = True
        Me.MyLabel3.Location = New System.Drawing.Point(209, 11)
        Me.MyLabel3.Name = "MyLabel3"
        Me.MyLabel3.Size = New System.Drawing.Size(54, 13)
        Me.MyLabel3.TabIndex = 3
        Me.MyLabel3.Text = "Selection:"
        '
        'MyLookupButton
        '
        Me.MyLookupButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MyLookupButton.Location = New System.Drawing.Point(112, 192)
        Me.MyLookupButton.Name = "MyLookupButton"
        Me.MyLookupButton.Size = New System.Drawing.Size(75, 23)
        Me.MyLookupButton.TabIndex = 13
        Me.MyLookupButton.Text = "&Look Up"
        Me.MyLookupButton.Visible = False
        '
        'MyCancelButton
        '
        Me.MyCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.MyCancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MyCancelButton.Location = New System.Drawing.Point(345, 192)
        Me.MyCancelButton.Name = "MyCancelButton"
        Me.MyCancelButton.Size = New System.Drawing.Size(75, 23)
        Me.MyCancelButton.TabIndex = 11
        Me.MyCancelButton.Text = "&Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(209, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "&Synonyms:"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.MyMeaningsListBox)
        Me.PanelEx1.Location = New System.Drawing.Point(12, 71)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx1.Size = New System.Drawing.Size(176, 110)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 8
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.MySynonymsListBox)
        Me.PanelEx2.Location = New System.Drawing.Point(212, 71)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx2.Size = New System.Drawing.Size(208, 110)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 10
        '
        'MyReplaceButton
        '
        Me.MyReplaceButton.BackColor = System.Drawing.SystemColors.Control
        Me.MyReplaceButton.Image = My.Resources.insert16
        Me.MyReplaceButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MyReplaceButton.Location = New System.Drawing.Point(362, 23)
        Me.MyReplaceButton.Name = "MyReplaceButton"
        Me.MyReplaceButton.Size = New System.Drawing.Size(26, 26)
        Me.MyReplaceButton.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.MyReplaceButton, "Insert the selection.")
        Me.MyReplaceButton.UseVisualStyleBackColor = False
        '
        'MyPreviousButton
        '
        Me.MyPreviousButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MyPreviousButton.Location = New System.Drawing.Point(193, 192)
        Me.MyPreviousButton.Name = "MyPreviousButton"
        Me.MyPreviousButton.Size = New System.Drawing.Size(75, 23)
        Me.MyPreviousButton.TabIndex = 12
        Me.MyPreviousButton.Text = "&Previous"
        Me.MyPreviousButton.Visible = False
        '
        'ButtonFind
        '
        Me.ButtonFind.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFind.Image = My.Resources.Search16
        Me.ButtonFind.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonFind.Location = New System.Drawing.Point(161, 23)
        Me.ButtonFind.Name = "ButtonFind"
        Me.ButtonFind.Size = New System.Drawing.Size(26, 26)
        Me.ButtonFind.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ButtonFind, "Look up the entered word.")
        Me.ButtonFind.UseVisualStyleBackColor = False
        '
        'ButtonCopy
        '
        Me.ButtonCopy.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCopy.Image = My.Resources.Copy16
        Me.ButtonCopy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonCopy.Location = New System.Drawing.Point(393, 23)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(26, 26)
        Me.ButtonCopy.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.ButtonCopy, "Copy the selection to the clipboard.")
        Me.ButtonCopy.UseVisualStyleBackColor = False
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.Location = New System.Drawing.Point(12, 27)
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(143, 20)
        Me.TextBoxSearch.TabIndex = 1
        '
        'CustomThesaurusControl
        '
        Me.Controls.Add(Me.ButtonCopy)
        Me.Controls.Add(Me.MyReplaceButton)
        Me.Controls.Add(Me.ButtonFind)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.Controls.Add(Me.MyPreviousButton)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MyCancelButton)
        Me.Controls.Add(Me.MyLookupButton)
        Me.Controls.Add(Me.MyLabel3)
        Me.Controls.Add(Me.MyLabel2)
        Me.Controls.Add(Me.MyLookedUpList)
        Me.Controls.Add(Me.MyLabel1)
        Me.Controls.Add(Me.MyReplaceTextBox)
        Me.Name = "CustomThesaurusControl"
        Me.Size = New System.Drawing.Size(432, 224)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MyReplaceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MyLabel1 As System.Windows.Forms.Label
    Friend WithEvents MyLookedUpList As System.Windows.Forms.ComboBox
    Friend WithEvents MyLabel2 As System.Windows.Forms.Label
    Friend WithEvents MyMeaningsListBox As System.Windows.Forms.ListBox
    Friend WithEvents MySynonymsListBox As System.Windows.Forms.ListBox
    Friend WithEvents MyLabel3 As System.Windows.Forms.Label
    Friend WithEvents MyLookupButton As System.Windows.Forms.Button
    Friend WithEvents MyCancelButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents MyReplaceButton As System.Windows.Forms.Button
    Friend WithEvents MyPreviousButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonFind As System.Windows.Forms.Button
    Friend WithEvents TextBoxSearch As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCopy As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
End Class
End Namespace
