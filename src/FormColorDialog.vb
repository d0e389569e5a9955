' Lets a caller pick a color with a live preview. The caller sets MyColor before showing the form.
' Load copies it into the picker and preview, and each picker change refreshes the preview.
' Closing with OK writes the picked color back into MyColor.
Option Explicit On
Option Strict On

Imports System.Drawing

Public Class FormColorDialog
	Private _myColor As Color = Color.Black
	Public Property MyColor() As Color
		Get
			Return Me._myColor
		End Get
		Set(ByVal value As Color)
			Me._myColor = value
		End Set
	End Property

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Dim oldFont As Font = Drawing.SystemFonts.MessageBoxFont
		' Copies the system message-box font face so the dialog matches standard dialogs; the
		' labels reuse it at larger sizes.
		Me.Font = New Drawing.Font(oldFont.Name, oldFont.Size, oldFont.Style)
		Me.LabelSampleText.Font = New Drawing.Font(oldFont.Name, 20.0, oldFont.Style)
		Me.LabelInfo.Font = New Drawing.Font(oldFont.Name, 10.5, oldFont.Style)

	End Sub
	Private Sub FormColorDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		Me.ColorPickerButton1.SelectedColor = Me.MyColor
		Me.ShowSample(Me.MyColor)
		Me.ForeColor = FontUtilities.GetTextStyleColor()
	End Sub

	Private Sub FormColorDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Only an OK close commits the pick; any other result keeps the color the caller passed
		' in.
		If (Me.DialogResult = System.Windows.Forms.DialogResult.OK) Then
			Me.MyColor = Me.ColorPickerButton1.SelectedColor
		End If
	End Sub

	Private Sub ShowSample(ByVal color As Color)
		Me.LabelSampleText.ForeColor = color
		' Setting both gradient colors to one value gives a solid fill.
		Me.PanelExBorderColor.Style.BackColor1.Color = color
		Me.PanelExBorderColor.Style.BackColor2.Color = color
	End Sub

	Private Sub ColorPickerButton1_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerButton1.SelectedColorChanged
		Me.ShowSample(Me.ColorPickerButton1.SelectedColor)
	End Sub
End Class
