Partial Public Class FormErrorReport

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Reset Font
        Dim stockFont As System.Drawing.Font = System.Drawing.SystemFonts.MessageBoxFont
        ' This font only lasts until Load, which replaces it with FormWorkspace.Font.
        Me.Font = New Font(stockFont.Name, stockFont.Size, stockFont.Style)

    End Sub

    Private Sub FormErrorReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Resetting the Font
        Me.Font = FormWorkspace.Font
        'Initialize Textbox
        TextBox1.SelectionStart = 0
        TextBox1.SelectionLength = 0
    End Sub

End Class
