' A dialog that edits a NumberingProperties object. Load copies its font, color, numbering system,
' numbering style and direction into the combo boxes, color picker and radio buttons. Closing with
' OK copies them back into the same object. The sample label serves as the working copy of the
' chosen font and color: ShowSample rebuilds its font from the three combo boxes, and FormClosing
' saves the font and color straight from that label. Callers set Numbering before the form loads
' and read it after it closes with OK.
Imports ZallaLor.VocabularyWF5.Enumerations

Public Class FormNumbering

#Region " Constructors "

    ''' <summary>
    ''' Builds a new Font from the message-box font's name, size and style and applies it to the
    ''' form.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' set the controls to the same font used for message boxes
        'Windows Vista NOTE: Form.DefaultFont has not been returning the same font
        'used by message boxes in previous frameworks so we need to use SystemFonts.MessageBoxFont instead.
        Dim msgFont As Font = System.Drawing.SystemFonts.MessageBoxFont
        Me.Font = New Font(msgFont.Name, msgFont.Size, msgFont.Style)
    End Sub

#End Region

#Region " Class Members "

    ''' <summary>
    ''' True only while Load fills the controls, so the combo-box handlers do not run GetFontStyles
    ''' or ShowSample in the middle of loading.
    ''' </summary>
    Private m_blockEvents As Boolean
    ''' <summary>
    ''' Starts as a new instance, so Load still has values to read if the caller never sets
    ''' Numbering.
    ''' </summary>
    Private _numbering As New NumberingProperties() 'property

#End Region

#Region " Properties "

    ''' <summary>
    ''' Set this before the form loads, because Load reads it. An OK close changes the same object
    ''' in place rather than replacing it.
    ''' </summary>
    Public Property Numbering() As NumberingProperties
        Get
            Return _numbering
        End Get
        Set(ByVal value As NumberingProperties)
            _numbering = value
        End Set
    End Property

#End Region

#Region " Event Handlers "

    Private Sub FormNumbering_HelpRequested(ByVal sender As Object, _
      ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        'Show help topic for this form
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "DocumentNumbering.htm")
    End Sub

    Private Sub FormNumbering_HelpButtonClicked(ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling the event skips the default context-help cursor, so only the help file opens.
        e.Cancel = True
        'Show help topic for this form
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "DocumentNumbering.htm")
    End Sub

    Private Sub FormNumbering_Load(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles MyBase.Load

        m_blockEvents = True

        Me.ComboBoxExFont.LoadFonts()
        Me.ComboBoxExFont.DropDownWidth = 368
        ' The size list is filled before the size text is set below.
        Me.GetFontSizes()

        ' The font name must be set before GetFontStyles, which rebuilds the style list for that
        ' family. The style text is set afterwards because GetFontStyles clears the list. A
        ' combined style's ToString gives "Bold, Italic", which matches the combo entry.
        Me.ComboBoxExFont.Text = _numbering.MyFont.Name
        Me.GetFontStyles(_numbering.MyFont.Name)
        Me.ComboBoxExStyles.Text = _numbering.MyFont.Style.ToString()
        Me.ComboBoxExSizes.Text = CStr(_numbering.MyFont.Size)
        Me.ColorPickerButton1.SelectedColor = _numbering.MyColor
        Me.LabelSampleText.ForeColor = _numbering.MyColor
        ' ShowSample is called directly here because the combo handlers are blocked during load.
        Me.ShowSample()

        ' A value that matches none of these cases leaves every button in the group unchecked.
        Select Case _numbering.NumberingSystem
            Case NumberingSystemEnumeration.None
                Me.RadioButtonSystemNone.Checked = True
            Case NumberingSystemEnumeration.Document
                Me.RadioButtonSystemDocument.Checked = True
            Case NumberingSystemEnumeration.Activity
                Me.RadioButtonSystemActivity.Checked = True
            Case NumberingSystemEnumeration.ActivityLetterOnly
                Me.RadioButtonSystemActivityLetterOnly.Checked = True
        End Select

        Select Case _numbering.NumberingStyle
            Case NumberingStyle.Period
                Me.RadioButtonStylePeriod.Checked = True
            Case NumberingStyle.Parenthesis
                Me.RadioButtonStyleParenthesis.Checked = True
            Case NumberingStyle.Circle
                Me.RadioButtonStyleCircle.Checked = True
        End Select

        Select Case _numbering.Direction
            Case NumberingDirectionEnumeration.ByColumn
                Me.RadioButtonByColumn.Checked = True
            Case NumberingDirectionEnumeration.ByRow
                Me.RadioButtonByRow.Checked = True
        End Select

        m_blockEvents = False

    End Sub
    Private Sub FormNumbering_FormClosing(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.FormClosingEventArgs) _
      Handles Me.FormClosing

        ' Only an OK close saves anything. Cancel or the close box leaves _numbering untouched.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            If Not Me.FontSizeOk() Then
                ' An invalid size keeps the dialog open instead of saving.
                e.Cancel = True
                Return
            End If
            ' The font comes from the sample label, so it is whatever ShowSample last applied.
            _numbering.MyFont = Me.LabelSampleText.Font
            _numbering.MyColor = Me.LabelSampleText.ForeColor

            ' Select Case True takes the first checked button. If none is checked, the property
            ' keeps its earlier value.
            Select Case True
                Case Me.RadioButtonSystemNone.Checked
                    _numbering.NumberingSystem = NumberingSystemEnumeration.None
                Case Me.RadioButtonSystemDocument.Checked
                    _numbering.NumberingSystem = NumberingSystemEnumeration.Document
                Case Me.RadioButtonSystemActivity.Checked
                    _numbering.NumberingSystem = NumberingSystemEnumeration.Activity
                Case Me.RadioButtonSystemActivityLetterOnly.Checked
                    _numbering.NumberingSystem = NumberingSystemEnumeration.ActivityLetterOnly
            End Select

            Select Case True
                Case Me.RadioButtonStylePeriod.Checked
                    _numbering.NumberingStyle = NumberingStyle.Period
                Case Me.RadioButtonStyleParenthesis.Checked
                    _numbering.NumberingStyle = NumberingStyle.Parenthesis
                Case Me.RadioButtonStyleCircle.Checked
                    _numbering.NumberingStyle = NumberingStyle.Circle
            End Select

            Select Case True
                Case Me.RadioButtonByColumn.Checked
                    _numbering.Direction = NumberingDirectionEnumeration.ByColumn
                Case Me.RadioButtonByRow.Checked
                    _numbering.Direction = NumberingDirectionEnumeration.ByRow
            End Select
        End If

    End Sub
    Private Sub ColorPickerButton1_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPickerButton1.SelectedColorChanged
        ' The new color shows on the sample at once. It is saved only on an OK close, from the
        ' label.
        Me.LabelSampleText.ForeColor = Me.ColorPickerButton1.SelectedColor
    End Sub

    ''' <summary>
    ''' Rebuilds the style list from the styles the family supports. It keeps the previous style
    ''' text if that style is still offered, otherwise it selects the first entry. For example, if a
    ''' family offers only Regular and Bold and "Italic" was chosen, "Italic" is not found and index
    ''' 0 ("Regular") is selected.
    ''' </summary>
    Private Sub GetFontStyles(ByVal fontName As String)
        Dim singleFont As FontFamily = Nothing
        Dim desiredStyleFound As Boolean

        Try
            Dim desiredStyle As String = Me.ComboBoxExStyles.Text
            ' There is no Catch here. If the constructor fails, Finally still runs and the
            ' exception reaches the caller.
            singleFont = New FontFamily(fontName)
            Me.ComboBoxExStyles.Items.Clear()
            If singleFont.IsStyleAvailable(FontStyle.Regular) Then Me.ComboBoxExStyles.Items.Add(FontStyle.Regular.ToString())
            If singleFont.IsStyleAvailable(FontStyle.Italic) Then Me.ComboBoxExStyles.Items.Add(FontStyle.Italic.ToString)
            If singleFont.IsStyleAvailable(FontStyle.Bold) Then Me.ComboBoxExStyles.Items.Add(FontStyle.Bold.ToString)
            ' The combined entry is formatted "Bold, Italic", the exact text
            ' GetFontStyleFromString expects.
            If singleFont.IsStyleAvailable(FontStyle.Italic) And singleFont.IsStyleAvailable(FontStyle.Bold) Then _
              Me.ComboBoxExStyles.Items.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}", FontStyle.Bold, FontStyle.Italic))
            'try to reset the previously cleared text
            Dim i As Integer
            ' This is an exact, case-sensitive comparison against the text captured before the
            ' list was cleared.
            For i = 0 To Me.ComboBoxExStyles.Items.Count - 1
                If Me.ComboBoxExStyles.Items(i).ToString = desiredStyle Then
                    Me.ComboBoxExStyles.Text = desiredStyle
                    desiredStyleFound = True
                    Exit For
                End If
            Next
            'If reselect unsuccessful then seleect the first font style
            If Not desiredStyleFound Then
                If Me.ComboBoxExStyles.Items.Count > 0 Then Me.ComboBoxExStyles.SelectedIndex = 0
            End If
        Finally
            If singleFont IsNot Nothing Then singleFont.Dispose()
        End Try

    End Sub

    Private Sub GetFontSizes()
        'add valid sixes to list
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

    Private Sub ShowSample()

        ' If the size fails FontSizeOk, the label keeps its previous font.
        If Me.FontSizeOk() Then
            Dim fontStyle As System.Drawing.FontStyle = GetFontStyleFromString(Me.ComboBoxExStyles.Text)
            Dim fontSize As Single = CType(Me.ComboBoxExSizes.Text, Single)
            Dim fontName As String = Me.ComboBoxExFont.Text
            Dim fnt As Font = Nothing
            Try
                fnt = New Font(fontName, fontSize, fontStyle)
            Catch ex As System.ArgumentException
                ' If the font cannot be built with this name and style, a fallback font of the
                ' same size is used.
                fnt = FontUtilities.GetInitialDefaultFont(fontSize)
            End Try
            Me.LabelSampleText.Font = fnt
        End If

    End Sub

    Private Shared Function GetFontStyleFromString(ByVal styleName As String) As System.Drawing.FontStyle

        ' Empty or unknown text maps to Regular. The names match FontStyle.ToString output.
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

    Private Sub ComboBoxFonts_SelectedIndexChanged(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles ComboBoxExFont.SelectedIndexChanged

        If Not m_blockEvents Then
            ' Only the style list is rebuilt here. Any sample refresh depends on the style combo's
            ' own change event.
            Me.GetFontStyles(Me.ComboBoxExFont.Text)
        End If

    End Sub
    Private Sub ComboBoxStyle_SelectedIndexChanged(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles ComboBoxExStyles.SelectedIndexChanged

        If Not m_blockEvents Then
            Me.ShowSample()
        End If

    End Sub

    Private Sub ComboBoxSizes_KeyPress(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
      ComboBoxExSizes.KeyPress

        ' Only digits and control keys such as Backspace get through, so a decimal point cannot be
        ' typed.
        Select Case True
            Case Char.IsNumber(e.KeyChar)
                e.Handled = False
            Case Char.IsControl(e.KeyChar)
                e.Handled = False
            Case Else
                e.Handled = True
        End Select

    End Sub

    Private Sub ComboBoxSizes_Leave(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles ComboBoxExSizes.Leave

        If Not m_blockEvents Then
            ' Leave covers typed sizes, and SelectedIndexChanged below covers sizes picked from
            ' the list.
            Me.ShowSample()
        End If

    End Sub
    Private Sub ComboBoxSizes_SelectedIndexChanged(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles ComboBoxExSizes.SelectedIndexChanged

        If Not m_blockEvents Then
            Me.ShowSample()
        End If

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Accepts numeric text from 4 to 144 inclusive. For example, "3" shows a warning, moves focus
    ''' to the size box and returns False. "144" returns True. "abc" returns False without a
    ''' message, and IsNumeric guards the CType conversion from throwing.
    ''' </summary>
    Private Function FontSizeOk() As Boolean

        If IsNumeric(Me.ComboBoxExSizes.Text) Then
            Dim fontSize As Single = CType(Me.ComboBoxExSizes.Text, Single)
            If fontSize < 4 Or fontSize > 144 Then
                Utilities.ShowWarningMessage("Font size must be between 4 and 144.")
                Me.ComboBoxExSizes.Focus()
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If

    End Function

#End Region

End Class
