<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomGuiView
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
        Me.undoButton = New System.Windows.Forms.Button()
        Me.optionsButton = New System.Windows.Forms.Button()
        Me.cancelCheckButton = New System.Windows.Forms.Button()
        Me.changeAllButton = New System.Windows.Forms.Button()
        Me.changeButton = New System.Windows.Forms.Button()
        Me.suggestionsList = New System.Windows.Forms.ListBox()
        Me.queryWordPane = New System.Windows.Forms.RichTextBox()
        Me.addButton = New System.Windows.Forms.Button()
        Me.ignoreAllButton = New System.Windows.Forms.Button()
        Me.ignoreButton = New System.Windows.Forms.Button()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.notInDictionaryLabel = New System.Windows.Forms.Label()
        Me.suggestionsLabel = New System.Windows.Forms.Label()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'undoButton
        '
        Me.undoButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.undoButton.Location = New System.Drawing.Point(174, 258)
        Me.undoButton.Name = "undoButton"
        Me.undoButton.Size = New System.Drawing.Size(75, 23)
        Me.undoButton.TabIndex = 7
        Me.undoButton.Text = "undoButton"
        Me.undoButton.Visible = False
        '
        'optionsButton
        '
        Me.optionsButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optionsButton.Location = New System.Drawing.Point(12, 340)
        Me.optionsButton.Name = "optionsButton"
        Me.optionsButton.Size = New System.Drawing.Size(75, 23)
        Me.optionsButton.TabIndex = 23
        Me.optionsButton.Text = "optionsButton"
        '
        'cancelCheckButton
        '
        Me.cancelCheckButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelCheckButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cancelCheckButton.Location = New System.Drawing.Point(174, 294)
        Me.cancelCheckButton.Name = "cancelCheckButton"
        Me.cancelCheckButton.Size = New System.Drawing.Size(75, 23)
        Me.cancelCheckButton.TabIndex = 8
        Me.cancelCheckButton.Text = "cancelCheckButton"
        '
        'changeAllButton
        '
        Me.changeAllButton.Enabled = False
        Me.changeAllButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.changeAllButton.Location = New System.Drawing.Point(93, 258)
        Me.changeAllButton.Name = "changeAllButton"
        Me.changeAllButton.Size = New System.Drawing.Size(75, 23)
        Me.changeAllButton.TabIndex = 6
        Me.changeAllButton.Text = "changeAllButton"
        '
        'changeButton
        '
        Me.changeButton.Enabled = False
        Me.changeButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.changeButton.Location = New System.Drawing.Point(12, 258)
        Me.changeButton.Name = "changeButton"
        Me.changeButton.Size = New System.Drawing.Size(75, 23)
        Me.changeButton.TabIndex = 5
        Me.changeButton.Text = "changeButton"
        '
        'suggestionsList
        '
        Me.suggestionsList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.suggestionsList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.suggestionsList.IntegralHeight = False
        Me.suggestionsList.Location = New System.Drawing.Point(1, 1)
        Me.suggestionsList.Name = "suggestionsList"
        Me.suggestionsList.Size = New System.Drawing.Size(235, 98)
        Me.suggestionsList.TabIndex = 0
        '
        'queryWordPane
        '
        Me.queryWordPane.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.queryWordPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.queryWordPane.Location = New System.Drawing.Point(1, 1)
        Me.queryWordPane.Name = "queryWordPane"
        Me.queryWordPane.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.queryWordPane.Size = New System.Drawing.Size(235, 98)
        Me.queryWordPane.TabIndex = 0
        Me.queryWordPane.Text = ""
        '
        'addButton
        '
        Me.addButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.addButton.Location = New System.Drawing.Point(173, 118)
        Me.addButton.Name = "addButton"
        Me.addButton.Size = New System.Drawing.Size(75, 23)
        Me.addButton.TabIndex = 3
        Me.addButton.Text = "addButton"
        '
        'ignoreAllButton
        '
        Me.ignoreAllButton.Location = New System.Drawing.Point(92, 118)
        Me.ignoreAllButton.Name = "ignoreAllButton"
        Me.ignoreAllButton.Size = New System.Drawing.Size(75, 23)
        Me.ignoreAllButton.TabIndex = 2
        Me.ignoreAllButton.Text = "ignoreAllButton"
        '
        'ignoreButton
        '
        Me.ignoreButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ignoreButton.Location = New System.Drawing.Point(11, 118)
        Me.ignoreButton.Name = "ignoreButton"
        Me.ignoreButton.Size = New System.Drawing.Size(75, 23)
        Me.ignoreButton.TabIndex = 1
        Me.ignoreButton.Text = "ignoreButton"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx1.Controls.Add(Me.queryWordPane)
        Me.PanelEx1.Location = New System.Drawing.Point(11, 12)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx1.Size = New System.Drawing.Size(237, 100)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx2.Controls.Add(Me.suggestionsList)
        Me.PanelEx2.Location = New System.Drawing.Point(12, 152)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx2.Size = New System.Drawing.Size(237, 100)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 4
        '
        'notInDictionaryLabel
        '
        Me.notInDictionaryLabel.AutoSize = True
        Me.notInDictionaryLabel.Location = New System.Drawing.Point(110, 345)
        Me.notInDictionaryLabel.Name = "notInDictionaryLabel"
        Me.notInDictionaryLabel.Size = New System.Drawing.Size(39, 13)
        Me.notInDictionaryLabel.TabIndex = 27
        Me.notInDictionaryLabel.Text = "Label1"
        Me.notInDictionaryLabel.Visible = False
        '
        'suggestionsLabel
        '
        Me.suggestionsLabel.AutoSize = True
        Me.suggestionsLabel.Location = New System.Drawing.Point(155, 345)
        Me.suggestionsLabel.Name = "suggestionsLabel"
        Me.suggestionsLabel.Size = New System.Drawing.Size(39, 13)
        Me.suggestionsLabel.TabIndex = 28
        Me.suggestionsLabel.Text = "Label2"
        Me.suggestionsLabel.Visible = False
        '
        'CustomGuiView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cancelCheckButton
        Me.ClientSize = New System.Drawing.Size(259, 329)
        Me.Controls.Add(Me.suggestionsLabel)
        Me.Controls.Add(Me.notInDictionaryLabel)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.undoButton)
        Me.Controls.Add(Me.optionsButton)
        Me.Controls.Add(Me.cancelCheckButton)
        Me.Controls.Add(Me.changeAllButton)
        Me.Controls.Add(Me.changeButton)
        Me.Controls.Add(Me.addButton)
        Me.Controls.Add(Me.ignoreAllButton)
        Me.Controls.Add(Me.ignoreButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(250, 285)
        Me.Name = "CustomGuiView"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Spelling"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents undoButton As System.Windows.Forms.Button
    Private WithEvents optionsButton As System.Windows.Forms.Button
    Private WithEvents cancelCheckButton As System.Windows.Forms.Button
    Private WithEvents changeAllButton As System.Windows.Forms.Button
    Private WithEvents changeButton As System.Windows.Forms.Button
    Private WithEvents suggestionsList As System.Windows.Forms.ListBox
    Private WithEvents queryWordPane As System.Windows.Forms.RichTextBox
    Private WithEvents addButton As System.Windows.Forms.Button
    Private WithEvents ignoreAllButton As System.Windows.Forms.Button
    Private WithEvents ignoreButton As System.Windows.Forms.Button
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents notInDictionaryLabel As System.Windows.Forms.Label
    Friend WithEvents suggestionsLabel As System.Windows.Forms.Label

End Class
