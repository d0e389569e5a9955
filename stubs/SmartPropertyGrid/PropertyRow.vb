' Stand-in for VisualHint SmartPropertyGrid, written for this program: one row of the grid on
' screen (label drawn on the left, WinForms editor controls on the right, chosen by the row's
' feel) and the editor service/context handed to the program's UITypeEditors.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Namespace VisualHint.SmartPropertyGrid

    Friend Class PropertyRow
        Inherits Panel
        Implements IMessageFilter

        Private Enum RowKind
            Category
            Text
            Check
            Flags
            Radio
            List
            UpDown
            Button
            Editor
            Multiline
        End Enum

        Private ReadOnly m_prop As [Property]
        Private m_kind As RowKind
        Private m_built As String
        Private m_choices As Object()
        Private m_text As TextBox
        Private m_check As CheckBox
        Private ReadOnly m_options As New List(Of ButtonBase)
        Private m_combo As ComboBox
        Private m_up As Button
        Private m_down As Button
        Private m_button As Button
        Private m_swatch As Panel
        Private m_shownText As String = String.Empty
        Private m_updating As Boolean

        Friend Sub New(p As [Property])
            m_prop = p
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
            ApplyColors()
            Application.AddMessageFilter(Me)
            AddHandler DevComponents.DotNetBar.ShortcutDispatcher.ShortcutPressing, AddressOf CommitText
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            Application.RemoveMessageFilter(Me)
            RemoveHandler DevComponents.DotNetBar.ShortcutDispatcher.ShortcutPressing, AddressOf CommitText
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>The text in the row's edit box (or the value's text where there is none).</summary>
        Friend ReadOnly Property EditText As String
            Get
                Return If(m_text IsNot Nothing, m_text.Text, m_prop.Value.DisplayString)
            End Get
        End Property

        ''' <summary>Height of the row in lines.</summary>
        Friend ReadOnly Property Lines As Integer
            Get
                If m_prop.IsCategory Then Return 1
                Dim n As Integer = Math.Max(1, m_prop.HeightMultiplier)
                Dim kind As RowKind = DecideKind()
                If kind = RowKind.Radio OrElse kind = RowKind.Flags Then n = Math.Max(n, m_prop.Value.GetChoices().Length)
                Return n
            End Get
        End Property

        Private Function DecideKind() As RowKind
            If m_prop.IsCategory Then Return RowKind.Category
            If m_prop.UsesEditor Then Return RowKind.Editor
            Dim v As PropertyValue = m_prop.Value
            Dim t As Type = v.Info.PropertyType
            Select Case m_prop.FeelName
                Case PropertyGrid.FeelCheckbox
                    If t Is GetType(Boolean) Then Return RowKind.Check
                    If t.IsEnum Then Return RowKind.Flags
                Case PropertyGrid.FeelRadioButton
                    If v.GetChoices() IsNot Nothing Then Return RowKind.Radio
                Case PropertyGrid.FeelEditUpDown
                    Return RowKind.UpDown
                Case PropertyGrid.FeelEditButton
                    Return RowKind.Button
                Case PropertyGrid.FeelMultilineEdit
                    Return RowKind.Multiline
                Case Nothing
                    If (t.IsEnum OrElse t Is GetType(Boolean)) AndAlso v.GetChoices() IsNot Nothing Then Return RowKind.List
            End Select
            Return RowKind.Text
        End Function

#Region " Editor controls "

        Private Sub Build(kind As RowKind)
            Dim old As New List(Of Control)
            For Each c As Control In Controls
                old.Add(c)
            Next
            Controls.Clear()
            For Each c As Control In old
                c.Dispose()
            Next
            m_text = Nothing : m_check = Nothing : m_combo = Nothing
            m_up = Nothing : m_down = Nothing : m_button = Nothing : m_swatch = Nothing
            m_options.Clear()
            m_kind = kind
            If kind = RowKind.Category Then Return

            Dim v As PropertyValue = m_prop.Value
            m_choices = v.GetChoices()
            Select Case kind
                Case RowKind.Check
                    m_check = New CheckBox With {.Text = String.Empty}
                    AddHandler m_check.CheckedChanged, Sub(s, e) If Not m_updating Then Commit(m_check.Checked)
                    AddControl(m_check)
                Case RowKind.Flags, RowKind.Radio
                    For i As Integer = 0 To m_choices.Length - 1
                        Dim index As Integer = i
                        Dim b As ButtonBase
                        If kind = RowKind.Flags Then
                            Dim cb As New CheckBox
                            AddHandler cb.CheckedChanged, Sub(s, e) If Not m_updating Then CommitFlag(index, cb.Checked)
                            b = cb
                        Else
                            Dim rb As New RadioButton
                            AddHandler rb.CheckedChanged, Sub(s, e) If Not m_updating AndAlso rb.Checked Then Commit(m_choices(index))
                            b = rb
                        End If
                        b.Text = v.ChoiceText(m_choices, i)
                        m_options.Add(b)
                        AddControl(b)
                    Next
                Case RowKind.List
                    m_combo = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .FlatStyle = FlatStyle.Flat}
                    For i As Integer = 0 To m_choices.Length - 1
                        m_combo.Items.Add(v.ChoiceText(m_choices, i))
                    Next
                    AddHandler m_combo.SelectedIndexChanged, Sub(s, e) If Not m_updating AndAlso m_combo.SelectedIndex >= 0 Then Commit(m_choices(m_combo.SelectedIndex))
                    AddControl(m_combo)
                Case Else
                    m_text = New TextBox With {.BorderStyle = System.Windows.Forms.BorderStyle.None}
                    m_text.ReadOnly = Not v.Info.CanWrite OrElse (v.Info.PropertyType IsNot GetType(String) AndAlso Not v.Converter.CanConvertFrom(GetType(String)))
                    If kind = RowKind.Multiline Then
                        m_text.Multiline = True
                        m_text.AcceptsReturn = True
                        m_text.ScrollBars = ScrollBars.Vertical
                    End If
                    AddHandler m_text.KeyDown, AddressOf TextKeyDown
                    AddHandler m_text.Leave, Sub(s, e) CommitText()
                    AddControl(m_text)
                    If kind = RowKind.UpDown Then
                        m_up = NewButton("up", Sub(s, e) m_prop.Grid.PerformUpDown(m_prop.Enumerator, 0))
                        m_down = NewButton("down", Sub(s, e) m_prop.Grid.PerformUpDown(m_prop.Enumerator, 1))
                    ElseIf kind = RowKind.Button OrElse kind = RowKind.Editor Then
                        Dim caption As String = "dots"
                        If kind = RowKind.Editor AndAlso v.Editor.GetEditStyle(New EditorService(m_prop)) = UITypeEditorEditStyle.DropDown Then caption = "down"
                        m_button = NewButton(caption, Sub(s, e) m_prop.Grid.PerformButtonClick(m_prop.Enumerator))
                        If kind = RowKind.Editor AndAlso v.Editor.GetPaintValueSupported(New EditorService(m_prop)) Then
                            m_swatch = New Panel
                            AddHandler m_swatch.Paint, AddressOf PaintSwatch
                            AddControl(m_swatch)
                        End If
                    End If
            End Select
        End Sub

        Private Sub AddControl(c As Control)
            AddHandler c.Enter, Sub(s, e) m_prop.Grid.SelectProperty(m_prop)
            AddHandler c.MouseDown, Sub(s, e) m_prop.Grid.SelectProperty(m_prop)
            Controls.Add(c)
        End Sub

        ''' <summary>A small button with a drawn glyph: "up", "down" (triangles) or "dots".</summary>
        Private Function NewButton(glyph As String, onClick As EventHandler) As Button
            Dim b As New Button With {.FlatStyle = FlatStyle.Flat, .Margin = Padding.Empty, .Padding = Padding.Empty, .TabStop = False}
            b.FlatAppearance.BorderSize = 1
            AddHandler b.Paint, Sub(s, e) PaintGlyph(e.Graphics, b.ClientRectangle, glyph)
            AddHandler b.Click, onClick
            AddControl(b)
            Return b
        End Function

        Private Shared Sub PaintGlyph(g As Graphics, r As Rectangle, glyph As String)
            Dim cx As Integer = r.Left + r.Width \ 2
            Dim cy As Integer = r.Top + r.Height \ 2
            Select Case glyph
                Case "up"
                    g.FillPolygon(Brushes.Black, New Point() {New Point(cx - 3, cy + 2), New Point(cx + 4, cy + 2), New Point(cx, cy - 2)})
                Case "down"
                    g.FillPolygon(Brushes.Black, New Point() {New Point(cx - 3, cy - 1), New Point(cx + 4, cy - 1), New Point(cx, cy + 3)})
                Case Else
                    For i As Integer = -1 To 1
                        g.FillRectangle(Brushes.Black, cx + i * 4 - 1, cy + 2, 2, 2)
                    Next
            End Select
        End Sub

        Private Sub PaintSwatch(sender As Object, e As PaintEventArgs)
            Dim r As New Rectangle(0, 0, m_swatch.Width - 1, m_swatch.Height - 1)
            m_prop.Value.Editor.PaintValue(New PaintValueEventArgs(New EditorService(m_prop), m_prop.Value.GetValue(), e.Graphics, r))
            e.Graphics.DrawRectangle(Pens.Gray, r)
        End Sub

        ''' <summary>Builds the editor when the row's kind changed, then places the controls.</summary>
        Friend Sub Arrange()
            Dim kind As RowKind = DecideKind()
            Dim key As String = kind.ToString() & "|" & If(m_prop.IsCategory, 0, If(m_prop.Value.GetChoices(), New Object() {}).Length)
            If key <> m_built Then
                Build(kind)
                m_built = key
                UpdateFromValue()
            End If
            If m_prop.IsCategory Then Return

            Dim lh As Integer = m_prop.Grid.LineHeight
            Dim x0 As Integer = m_prop.Grid.LabelWidth(Width) + 3
            Dim w As Integer = Math.Max(20, Width - x0 - 2)
            Dim right As Integer = x0 + w
            Select Case m_kind
                Case RowKind.Check
                    m_check.SetBounds(x0 + 2, 0, w - 2, lh - 1)
                Case RowKind.Flags, RowKind.Radio
                    For i As Integer = 0 To m_options.Count - 1
                        m_options(i).SetBounds(x0 + 2, i * lh, w - 2, lh - 1)
                    Next
                Case RowKind.List
                    m_combo.SetBounds(x0, Math.Max(0, (lh - 1 - m_combo.Height) \ 2), w, m_combo.Height)
                Case RowKind.Multiline
                    m_text.SetBounds(x0, 2, w, Height - 4)
                Case Else
                    If m_up IsNot Nothing Then
                        right -= 18
                        m_up.SetBounds(right + 1, 1, 17, (lh - 2) \ 2)
                        m_down.SetBounds(right + 1, 1 + (lh - 2) \ 2, 17, (lh - 2) \ 2)
                    End If
                    If m_button IsNot Nothing Then
                        right -= 24
                        m_button.SetBounds(right + 1, 1, 23, lh - 3)
                    End If
                    Dim tx As Integer = x0
                    If m_swatch IsNot Nothing Then
                        m_swatch.SetBounds(x0, 3, 22, lh - 7)
                        tx += 26
                    End If
                    m_text.SetBounds(tx, Math.Max(0, (lh - 1 - m_text.Height) \ 2), Math.Max(10, right - tx - 2), m_text.Height)
            End Select
        End Sub

        ''' <summary>Shows the target's current value in the row's controls.</summary>
        Friend Sub UpdateFromValue()
            If IsDisposed Then Return
            Invalidate()
            If m_prop.IsCategory OrElse m_built Is Nothing Then Return
            m_updating = True
            Try
                Dim v As PropertyValue = m_prop.Value
                Dim value As Object = v.GetValue()
                Dim text As String = v.DisplayString
                Select Case m_kind
                    Case RowKind.Check
                        m_check.Checked = CBool(value)
                    Case RowKind.Flags
                        For i As Integer = 0 To m_options.Count - 1
                            DirectCast(m_options(i), CheckBox).Checked = PropertyValue.FlagSet(value, m_choices(i))
                        Next
                    Case RowKind.Radio
                        For i As Integer = 0 To m_options.Count - 1
                            DirectCast(m_options(i), RadioButton).Checked = Object.Equals(m_choices(i), value)
                        Next
                    Case RowKind.List
                        m_combo.SelectedIndex = Array.IndexOf(m_choices, value)
                End Select
                If m_text IsNot Nothing Then m_text.Text = text
                m_shownText = text
                If m_swatch IsNot Nothing Then m_swatch.Invalidate()
                Dim modes As PropertyGrid.ToolTipModes = m_prop.Grid.ToolTipMode
                For Each c As Control In Controls
                    m_prop.Grid.RowToolTip.SetToolTip(c, If((modes And PropertyGrid.ToolTipModes.Value) <> 0, text, Nothing))
                Next
                ApplyColors()
            Finally
                m_updating = False
            End Try
        End Sub

        Friend Sub ApplyColors()
            Dim grid As PropertyGrid = m_prop.Grid
            BackColor = If(m_prop.IsCategory, grid.GridColor, grid.GridBackColor)
            grid.RowToolTip.SetToolTip(Me, If((grid.ToolTipMode And PropertyGrid.ToolTipModes.Description) <> 0, m_prop.Comment, Nothing))
            If m_prop.IsCategory Then Return
            Dim fore As Color = If(m_prop.Value.ForeColor.IsEmpty, grid.GridForeColor, m_prop.Value.ForeColor)
            For Each c As Control In Controls
                If TypeOf c Is Button Then Continue For
                c.BackColor = grid.GridBackColor
                c.ForeColor = fore
            Next
            Invalidate()
        End Sub

        Private Sub Commit(value As Object)
            If Not m_prop.Value.SetValue(value) Then UpdateFromValue()
        End Sub

        Private Sub CommitFlag(index As Integer, isSet As Boolean)
            Dim v As PropertyValue = m_prop.Value
            Dim current As Long = Convert.ToInt64(v.GetValue())
            Dim flag As Long = Convert.ToInt64(m_choices(index))
            Commit([Enum].ToObject(v.Info.PropertyType, If(isSet, current Or flag, current And Not flag)))
        End Sub

        Friend Sub CommitText()
            If m_updating OrElse m_prop.Grid.Clearing OrElse Parent Is Nothing OrElse IsDisposed OrElse m_text Is Nothing OrElse m_text.ReadOnly Then Return
            If m_text.Text = m_shownText Then Return
            m_shownText = m_text.Text ' the Leave after a click's commit finds nothing more to commit
            Commit(m_text.Text)
        End Sub

        ''' <summary>
        ''' A mouse button pressed outside the text box commits the text typed into it before the
        ''' click is handled: the page selects another element without taking the focus, and Mono
        ''' raises no Enter or Leave for a box that had the focus when a dialog opened.
        ''' </summary>
        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If m.Msg <> &H201 AndAlso m.Msg <> &H204 OrElse IsDisposed OrElse m_text Is Nothing Then Return False ' WM_LBUTTONDOWN, WM_RBUTTONDOWN
            Dim target As Control = Control.FromHandle(m.HWnd)
            If target IsNot m_text AndAlso Not m_text.Contains(target) Then CommitText()
            Return False
        End Function

        Private Sub TextKeyDown(sender As Object, e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter
                    If m_kind <> RowKind.Multiline OrElse e.Control Then
                        CommitText()
                        e.SuppressKeyPress = True
                    End If
                Case Keys.Escape
                    UpdateFromValue()
                    e.SuppressKeyPress = True
                Case Keys.Up, Keys.Down
                    If m_kind = RowKind.UpDown Then
                        m_prop.Grid.PerformUpDown(m_prop.Enumerator, If(e.KeyCode = Keys.Up, 0, 1))
                        e.SuppressKeyPress = True
                    End If
            End Select
        End Sub

#End Region

#Region " Label side "

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            m_prop.Grid.SelectProperty(m_prop)
            If m_prop.IsCategory Then
                m_prop.Grid.ExpandProperty(m_prop.Enumerator, Not m_prop.Expanded)
            ElseIf Controls.Count > 0 Then
                Controls(0).Focus()
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim grid As PropertyGrid = m_prop.Grid
            Dim g As Graphics = e.Graphics
            Dim lh As Integer = grid.LineHeight
            Dim indent As Integer = grid.IndentOf(m_prop)
            Dim selected As Boolean = grid.SelectedProperty Is m_prop
            Dim focused As Boolean = grid.ContainsFocus
            Dim fore As Color = If(selected AndAlso focused, grid.HighlightedTextColor, grid.GridForeColor)
            Dim labelRight As Integer = If(m_prop.IsCategory, Width, grid.LabelWidth(Width))
            If selected Then
                Using b As New SolidBrush(If(focused, grid.SelectedBackColor, grid.SelectedNotFocusedBackColor))
                    g.FillRectangle(b, indent - 2, 0, labelRight - indent + 2, lh - 1)
                End Using
            End If
            Dim flags As TextFormatFlags = TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            If m_prop.IsCategory Then
                Dim box As New Rectangle(indent - 13, (lh - 9) \ 2, 8, 8)
                g.FillRectangle(Brushes.White, box)
                g.DrawRectangle(Pens.Gray, box)
                g.DrawLine(Pens.Black, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4)
                If Not m_prop.Expanded Then g.DrawLine(Pens.Black, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
                Using bold As New Font(Font, FontStyle.Bold)
                    TextRenderer.DrawText(g, m_prop.DisplayName, bold, New Rectangle(indent, 0, Width - indent, lh - 1), fore, flags)
                End Using
            Else
                Dim tx As Integer = indent
                Dim images As ImageList = grid.ImageList
                If images IsNot Nothing AndAlso m_prop.ImageIndex >= 0 AndAlso m_prop.ImageIndex < images.Images.Count Then
                    g.DrawImage(images.Images(m_prop.ImageIndex), New Rectangle(tx, (lh - 16) \ 2, 16, 16))
                    tx += 18
                End If
                TextRenderer.DrawText(g, m_prop.DisplayName, Font, New Rectangle(tx, 0, Math.Max(0, labelRight - tx - 2), lh - 1), fore, flags)
                Using p As New Pen(grid.GridColor)
                    g.DrawLine(p, labelRight, 0, labelRight, Height)
                End Using
            End If
            Using p As New Pen(If(m_prop.IsCategory, SystemColors.ControlDark, grid.GridColor))
                g.DrawLine(p, 0, Height - 1, Width, Height - 1)
            End Using
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' What a UITypeEditor of the program gets as context and provider: the edited instance and
    ''' property, and an IWindowsFormsEditorService that drops a control down under the row (until
    ''' CloseDropDown or a click outside) or shows a dialog.
    ''' </summary>
    Friend Class EditorService
        Implements IWindowsFormsEditorService, ITypeDescriptorContext

        Private ReadOnly m_prop As [Property]
        Private m_dropDown As ToolStripDropDown

        Friend Sub New(p As [Property])
            m_prop = p
        End Sub

        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
            Get
                Return If(m_prop.Value Is Nothing, Nothing, m_prop.Value.Target)
            End Get
        End Property

        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
            Get
                If m_prop.Value Is Nothing Then Return Nothing
                Return TypeDescriptor.GetProperties(m_prop.Value.Target).Find(m_prop.Value.Info.Name, False)
            End Get
        End Property

        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function

        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
            ' The grid raises its own change event once the value is written.
        End Sub

        Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            If serviceType Is GetType(IWindowsFormsEditorService) OrElse serviceType Is GetType(ITypeDescriptorContext) Then Return Me
            Return Nothing
        End Function

        Public Sub DropDownControl(control As Control) Implements IWindowsFormsEditorService.DropDownControl
            Dim row As PropertyRow = m_prop.Row
            Dim anchor As Control = m_prop.Grid
            Dim x As Integer = 0
            If row IsNot Nothing AndAlso Not row.IsDisposed AndAlso row.Visible Then
                anchor = row
                x = m_prop.Grid.LabelWidth(row.Width)
            End If
            Dim host As New ToolStripControlHost(control) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False, .Size = control.Size}
            Dim resize As EventHandler = Sub(s, e) host.Size = control.Size
            AddHandler control.SizeChanged, resize
            If m_dropDown Is Nothing Then m_dropDown = New ToolStripDropDown With {.Padding = Padding.Empty}
            m_dropDown.Items.Add(host)
            m_dropDown.Show(anchor, New Point(x, m_prop.Grid.LineHeight))
            control.Focus()
            Do While m_dropDown.Visible
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
            RemoveHandler control.SizeChanged, resize
            m_dropDown.Items.Remove(host)
        End Sub

        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
            If m_dropDown IsNot Nothing Then m_dropDown.Close()
        End Sub

        Public Function ShowDialog(dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Return dialog.ShowDialog(m_prop.Grid.FindForm())
        End Function
    End Class

End Namespace
