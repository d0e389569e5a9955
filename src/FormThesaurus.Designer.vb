<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormThesaurus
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
        Me.components = New System.ComponentModel.Container
        Me.ListBoxMeanings = New System.Windows.Forms.ListBox
        Me.ListBoxSynonyms = New System.Windows.Forms.ListBox
        Me.TextBoxSearch = New System.Windows.Forms.TextBox
        Me.TextBoxSelection = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonCopy = New System.Windows.Forms.Button
        Me.ButtonLookUp = New System.Windows.Forms.Button
        Me.MyReplaceButton = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBoxMeanings
        '
        Me.ListBoxMeanings.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxMeanings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxMeanings.FormattingEnabled = True
        Me.ListBoxMeanings.IntegralHeight = False
        Me.ListBoxMeanings.Location = New System.Drawing.Point(1, 1)
        Me.ListBoxMeanings.Name = "ListBoxMeanings"
        Me.ListBoxMeanings.Size = New System.Drawing.Size(174, 108)
        Me.ListBoxMeanings.TabIndex = 0
        '
        'ListBoxSynonyms
        '
        Me.ListBoxSynonyms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxSynonyms.FormattingEnabled = True
        Me.ListBoxSynonyms.IntegralHeight = False
        Me.ListBoxSynonyms.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxSynonyms.Name = "ListBoxSynonyms"
        Me.ListBoxSynonyms.Size = New System.Drawing.Size(207, 110)
        Me.ListBoxSynonyms.TabIndex = 0
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.Location = New System.Drawing.Point(12, 27)
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(143, 20)
        Me.TextBoxSearch.TabIndex = 1
        '
        'TextBoxSelection
        '
        Me.TextBoxSelection.BackColor = System.Drawing.Color.White
        Me.TextBoxSelection.Location = New System.Drawing.Point(212, 27)
        Me.TextBoxSelection.Name = "TextBoxSelection"
        Me.TextBoxSelection.ReadOnly = True
        Me.TextBoxSelection.Size = New System.Drawing.Size(143, 20)
        Me.TextBoxSelection.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Look up:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(209, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Selection:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Meanings:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(209, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Synonyms:"
        '
        'ButtonCopy
        '
        Me.ButtonCopy.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCopy.Image = My.Resources.Resources.Copy16
        Me.ButtonCopy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonCopy.Location = New System.Drawing.Point(392, 23)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(26, 26)
        Me.ButtonCopy.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.ButtonCopy, "Copy the selection to the clipboard.")
        Me.ButtonCopy.UseVisualStyleBackColor = False
        '
        'ButtonLookUp
        '
        Me.ButtonLookUp.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonLookUp.Image = My.Resources.Resources.Search16
        Me.ButtonLookUp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonLookUp.Location = New System.Drawing.Point(161, 24)
        Me.ButtonLookUp.Name = "ButtonLookUp"
        Me.ButtonLookUp.Size = New System.Drawing.Size(26, 26)
        Me.ButtonLookUp.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ButtonLookUp, "Look up the entered word.")
        Me.ButtonLookUp.UseVisualStyleBackColor = False
        '
        'MyReplaceButton
        '
        Me.MyReplaceButton.BackColor = System.Drawing.SystemColors.Control
        Me.MyReplaceButton.Enabled = False
        Me.MyReplaceButton.Image = My.Resources.Resources.insert16
        Me.MyReplaceButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MyReplaceButton.Location = New System.Drawing.Point(361, 23)
        Me.MyReplaceButton.Name = "MyReplaceButton"
        Me.MyReplaceButton.Size = New System.Drawing.Size(26, 26)
        Me.MyReplaceButton.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.MyReplaceButton, "Insert the selection.")
        Me.MyReplaceButton.UseVisualStyleBackColor = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(344, 191)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 11
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.ListBoxMeanings)
        Me.PanelEx1.Location = New System.Drawing.Point(12, 71)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelEx1.Size = New System.Drawing.Size(176, 110)
        '
        '
        '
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
        Me.PanelEx2.Controls.Add(Me.ListBoxSynonyms)
        Me.PanelEx2.Location = New System.Drawing.Point(212, 71)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(207, 110)
        '
        '
        '
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 10
        '
        'FormThesaurus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(430, 226)
        Me.Controls.Add(Me.MyReplaceButton)
        Me.Controls.Add(Me.ButtonLookUp)
        Me.Controls.Add(Me.ButtonCopy)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxSelection)
        Me.Controls.Add(Me.TextBoxSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormThesaurus"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Thesaurus"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBoxMeanings As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxSynonyms As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxSearch As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSelection As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonCopy As System.Windows.Forms.Button
    Friend WithEvents ButtonLookUp As System.Windows.Forms.Button
    Friend WithEvents MyReplaceButton As System.Windows.Forms.Button
End Class
