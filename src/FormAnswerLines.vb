' A dialog for editing the default answer-line settings (color, width, visibility and dash style)
' kept in FormWorkspace.AppSettings, with a preview line drawn on PictureBox1. Load copies the
' settings into the controls and fields while m_isLoading makes the change handlers exit early,
' then creates the bitmap-backed Graphics and draws the preview once. After that, each control
' handler updates its field and calls DrawPreviewLine. FormClosing writes the values back only
' when DialogResult is OK, and Disposed releases the Graphics and the bitmap.
Option Explicit On 

Public Class FormAnswerLines

    ''' <summary>
    ''' Starts True so handlers fired while Load assigns control values return before touching
    ''' m_graphics, which does not exist yet.
    ''' </summary>
    Private m_isLoading As Boolean = True

    Private m_lineIsVisible As Boolean
    Private m_lineColor As Drawing.Color
    Private m_lineWidth As Single
    Private m_lineDashStyle As Drawing.Drawing2D.DashStyle
    ''' <summary>
    ''' Draws onto the Bitmap held in PictureBox1.Image; it is created in CreatePictureBoxGraphics
    ''' and disposed in the Disposed handler.
    ''' </summary>
    Private m_graphics As Graphics

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim msgBoxFont As Drawing.Font
        msgBoxFont = SystemFonts.MessageBoxFont
        Me.Font = New Drawing.Font(msgBoxFont.Name, msgBoxFont.Size, msgBoxFont.Style)

        ' Keeps the message box font's name and style but fixes the size at 9.75 points.
        LabelInfo.Font = New Drawing.Font(msgBoxFont.Name, 9.75F, msgBoxFont.Style)

    End Sub

    Private Sub FormAnswerLines_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "ProvideLinesAnswers.htm")
    End Sub

    Private Sub FormAnswerLines_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling stops the standard context-help mode, so the help button opens the same topic
        ' as HelpRequested.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "ProvideLinesAnswers.htm")
    End Sub


    Private Sub FormAnswerLines_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'load the default line properties
        ColorPickerButton1.SelectedColor = FormWorkspace.AppSettings.DefaultAnswerLineColor
        m_lineColor = FormWorkspace.AppSettings.DefaultAnswerLineColor
        NumericUpDownLineWidth.Value = FormWorkspace.AppSettings.DefaultAnswerLineWidth
        m_lineWidth = FormWorkspace.AppSettings.DefaultAnswerLineWidth
        CheckBoxVisible.Checked = FormWorkspace.AppSettings.DefaultAnswerLineVisibility
        m_lineIsVisible = FormWorkspace.AppSettings.DefaultAnswerLineVisibility

        'Determine if Dot, Dash, or Solid so we can load the line dash style combo
        Select Case FormWorkspace.AppSettings.DefaultAnswerLineDashStyle
            ' A stored style other than Solid, Dash or Dot matches no case and leaves
            ' m_lineDashStyle at its default value, DashStyle.Solid.
            Case Drawing2D.DashStyle.Solid
                ComboBoxStyle.SelectedText = "Solid"
                m_lineDashStyle = Drawing.Drawing2D.DashStyle.Solid
            Case Drawing2D.DashStyle.Dash
                ComboBoxStyle.SelectedText = "Dash"
                m_lineDashStyle = Drawing.Drawing2D.DashStyle.Dash
            Case Drawing2D.DashStyle.Dot
                ComboBoxStyle.SelectedText = "Dot"
                m_lineDashStyle = Drawing.Drawing2D.DashStyle.Dot

        End Select
        m_isLoading = False
        ' Must run before DrawPreviewLine, which calls m_graphics.Clear.
        CreatePictureBoxGraphics()
        DrawPreviewLine()

    End Sub

    Private Sub FormAnswerLines_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Cancelling leaves AppSettings untouched. CInt rounds the width, using banker's rounding
        ' for halves, so 2.5 is saved as 2.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            FormWorkspace.AppSettings.DefaultAnswerLineColor = ColorPickerButton1.SelectedColor
            FormWorkspace.AppSettings.DefaultAnswerLineWidth = CInt(NumericUpDownLineWidth.Value)
            FormWorkspace.AppSettings.DefaultAnswerLineVisibility = CheckBoxVisible.Checked
            ' Comes from the field rather than the combo, because the field is what Load and the
            ' combo handler keep up to date.
            FormWorkspace.AppSettings.DefaultAnswerLineDashStyle = m_lineDashStyle
        End If

    End Sub



    Private Sub ComboBoxStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxStyle.SelectedIndexChanged
        If m_isLoading Then
            Exit Sub
        End If
        ' Any item text other than these three leaves the previous style in place.
        Select Case ComboBoxStyle.SelectedItem.ToString
            Case "Solid"
                m_lineDashStyle = Drawing2D.DashStyle.Solid
            Case "Dash"
                m_lineDashStyle = Drawing2D.DashStyle.Dash
            Case "Dot"
                m_lineDashStyle = Drawing2D.DashStyle.Dot
        End Select
        DrawPreviewLine()
    End Sub

    Private Sub ColorPickerButton1_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerButton1.SelectedColorChanged
        If m_isLoading Then
            Exit Sub
        End If
        m_lineColor = ColorPickerButton1.SelectedColor
        DrawPreviewLine()

    End Sub

    Private Sub NumericUpDownLineWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDownLineWidth.ValueChanged
        If m_isLoading Then
            Exit Sub
        End If
        ' The preview uses the unrounded Single width, while FormClosing saves a rounded Integer.
        m_lineWidth = CSng(NumericUpDownLineWidth.Value)
        DrawPreviewLine()
    End Sub

    Private Sub CheckBoxVisible_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxVisible.CheckedChanged
        If m_isLoading Then
            Exit Sub
        End If
        ' No field is updated here, because DrawPreviewLine reads CheckBoxVisible.Checked
        ' directly.
        DrawPreviewLine()
    End Sub

    Private Sub CreatePictureBoxGraphics()
        Dim ptSize As Size
        ptSize.Width = PictureBox1.Width
        ptSize.Height = PictureBox1.Height
        Try
            ' A zero width or height makes the Bitmap constructor throw ArgumentException. The
            ' empty Catch lets execution continue with Image unchanged.
            PictureBox1.Image = New Bitmap(ptSize.Width, ptSize.Height)
        Catch ae As ArgumentException

        End Try

        m_graphics = Graphics.FromImage(PictureBox1.Image)

    End Sub

    Private Sub DrawPreviewLine()
        ' Clearing on every call erases the previous line. When the box is unchecked, only the
        ' white background is shown.
        m_graphics.Clear(Color.White)

        If CheckBoxVisible.Checked Then
            Dim pntAnswerLine As Drawing.Pen = Nothing

            ' Dash pattern entries are multiples of the pen width. With a width of 2, the dash
            ' pattern gives 6-pixel dashes and 4-pixel gaps, and the dot pattern gives 2-pixel
            ' dots and 4-pixel gaps.
            Dim dashvalues1() As Single = {3, 2, 3, 2}
            Dim dashvalues2() As Single = {1, 2, 1, 2}

            Try
                ' The box's own Left and Top are added to the coordinates. For example, Left=10,
                ' Width=200, Top=5 and Height=40 give x from 30 to 190 and y=25.
                Dim x1 As Integer = PictureBox1.Left + 20
                Dim x2 As Integer = PictureBox1.Left + PictureBox1.Width - 20
                Dim y1 As Integer = PictureBox1.Top + (PictureBox1.Height \ 2)
                Dim y2 As Integer = PictureBox1.Top + (PictureBox1.Height \ 2)

                pntAnswerLine = New Drawing.Pen(m_lineColor, m_lineWidth)
                Select Case m_lineDashStyle
                    Case Drawing2D.DashStyle.Solid
                        pntAnswerLine.DashStyle = Drawing2D.DashStyle.Solid
                    Case Drawing2D.DashStyle.Dash
                        pntAnswerLine.DashPattern = dashvalues1
                    Case Drawing2D.DashStyle.Dot
                        pntAnswerLine.DashPattern = dashvalues2
                End Select

                m_graphics.DrawLine(pntAnswerLine, x1, y1, x2, y2)


            Finally
                ' The pen is released in Finally, so it is disposed even if DrawLine throws.
                If Not pntAnswerLine Is Nothing Then
                    pntAnswerLine.Dispose()
                End If
            End Try
        End If

        ' Drawing into the Image does not repaint the control, so Refresh is needed to show the
        ' change.
        PictureBox1.Refresh()
    End Sub

    Private Sub FormAnswerLines_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The Graphics is disposed before the bitmap it draws on.
        If m_graphics IsNot Nothing Then
            m_graphics.Dispose()
            m_graphics = Nothing
        End If
        If PictureBox1.Image IsNot Nothing Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
    End Sub
End Class
