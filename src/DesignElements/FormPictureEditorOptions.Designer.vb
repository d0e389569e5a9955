Namespace DesignElements
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPictureEditorOptions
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
        Me.LabelDefaultSize = New System.Windows.Forms.Label()
        Me.NumericUpDefaultSize = New System.Windows.Forms.NumericUpDown()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        CType(Me.NumericUpDefaultSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelDefaultSize
        '
        Me.LabelDefaultSize.Location = New System.Drawing.Point(12, 16)
        Me.LabelDefaultSize.Size = New System.Drawing.Size(260, 18)
        Me.LabelDefaultSize.Name = "LabelDefaultSize"
        Me.LabelDefaultSize.Text = "Largest size of an imported picture (pixels):"
        '
        'NumericUpDefaultSize
        '
        Me.NumericUpDefaultSize.Location = New System.Drawing.Point(12, 40)
        Me.NumericUpDefaultSize.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDefaultSize.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumericUpDefaultSize.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumericUpDefaultSize.Name = "NumericUpDefaultSize"
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(116, 110)
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(197, 110)
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Text = "Cancel"
        '
        'FormPictureEditorOptions
        '
        Me.AcceptButton = Me.ButtonOk
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(284, 145)
        Me.Controls.Add(Me.LabelDefaultSize)
        Me.Controls.Add(Me.NumericUpDefaultSize)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPictureEditorOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Picture Editor Options"
        CType(Me.NumericUpDefaultSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelDefaultSize As System.Windows.Forms.Label
    Friend WithEvents NumericUpDefaultSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
End Namespace
