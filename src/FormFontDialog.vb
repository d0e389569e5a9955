''' <summary>
''' A font picker dialog. The caller sets MyFont, MyColor and HideColorOption before showing it.
''' Load fills the font, style and size boxes from MyFont, and later changes to style, size or color
''' rebuild the preview label. ShowSample both draws the preview and writes that font into MyFont,
''' which the caller reads after OK along with MyColor. m_blockOnFormLoad stops the change handlers
''' from running while Load sets the initial box text, and FormClosing refuses an OK close while the
''' size is outside 4 to 144.
''' </summary>
Public Class FormFontDialog

    ''' <summary>
    ''' True only while Load runs; the change and Leave handlers test it so that setting the boxes'
    ''' Text during Load does not call GetFontStyles or ShowSample halfway through setup.
    ''' </summary>
    Private m_blockOnFormLoad As Boolean

    Private _myFont As System.Drawing.Font
    Public Property MyFont() As System.Drawing.Font
        Get
            Return _myFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            _myFont = value
        End Set
    End Property

    Private _myColor As System.Drawing.Color
    Public Property MyColor() As System.Drawing.Color
        Get
            Return _myColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _myColor = value
        End Set
    End Property

    Private _hideColorOption As Boolean
    Public Property HideColorOption() As Boolean
        Get
            Return _hideColorOption
        End Get
        Set(ByVal value As Boolean)
            _hideColorOption = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        Dim messageBoxFont As Font
        messageBoxFont = SystemFonts.MessageBoxFont
        ' A new Font is built from the system message box font's name, size and style instead of
        ' assigning that instance; the info label uses the same face at a fixed 10.5 pt.
        Me.Font = New Font(messageBoxFont.Name, messageBoxFont.Size, messageBoxFont.Style)
        LabelInfo.Font = New Font(messageBoxFont.Name, 10.5!, messageBoxFont.Style)
    End Sub

    Private Sub FormFontFormat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        m_blockOnFormLoad = True

        If HideColorOption Then
            LabelXColor.Visible = False
            ColorPickerButton1.Visible = False
        End If

        ' Falls back to the document default so the MyFont reads below never see Nothing.
        If MyFont Is Nothing Then MyFont = FontUtilities.AcquireDefaultDocumentFont()
        Dim originalName As String = Me.MyFont.FontFamily.Name

        ComboBoxExFont.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxExFont.DrawMode = DrawMode.OwnerDrawVariable
        ComboBoxExFont.LoadFonts()
        ComboBoxExFont.DropDownWidth = 368
        ComboBoxExFont.Text = originalName

        ' At this point the style text is still empty, so GetFontStyles selects the first
        ' available style; the next line then replaces it with MyFont's style name.
        GetFontStyles(originalName)
        ComboBoxExStyles.Text = MyFont.Style.ToString

        GetFontSizes()
        ' CInt rounds half to even, so a 10.5 pt font shows as "10"; the opening preview keeps
        ' MyFont as given.
        ComboBoxExSizes.Text = CStr(CInt(MyFont.Size))
        Try
            ' An ArgumentException from the picker's setter is swallowed, and the picker keeps
            ' whatever color it had.
            ColorPickerButton1.SelectedColor = MyColor
        Catch ex As ArgumentException
        End Try

        ' ShowSample replaces MyFont with a font built from the box texts. Saving and restoring
        ' here means an untouched dialog returns the caller's exact font, so 10.5 pt is not turned
        ' into 10.
        Dim loadedFont As System.Drawing.Font = MyFont
        ShowSample()
        MyFont = loadedFont

        m_blockOnFormLoad = False
    End Sub

    Private Sub FormFontFormat_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Cancelling keeps the dialog open. FontSizeOk has already warned and focused the size
            ' box.
            If Not FontSizeOk() Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' A family name the system does not know makes the FontFamily constructor throw; Finally still
    ''' runs, and the exception reaches the caller.
    ''' </summary>
    Private Sub GetFontStyles(ByVal fontName As String)
        Dim family As System.Drawing.FontFamily = Nothing
        Dim currentSelection As String
        Dim selectionOk As Boolean
        Try
            'store the current selection
            currentSelection = ComboBoxExStyles.Text
            'find the one to show as selected
            family = New System.Drawing.FontFamily(fontName)
            ComboBoxExStyles.Items.Clear()

            If family.IsStyleAvailable(FontStyle.Regular) Then ComboBoxExStyles.Items.Add(System.Drawing.FontStyle.Regular.ToString)
            If family.IsStyleAvailable(FontStyle.Italic) Then ComboBoxExStyles.Items.Add(System.Drawing.FontStyle.Italic.ToString)
            If family.IsStyleAvailable(FontStyle.Bold) Then ComboBoxExStyles.Items.Add(System.Drawing.FontStyle.Bold.ToString)
            ' The entry text equals FontStyle.ToString for Bold Or Italic ("Bold, Italic"), which
            ' is the text that Load and GetFontStyleFromString expect.
            If family.IsStyleAvailable(FontStyle.Italic) And family.IsStyleAvailable(FontStyle.Bold) Then ComboBoxExStyles.Items.Add(System.Drawing.FontStyle.Bold.ToString & ", " & System.Drawing.FontStyle.Italic.ToString)

            Dim i As Integer
            For i = 0 To ComboBoxExStyles.Items.Count - 1
                ' Keeps the previous style when the new family has it. For example, "Italic" stays
                ' selected when switching between two families that both offer italic.
                If ComboBoxExStyles.Items.Item(i).ToString = currentSelection Then
                    ComboBoxExStyles.Text = currentSelection
                    selectionOk = True
                    Exit For
                End If
            Next

            If Not selectionOk Then ' Then go to the first item
                ' If the family offers none of the four styles, the list stays empty and nothing
                ' is selected.
                If ComboBoxExStyles.Items.Count > 0 Then ComboBoxExStyles.SelectedIndex = 0
            End If
        Finally
            If family IsNot Nothing Then family.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Appends without clearing, so it relies on being called once, from Load. The list only offers
    ''' choices; a size can also be typed, subject to KeyPress and FontSizeOk.
    ''' </summary>
    Private Sub GetFontSizes()
        ComboBoxExSizes.Items.Add(8)
        ComboBoxExSizes.Items.Add(9)
        ComboBoxExSizes.Items.Add(10)
        ComboBoxExSizes.Items.Add(11)
        ComboBoxExSizes.Items.Add(12)
        ComboBoxExSizes.Items.Add(13)
        ComboBoxExSizes.Items.Add(14)
        ComboBoxExSizes.Items.Add(15)
        ComboBoxExSizes.Items.Add(16)
        ComboBoxExSizes.Items.Add(18)
        ComboBoxExSizes.Items.Add(20)
        ComboBoxExSizes.Items.Add(22)
        ComboBoxExSizes.Items.Add(24)
        ComboBoxExSizes.Items.Add(26)
        ComboBoxExSizes.Items.Add(28)
        ComboBoxExSizes.Items.Add(36)
        ComboBoxExSizes.Items.Add(48)
        ComboBoxExSizes.Items.Add(72)
    End Sub

    Private Sub ShowSample()
        ' An out-of-range size returns here after the warning, leaving the preview and MyFont as
        ' they were.
        If Not FontSizeOk() Then Return

        Dim sampleStyle As FontStyle = GetFontStyleFromString(ComboBoxExStyles.Text)
        Dim fontSize As Single = CSng(ComboBoxExSizes.Text)
        Dim fontName As String = ComboBoxExFont.Text

        Dim sampleFont As System.Drawing.Font = Nothing
        Try
            ' If the constructor rejects this name, size and style, the default font at the same
            ' size is used instead, so MyFont still gets a font.
            sampleFont = New Font(fontName, fontSize, sampleStyle)
        Catch ex As ArgumentException
            sampleFont = FontUtilities.GetInitialDefaultFont(fontSize)
        End Try
        Me.LabelSampleText.Font = sampleFont
        ' MyFont follows every valid preview after Load, so the caller reads the last previewed
        ' font after OK; nothing else commits it.
        Me.MyFont = sampleFont
        Me.LabelSampleText.ForeColor = Me.MyColor
    End Sub

    ''' <summary>
    ''' Text that is empty or unrecognised maps to Regular.
    ''' </summary>
    Private Shared Function GetFontStyleFromString(ByVal styleName As String) As FontStyle
        Select Case styleName
            Case "Regular" : Return FontStyle.Regular
            Case "Bold" : Return FontStyle.Bold
            Case "Italic" : Return FontStyle.Italic
            Case "Bold, Italic" : Return FontStyle.Bold Or FontStyle.Italic
        End Select
        Return FontStyle.Regular
    End Function

    Private Sub ComboBoxFonts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExFont.SelectedIndexChanged
        ' A font change only rebuilds the style list; the preview refreshes through any
        ' SelectedIndexChanged that the style box raises as a result.
        If m_blockOnFormLoad = False Then GetFontStyles(ComboBoxExFont.Text)
    End Sub

    Private Sub ComboBoxStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExStyles.SelectedIndexChanged
        If m_blockOnFormLoad = False Then ShowSample()
    End Sub

    Private Sub ComboBoxSizes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxExSizes.KeyPress
        'only numbers or control characters can be entered
        Dim n As Boolean = True
        ' Letting only numeric and control characters through blocks the decimal point, so typed
        ' sizes are whole numbers; Backspace still passes.
        If Char.IsNumber(e.KeyChar) = n Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) = n Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBoxSizes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExSizes.Leave
        ' Leave catches typed sizes that never change SelectedIndex.
        If m_blockOnFormLoad = False Then ShowSample()
    End Sub

    Private Sub ComboBoxSizes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExSizes.SelectedIndexChanged
        If m_blockOnFormLoad = False Then ShowSample()
    End Sub

    Private Function FontSizeOk() As Boolean
        FontSizeOk = False
        ' Empty or non-numeric text returns False without a warning. "3" and "200" warn, while "4"
        ' and "144" pass.
        If IsNumeric(ComboBoxExSizes.Text) Then
            Dim fontSize As Single = CSng(ComboBoxExSizes.Text)
            If fontSize < 4 Or fontSize > 144 Then
                ZallaLor.VocabularyWF5.Utilities.ShowWarningMessage("Font size must be between 4 and 144.")
                ComboBoxExSizes.Focus()
            Else
                FontSizeOk = True
            End If
        End If
    End Function

    Private Sub ColorPickerButton_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerButton1.SelectedColorChanged
        ' An empty color is ignored, so MyColor keeps the last real color chosen.
        If Not ColorPickerButton1.SelectedColor.IsEmpty Then
            MyColor = ColorPickerButton1.SelectedColor
            LabelSampleText.ForeColor = ColorPickerButton1.SelectedColor
        End If
    End Sub

End Class
