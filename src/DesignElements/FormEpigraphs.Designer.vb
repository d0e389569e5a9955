Namespace DesignElements
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEpigraphs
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
        Me.LabelEpigraphs = New System.Windows.Forms.Label()
        Me.ListBoxEpigraphs = New System.Windows.Forms.ListBox()
        Me.LabelSelectedEpigraph = New System.Windows.Forms.Label()
        Me.TextBoxSelectedEpigraph = New System.Windows.Forms.TextBox()
        Me.ButtonRandom = New System.Windows.Forms.Button()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelEpigraphs
        '
        Me.LabelEpigraphs.Location = New System.Drawing.Point(12, 9)
        Me.LabelEpigraphs.Size = New System.Drawing.Size(460, 18)
        Me.LabelEpigraphs.Name = "LabelEpigraphs"
        Me.LabelEpigraphs.Text = "Epigraphs:"
        '
        'ListBoxEpigraphs
        '
        Me.ListBoxEpigraphs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxEpigraphs.HorizontalScrollbar = True
        Me.ListBoxEpigraphs.IntegralHeight = False
        Me.ListBoxEpigraphs.Location = New System.Drawing.Point(12, 30)
        Me.ListBoxEpigraphs.Size = New System.Drawing.Size(460, 200)
        Me.ListBoxEpigraphs.Name = "ListBoxEpigraphs"
        Me.ListBoxEpigraphs.TabIndex = 0
        '
        'LabelSelectedEpigraph
        '
        Me.LabelSelectedEpigraph.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSelectedEpigraph.Location = New System.Drawing.Point(12, 238)
        Me.LabelSelectedEpigraph.Size = New System.Drawing.Size(460, 18)
        Me.LabelSelectedEpigraph.Name = "LabelSelectedEpigraph"
        Me.LabelSelectedEpigraph.Text = "Epigraph to print:"
        '
        'TextBoxSelectedEpigraph
        '
        Me.TextBoxSelectedEpigraph.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSelectedEpigraph.Location = New System.Drawing.Point(12, 259)
        Me.TextBoxSelectedEpigraph.MaxLength = 1000
        Me.TextBoxSelectedEpigraph.Multiline = True
        Me.TextBoxSelectedEpigraph.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxSelectedEpigraph.Size = New System.Drawing.Size(460, 60)
        Me.TextBoxSelectedEpigraph.Name = "TextBoxSelectedEpigraph"
        Me.TextBoxSelectedEpigraph.TabIndex = 1
        '
        'ButtonRandom
        '
        Me.ButtonRandom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonRandom.Location = New System.Drawing.Point(12, 330)
        Me.ButtonRandom.Size = New System.Drawing.Size(100, 23)
        Me.ButtonRandom.Name = "ButtonRandom"
        Me.ButtonRandom.TabIndex = 2
        Me.ButtonRandom.Text = "&Random"
        '
        'ButtonOk
        '
        Me.ButtonOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Location = New System.Drawing.Point(316, 330)
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.TabIndex = 3
        Me.ButtonOk.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(397, 330)
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "Cancel"
        '
        'FormEpigraphs
        '
        Me.AcceptButton = Me.ButtonOk
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(484, 365)
        Me.Controls.Add(Me.LabelEpigraphs)
        Me.Controls.Add(Me.ListBoxEpigraphs)
        Me.Controls.Add(Me.LabelSelectedEpigraph)
        Me.Controls.Add(Me.TextBoxSelectedEpigraph)
        Me.Controls.Add(Me.ButtonRandom)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ButtonCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "FormEpigraphs"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Epigraph"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelEpigraphs As System.Windows.Forms.Label
    Friend WithEvents ListBoxEpigraphs As System.Windows.Forms.ListBox
    Friend WithEvents LabelSelectedEpigraph As System.Windows.Forms.Label
    Friend WithEvents TextBoxSelectedEpigraph As System.Windows.Forms.TextBox
    Friend WithEvents ButtonRandom As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
End Namespace
