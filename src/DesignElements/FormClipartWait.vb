' A wait dialog, shown in the system message box font, whose circular progress indicator runs from
' load until the form closes.
Imports System.Windows.Forms.Form
Imports System.Drawing.SystemFonts

Namespace DesignElements
Public Class FormClipartWait

    Public Sub New()
        InitializeComponent()
        Dim ff As Font = MessageBoxFont
        ' Builds a separate Font from the system font's name, size and style.
        Me.Font = New Font(ff.Name, ff.Size, ff.Style)

    End Sub

    Private Sub FormClipartWait_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CircularProgress1.IsRunning = True
    End Sub

    Private Sub FormClipartWait_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CircularProgress1.IsRunning = False
    End Sub

End Class
End Namespace
