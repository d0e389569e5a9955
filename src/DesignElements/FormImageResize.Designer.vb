Namespace DesignElements
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImageResize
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
        Me.LabelWidth = New System.Windows.Forms.Label()
        Me.NumericUpDownWidth = New System.Windows.Forms.NumericUpDown()
        Me.LabelHeight = New System.Windows.Forms.Label()
        Me.NumericUpDownHeight = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxMaintainRatio = New System.Windows.Forms.CheckBox()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelWidth
        '
        Me.LabelWidth.Location = New System.Drawing.Point(12, 16)
        Me.LabelWidth.Size = New System.Drawing.Size(80, 18)
        Me.LabelWidth.Name = "LabelWidth"
        Me.LabelWidth.Text = "Width:"
        '
        'NumericUpDownWidth
        '
        Me.NumericUpDownWidth.Location = New System.Drawing.Point(100, 14)
        Me.NumericUpDownWidth.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDownWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDownWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownWidth.Name = "NumericUpDownWidth"
        '
        'LabelHeight
        '
        Me.LabelHeight.Location = New System.Drawing.Point(12, 46)
        Me.LabelHeight.Size = New System.Drawing.Size(80, 18)
        Me.LabelHeight.Name = "LabelHeight"
        Me.LabelHeight.Text = "Height:"
        '
        'NumericUpDownHeight
        '
        Me.NumericUpDownHeight.Location = New System.Drawing.Point(100, 44)
        Me.NumericUpDownHeight.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDownHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDownHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownHeight.Name = "NumericUpDownHeight"
        '
        'CheckBoxMaintainRatio
        '
        Me.CheckBoxMaintainRatio.Location = New System.Drawing.Point(12, 76)
        Me.CheckBoxMaintainRatio.Size = New System.Drawing.Size(200, 20)
        Me.CheckBoxMaintainRatio.Checked = True
        Me.CheckBoxMaintainRatio.Name = "CheckBoxMaintainRatio"
        Me.CheckBoxMaintainRatio.Text = "Keep the proportions"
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
        'FormImageResize
        '
        Me.AcceptButton = Me.ButtonOk
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(284, 145)
        Me.Controls.Add(Me.LabelWidth)
        Me.Controls.Add(Me.NumericUpDownWidth)
        Me.Controls.Add(Me.LabelHeight)
        Me.Controls.Add(Me.NumericUpDownHeight)
        Me.Controls.Add(Me.CheckBoxMaintainRatio)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormImageResize"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Resize Picture"
        CType(Me.NumericUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelWidth As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelHeight As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxMaintainRatio As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
End Namespace
