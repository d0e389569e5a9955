' A dialog that edits either a document header or a document footer, picking its mode from the
' window caption that LoadHeaderProperties or LoadFooterProperties sets, so one of them must be
' called before the form is shown. UpdateControls copies a properties object into the controls
' while m_BlockEvents holds back the change handlers, then ShowSample rebuilds the preview label.
' User edits flow through the font, style, size and colour handlers into LabelSampleText. OK or
' Make Default writes the controls back into the loaded object, taking font and text colour from
' the preview label, and defaults are kept as clones in FormWorkspace.AppSettings.
Imports DevComponents.DotNetBar.Controls
Public Class FormDocumentHeaderFooter
    Inherits System.Windows.Forms.Form

#Region "Fields"
    ''' <summary>
    ''' True only while UpdateControls is pushing stored values into controls, so the combo handlers
    ''' neither rebuild the style list nor redraw the sample half way through a load; UpdateControls
    ''' clears it again at its end.
    ''' </summary>
    Private m_BlockEvents As Boolean

    ''' <summary>
    ''' Holds the very object passed to LoadHeaderProperties, so UpdateHeaderProperties changes the
    ''' caller's instance in place, until Load Default swaps in a clone.
    ''' </summary>
    Private _headerProperties As DocumentHeaderProperties
    Private _footerProperties As DocumentFooterProperties

#End Region

#Region "Properties"
    Public Property HeaderProperties() As DocumentHeaderProperties
        Get
            Return _headerProperties
        End Get
        Set(ByVal value As DocumentHeaderProperties)
            _headerProperties = value
        End Set
    End Property

    Public Property FooterProperties() As DocumentFooterProperties
        Get
            Return _footerProperties
        End Get
        Set(ByVal value As DocumentFooterProperties)
            _footerProperties = value
        End Set
    End Property
#End Region

#Region "Constructors"

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set default font for UI
        Dim uiFont As Font = SystemFonts.MessageBoxFont
        ' A new Font is built from the message box font's name, size and style so the form and the
        ' tooltip each get their own instance.
        Me.Font = New Font(uiFont.Name, uiFont.Size, uiFont.Style)
        SuperTooltip1.DefaultFont = New Font(uiFont.Name, uiFont.Size, uiFont.Style) 'Set Supertooltip font to UI font
        ' Fonts and sizes are filled here, before any Load call, because UpdateControls sets the
        ' combos' text and expects these lists to exist.
        ComboBoxExFont.LoadFonts()
        ComboBoxExFont.DropDownWidth = 368
        GetFontSizes()
        SetStyleColors()
    End Sub
#End Region

#Region "HelpFile"
    ''' <summary>
    ''' The caption, set to "Header" by LoadHeaderProperties, chooses the help topic; any other
    ''' caption falls to the footer topic.
    ''' </summary>
    Private Sub FormDocumentHeaderFooter_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        If Me.Text = "Header" Then
            Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "AddAHeader.htm")
        Else
            Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "AddAFooter.htm")
        End If
    End Sub
    Private Sub FormDocumentHeaderFooter_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling stops the default context-help mode, so clicking the title-bar help button
        ' opens the help file at once.
        e.Cancel = True
        If Me.Text = "Header" Then
            Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "AddAHeader.htm")
        Else
            Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "AddAFooter.htm")
        End If
    End Sub
#End Region
#Region "Set Colors"
    Private Sub SetStyleColors()
        Dim myColor As Color = FontUtilities.GetTextStyleColor()
        Me.ForeColor = myColor
    End Sub
#End Region
#Region "Click Events"
    Private Sub ButtonOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        If Me.Text = "Header" Then
            UpdateHeaderProperties()
        Else
            UpdateFooterProperties()
        End If
    End Sub

    ''' <summary>
    ''' The controls are committed to the live object first, then a clone is stored, so later edits
    ''' to the live object do not change the saved default; a caption other than "Header" or
    ''' "Footer" does nothing.
    ''' </summary>
    Private Sub ButtonMakeDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMakeDefault.Click
        If Me.Text = "Header" Then
            UpdateHeaderProperties()
            FormWorkspace.AppSettings.DefaultDocumentHeaderProperties = DirectCast(Me.HeaderProperties.Clone, DocumentHeaderProperties)
        ElseIf Me.Text = "Footer" Then
            UpdateFooterProperties()
            FormWorkspace.AppSettings.DefaultDocumentFooterProperties = DirectCast(Me.FooterProperties.Clone, DocumentFooterProperties)
        End If
    End Sub

    Private Sub ButtonLoadDefaultClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoadDefault.Click
        If Me.Text = "Header" Then
            ' The field is replaced by a clone of the default, so from here on OK writes into this
            ' clone and not into the object the caller passed in; the caller must read
            ' HeaderProperties or FooterProperties back to see it.
            _headerProperties = DirectCast(FormWorkspace.AppSettings.DefaultDocumentHeaderProperties.Clone, DocumentHeaderProperties)
            Me.UpdateControls(_headerProperties)
        Else
            _footerProperties = DirectCast(FormWorkspace.AppSettings.DefaultDocumentFooterProperties.Clone, DocumentFooterProperties)
            Me.UpdateControls(_footerProperties)
        End If
    End Sub
#End Region
#Region "HeaderProperties Implementation"

    Public Sub LoadHeaderProperties(ByVal properties As DocumentHeaderProperties)

        If properties Is Nothing Then Throw New ArgumentNullException("properties")
        _headerProperties = properties
        ' This caption is what every later Header/Footer branch tests, so it must be set before
        ' UpdateControls and before the user can click anything.
        Me.Text = "Header"
        Me.UpdateControls(_headerProperties)

    End Sub
#End Region
#Region "FooterProperties Implementation"

    Public Sub LoadFooterProperties(ByVal properties As DocumentFooterProperties)
        If properties Is Nothing Then Throw New ArgumentNullException("properties")
        _footerProperties = properties
        Me.Text = "Footer"
        Me.UpdateControls(_footerProperties)

    End Sub

#End Region
#Region "Update Header Controls"
    ''' <summary>
    ''' Stored values must fit the designer ranges of the NumericUpDown controls, since setting
    ''' Value outside Minimum and Maximum throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Sub UpdateControls(ByVal properties As DocumentHeaderProperties)

        m_BlockEvents = True
        Me.CheckBoxVisible.Checked = properties.Visible
        ' Any StartPage other than 1 selects the second radio button, which UpdateHeaderProperties
        ' later writes back as 2.
        If properties.StartPage = 1 Then
            Me.RadioButtonStartPage1.Checked = True
        Else
            Me.RadioButtonStartPage2.Checked = True
        End If
        Me.NumericUpDownPadding.Value = properties.Padding
        Me.TextBoxLeft.Text = properties.Fields.Field1
        Me.TextBoxCenter.Text = properties.Fields.Field2
        Me.TextBoxRight.Text = properties.Fields.Field3
        Me.ComboBoxExFont.Text = properties.Fields.MyFont.Name
        ' The font name is set first so the style list is built for that family; GetFontStyles may
        ' pick its own entry, which the next line then overrides with the stored style.
        Me.GetFontStyles(properties.Fields.MyFont.Name)
        ' FontStyle.ToString gives the same text as the list entries, e.g. Bold Or Italic gives
        ' "Bold, Italic", which GetFontStyleFromString maps back.
        Me.ComboBoxExStyles.Text = properties.Fields.MyFont.Style.ToString
        Me.ComboBoxExSizes.Text = CStr(properties.Fields.MyFont.Size)
        Me.CheckBoxLineVisible.Checked = properties.Line.Visible
        Me.NumericUpDownLineWidth.Value = properties.Line.LineWidth
        Me.NumericUpDownLinePadding.Value = properties.Line.LinePadding
        ' Only the colour assignments are guarded; an ArgumentException leaves the pickers at
        ' their previous colours while the other controls are already set and the sample is still
        ' drawn.
        Try
            Me.ColorPickerButton1.SelectedColor = properties.Fields.MyColor
            Me.ColorPickerButton2.SelectedColor = properties.Line.MyColor
        Catch ex As ArgumentException
            'continue - this can happen if a document is copy/pasted from somthing else
        End Try
        ' The sample font is rebuilt from the combo texts, and that label font is what is later
        ' saved, so a load then OK re-creates the font from name, style and size.
        Me.ShowSample()
        m_BlockEvents = False

    End Sub
#End Region
#Region "Update Footer Controls"
    ''' <summary>
    ''' Mirrors the header overload line for line; both must be changed together to keep the two
    ''' modes in step.
    ''' </summary>
    Friend Sub UpdateControls(ByVal properties As DocumentFooterProperties)

        m_BlockEvents = True
        Me.CheckBoxVisible.Checked = properties.Visible
        If properties.StartPage = 1 Then
            Me.RadioButtonStartPage1.Checked = True
        Else
            Me.RadioButtonStartPage2.Checked = True
        End If
        Me.NumericUpDownPadding.Value = properties.Padding
        Me.TextBoxLeft.Text = properties.Fields.Field1
        Me.TextBoxCenter.Text = properties.Fields.Field2
        Me.TextBoxRight.Text = properties.Fields.Field3
        Me.ComboBoxExFont.Text = properties.Fields.MyFont.Name
        Me.GetFontStyles(properties.Fields.MyFont.Name)
        Me.ComboBoxExStyles.Text = properties.Fields.MyFont.Style.ToString
        Me.ComboBoxExSizes.Text = CStr(properties.Fields.MyFont.Size)
        Me.CheckBoxLineVisible.Checked = properties.Line.Visible
        Me.NumericUpDownLineWidth.Value = properties.Line.LineWidth
        Me.NumericUpDownLinePadding.Value = properties.Line.LinePadding
        Try
            Me.ColorPickerButton1.SelectedColor = properties.Fields.MyColor
            Me.ColorPickerButton2.SelectedColor = properties.Line.MyColor
        Catch ex As ArgumentException
            'continue - this can happen if a document is copy/pasted from somthing else
        End Try
        Me.ShowSample()
        m_BlockEvents = False
    End Sub
#End Region
    Private Sub CheckBoxVisibleCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxVisible.CheckedChanged

    End Sub
#Region "Update Header Properties"

    ''' <summary>
    ''' Returns silently if no header was loaded. Font and text colour are read from LabelSampleText
    ''' rather than the combos, so only values ShowSample last accepted are stored; an invalid size
    ''' left in the box saves the previous valid font.
    ''' </summary>
    Public Sub UpdateHeaderProperties()

        If Me.HeaderProperties Is Nothing Then Return
        Me.HeaderProperties.Visible = Me.CheckBoxVisible.Checked
        If Me.RadioButtonStartPage1.Checked = True Then
            Me.HeaderProperties.StartPage = 1
        Else
            Me.HeaderProperties.StartPage = 2
        End If
        Me.HeaderProperties.Padding = Me.NumericUpDownPadding.Value
        Me.HeaderProperties.Fields.Field1 = Me.TextBoxLeft.Text
        Me.HeaderProperties.Fields.Field2 = Me.TextBoxCenter.Text
        Me.HeaderProperties.Fields.Field3 = Me.TextBoxRight.Text
        Me.HeaderProperties.Fields.MyFont = Me.LabelSampleText.Font
        Me.HeaderProperties.Fields.MyColor = Me.LabelSampleText.ForeColor
        Me.HeaderProperties.Line.Visible = Me.CheckBoxLineVisible.Checked
        Me.HeaderProperties.Line.LineWidth = Me.NumericUpDownLineWidth.Value
        Me.HeaderProperties.Line.LinePadding = Me.NumericUpDownLinePadding.Value
        ' The line colour comes straight from the second picker, while the text colour reaches the
        ' label from the first picker through ShowSample or SelectedColorChanged.
        Me.HeaderProperties.Line.MyColor = Me.ColorPickerButton2.SelectedColor

    End Sub
#End Region
#Region "Update Footer Properties"

    Public Sub UpdateFooterProperties()

        ' Returns silently if no footer was loaded; the footer fields are copied exactly as in
        ' UpdateHeaderProperties.
        If Me.FooterProperties Is Nothing Then Return
        Me.FooterProperties.Visible = Me.CheckBoxVisible.Checked
        If Me.RadioButtonStartPage1.Checked = True Then
            Me.FooterProperties.StartPage = 1
        Else
            Me.FooterProperties.StartPage = 2
        End If
        Me.FooterProperties.Padding = Me.NumericUpDownPadding.Value
        Me.FooterProperties.Fields.Field1 = Me.TextBoxLeft.Text
        Me.FooterProperties.Fields.Field2 = Me.TextBoxCenter.Text
        Me.FooterProperties.Fields.Field3 = Me.TextBoxRight.Text
        Me.FooterProperties.Fields.MyFont = Me.LabelSampleText.Font
        Me.FooterProperties.Fields.MyColor = Me.LabelSampleText.ForeColor
        Me.FooterProperties.Line.Visible = Me.CheckBoxLineVisible.Checked
        Me.FooterProperties.Line.LineWidth = Me.NumericUpDownLineWidth.Value
        Me.FooterProperties.Line.LinePadding = Me.NumericUpDownLinePadding.Value
        Me.FooterProperties.Line.MyColor = Me.ColorPickerButton2.SelectedColor


    End Sub
#End Region

#Region "Font Styles"
    ''' <summary>
    ''' Rebuilds the style list for a family. There is no Catch, so an exception from a family name
    ''' that cannot be created goes to the caller once Finally has disposed what was made.
    ''' </summary>
    Private Sub GetFontStyles(ByVal fontName As String)

        Dim ff As FontFamily = Nothing
        Dim CurrentStyle As String, StyleChanged As Boolean
        Try
            ' The current style text is remembered so switching fonts keeps, say, "Bold" when the
            ' new family also offers it.
            CurrentStyle = Me.ComboBoxExStyles.Text
            ff = New FontFamily(fontName)
            Me.ComboBoxExStyles.Items.Clear()
            If ff.IsStyleAvailable(Drawing.FontStyle.Regular) Then
                Me.ComboBoxExStyles.Items.Add(FontStyle.Regular.ToString)
            End If
            If ff.IsStyleAvailable(Drawing.FontStyle.Italic) Then
                Me.ComboBoxExStyles.Items.Add(FontStyle.Italic.ToString)
            End If
            If ff.IsStyleAvailable(Drawing.FontStyle.Bold) Then
                Me.ComboBoxExStyles.Items.Add(FontStyle.Bold.ToString)
            End If
            If ff.IsStyleAvailable(Drawing.FontStyle.Italic) And ff.IsStyleAvailable(Drawing.FontStyle.Bold) Then
                Me.ComboBoxExStyles.Items.Add(FontStyle.Bold.ToString + ", " + FontStyle.Italic.ToString)
            End If
            Dim I As Integer
            ' Example: current "Bold, Italic" and a family without Bold gives the list Regular,
            ' Italic; nothing matches, so index 0, "Regular", is chosen. A family without Regular
            ' would start with Italic instead.
            For I = 0 To Me.ComboBoxExStyles.Items.Count - 1
                If Me.ComboBoxExStyles.Items(I).ToString = CurrentStyle Then
                    Me.ComboBoxExStyles.Text = CurrentStyle
                    StyleChanged = True
                    Exit For
                End If
            Next
            If StyleChanged = False Then
                If Me.ComboBoxExStyles.Items.Count > 0 Then
                    ' Setting SelectedIndex raises SelectedIndexChanged, which redraws the sample
                    ' unless m_BlockEvents is set.
                    Me.ComboBoxExStyles.SelectedIndex = 0
                End If
            End If
        Finally
            If ff IsNot Nothing Then ff.Dispose()
        End Try

    End Sub
#End Region
#Region "Font Sizes"
    Private Sub GetFontSizes()
        ' Sizes are added as Integer items, so 8 shows as "8"; the list 8 to 72 lies inside the 4
        ' to 144 range FontSizeOk accepts, and other sizes can be typed.
        Me.ComboBoxExSizes.Items.Add(8)
        Me.ComboBoxExSizes.Items.Add(9)
        Me.ComboBoxExSizes.Items.Add(10)
        Me.ComboBoxExSizes.Items.Add(11)
        Me.ComboBoxExSizes.Items.Add(12)
        Me.ComboBoxExSizes.Items.Add(13)
        Me.ComboBoxExSizes.Items.Add(14)
        Me.ComboBoxExSizes.Items.Add(15)
        Me.ComboBoxExSizes.Items.Add(16)
        Me.ComboBoxExSizes.Items.Add(18)
        Me.ComboBoxExSizes.Items.Add(20)
        Me.ComboBoxExSizes.Items.Add(22)
        Me.ComboBoxExSizes.Items.Add(24)
        Me.ComboBoxExSizes.Items.Add(26)
        Me.ComboBoxExSizes.Items.Add(28)
        Me.ComboBoxExSizes.Items.Add(36)
        Me.ComboBoxExSizes.Items.Add(48)
        Me.ComboBoxExSizes.Items.Add(72)
    End Sub
#End Region
#Region "Sample Text"
    Private Sub ShowSample()
        ' Nothing changes while the size text is invalid, so the label keeps its last good font.
        If Me.FontSizeOk = True Then
            Dim newFontStyle As FontStyle = GetFontStyleFromString(Me.ComboBoxExStyles.Text)
            Dim newSize As Single = CSng(Me.ComboBoxExSizes.Text)
            Dim myFontName As String = Me.ComboBoxExFont.Text
            Dim myFont As Font = Nothing
            Try
                myFont = New Font(myFontName, newSize, newFontStyle)
            Catch ex As ArgumentException
                ' When the font cannot be built from this name and style, a fallback font of the
                ' same size from FontUtilities is shown.
                myFont = FontUtilities.GetInitialDefaultFont(newSize)
            End Try
            Me.LabelSampleText.Font = myFont
            Me.LabelSampleText.ForeColor = Me.ColorPickerButton1.SelectedColor
        End If
    End Sub
    ''' <summary>
    ''' Any text not listed, including an empty string, gives Regular.
    ''' </summary>
    Private Shared Function GetFontStyleFromString(ByVal styleName As String) As FontStyle
        Select Case styleName
            Case "Regular"
                Return FontStyle.Regular
            Case "Bold"
                Return FontStyle.Bold
            Case "Italic"
                Return FontStyle.Italic
            Case "Bold, Italic"
                Return FontStyle.Bold Or FontStyle.Italic
            Case Else
                Return FontStyle.Regular
        End Select
    End Function
#End Region
#Region "Font Change Event Handlers"
    Private Sub ComboBoxFonts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExFont.SelectedIndexChanged
        If m_BlockEvents = True Then Exit Sub
        ' No direct ShowSample call here; the sample is redrawn only when GetFontStyles changes
        ' the style selection and the style handler runs.
        Me.GetFontStyles(Me.ComboBoxExFont.Text)
    End Sub
    Private Sub ComboBoxStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExStyles.SelectedIndexChanged
        If m_BlockEvents = True Then Exit Sub
        Me.ShowSample()
    End Sub
    ''' <summary>
    ''' Only number characters and control keys such as Backspace are let through, so a decimal
    ''' point cannot be typed, though a size like 10.5 can still arrive through UpdateControls.
    ''' </summary>
    Private Sub ComboBoxSizes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxExSizes.KeyPress
        If Char.IsNumber(e.KeyChar) = True Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) = True Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Typed sizes take effect when focus leaves the box, as typing alone raises no
    ''' SelectedIndexChanged.
    ''' </summary>
    Private Sub ComboBoxSizes_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExSizes.Leave
        If m_BlockEvents = True Then Exit Sub
        Me.ShowSample()
    End Sub
    Private Sub ComboBoxSizes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExSizes.SelectedIndexChanged
        If m_BlockEvents = True Then Exit Sub
        Me.ShowSample()
    End Sub
    ''' <summary>
    ''' Example: "12" returns True; "3" or "200" shows the warning, puts focus back on the size box
    ''' and returns False; empty or non-numeric text returns False with no message.
    ''' </summary>
    Private Function FontSizeOk() As Boolean
        'for use when leaving focus on font size
        If IsNumeric(Me.ComboBoxExSizes.Text) Then
            Dim size As Single = CSng(Me.ComboBoxExSizes.Text)
            If size < 4 Or size > 144 Then
                Utilities.ShowWarningMessage("Font size must be between 4 and 144.")
                Me.ComboBoxExSizes.Focus()
            Else
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub ColorPickerButtonFont_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPickerButton1.SelectedColorChanged
        ' An empty colour is ignored so the label keeps its last colour; this handler does not
        ' check m_BlockEvents, so setting the picker during a load also updates the label.
        If Me.ColorPickerButton1.SelectedColor.IsEmpty Then Exit Sub
        Me.LabelSampleText.ForeColor = Me.ColorPickerButton1.SelectedColor
    End Sub
#End Region
#Region "Tag Auto Code Help Icon"
    ''' <summary>
    ''' The help image switches to its highlighted version while the mouse is over it, and
    ''' MouseLeave restores it.
    ''' </summary>
    Private Sub PictureBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        Dim pb As PictureBox = CType(sender, PictureBox)
        pb.Image = My.Resources.localhelphot
    End Sub


    Private Sub PictureBox_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        Dim pb As PictureBox = CType(sender, PictureBox)
        pb.Image = My.Resources.localhelp
    End Sub
#End Region

End Class
