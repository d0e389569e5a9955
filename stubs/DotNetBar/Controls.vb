' Stand-in for DevComponents DotNetBar controls (panels, buttons, labels, item panels, tooltips and the
' DevComponents.DotNetBar.Controls editors), written for this program. Each is the WinForms control that does
' the same job; look-only properties (colour schemes, styles, licence keys) are kept and not drawn.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

#Region "Item host controls"
    ''' <summary>A control that shows items (ButtonItem, LabelItem, ItemContainer ...) as real controls.</summary>
    Public Class ItemControl
        Inherits Panel
        Implements IItemOwner

        Private ReadOnly m_items As SubItemsCollection
        Private ReadOnly m_hosted As New List(Of Control)
        Private m_orientation As eOrientation = eOrientation.Horizontal
        Private m_spacing As Integer

        Public Sub New()
            m_items = New SubItemsCollection(Me)
            ResizeRedraw = True
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return m_items
            End Get
        End Property

        Public Property LayoutOrientation As eOrientation
            Get
                Return m_orientation
            End Get
            Set(ByVal value As eOrientation)
                m_orientation = value
                PerformLayout()
            End Set
        End Property

        Public Property ItemSpacing As Integer
            Get
                Return m_spacing
            End Get
            Set(ByVal value As Integer)
                m_spacing = value
                PerformLayout()
            End Set
        End Property

        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property LicenseKey As String = ""
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property DragDropSupport As Boolean

        ''' <summary>The part of the control where items are placed.</summary>
        Protected Overridable ReadOnly Property ItemArea As Rectangle
            Get
                Dim p As Padding = Padding
                Return New Rectangle(p.Left, p.Top, Math.Max(0, ClientSize.Width - p.Horizontal), Math.Max(0, ClientSize.Height - p.Vertical))
            End Get
        End Property

        ''' <summary>Whether items of a column take its whole width.</summary>
        Protected Overridable ReadOnly Property StretchItems As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overridable ReadOnly Property ItemsAlignment As eHorizontalItemsAlignment
            Get
                Return eHorizontalItemsAlignment.Left
            End Get
        End Property

        ''' <summary>The items that are shown by views (all of them unless a subclass shows some otherwise).</summary>
        Friend Overridable Function ShownItems() As IList(Of BaseItem)
            Return m_items
        End Function

        Friend Overridable Sub OnItemsChanged() Implements IItemOwner.OnItemsChanged
            ItemLayout.SyncViews(Me, ShownItems(), m_hosted)
            If IsHandleCreated Then ShortcutDispatcher.Register(m_items)
        End Sub

        Friend Function MeasureItems() As Size
            Return ItemLayout.Measure(ShownItems(), m_orientation = eOrientation.Vertical, m_spacing)
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            ItemLayout.Arrange(ShownItems(), ItemArea, m_orientation = eOrientation.Vertical, m_spacing, StretchItems, ItemsAlignment)
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            ShortcutDispatcher.Register(m_items)
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            PerformLayout()
        End Sub
    End Class

    ''' <summary>Panel listing items in a row or column.</summary>
    Public Class ItemPanel
        Inherits ItemControl

        Public Property FitButtonsToContainerWidth As Boolean

        Protected Overrides ReadOnly Property StretchItems As Boolean
            Get
                Return FitButtonsToContainerWidth
            End Get
        End Property
    End Class

    ''' <summary>One group of a ribbon: its items side by side, as wide as they need.</summary>
    Public Class RibbonBar
        Inherits ItemControl

        Private m_titleVisible As Boolean = True

        Public Sub New()
            Padding = New Padding(2, 2, 4, 2)
        End Sub

        Public ReadOnly Property TitleStyle As New ElementStyle()
        Public ReadOnly Property TitleStyleMouseOver As New ElementStyle()
        Public ReadOnly Property BackgroundMouseOverStyle As New ElementStyle()
        ''' <summary>
        ''' Stored only. In DotNetBar, a ribbon bar that grows too narrow folds its items into an
        ''' overflow button. This stub never overflows: when the bar is not docked top, bottom or
        ''' fill, OnLayout widens it to fit its items and title instead.
        ''' </summary>
        Public Property AutoOverflowEnabled As Boolean
        Public Property AlwaysDisplayKeyAccelerators As Boolean
        Public Property OverflowButtonImage As Image
        Public Property OverflowButtonText As String = ""
        Public Property ResizeOrderIndex As Integer
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment = eHorizontalItemsAlignment.Left

        Public Property TitleVisible As Boolean
            Get
                Return m_titleVisible
            End Get
            Set(ByVal value As Boolean)
                m_titleVisible = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property TitleHeight As Integer
            Get
                Return If(m_titleVisible AndAlso Text <> "", Font.Height + 4, 0)
            End Get
        End Property

        Protected Overrides ReadOnly Property ItemArea As Rectangle
            Get
                Dim r As Rectangle = MyBase.ItemArea
                r.Height = Math.Max(0, r.Height - TitleHeight)
                Return r
            End Get
        End Property

        Protected Overrides ReadOnly Property ItemsAlignment As eHorizontalItemsAlignment
            Get
                Return HorizontalItemAlignment
            End Get
        End Property

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            If Dock <> DockStyle.Top AndAlso Dock <> DockStyle.Bottom AndAlso Dock <> DockStyle.Fill Then
                Dim w As Integer = Math.Max(MeasureItems().Width, If(TitleHeight > 0, TextRenderer.MeasureText(Text, Font).Width, 0)) + Padding.Horizontal
                w = Math.Max(w, MinimumSize.Width)
                If w <> Width Then Width = w
            End If
            MyBase.OnLayout(levent)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using pen As New Pen(SystemColors.ControlDark)
                e.Graphics.DrawLine(pen, Width - 2, 3, Width - 2, Height - 4)
            End Using
            If TitleHeight > 0 Then
                Dim r As New Rectangle(0, Height - TitleHeight, Width - 2, TitleHeight)
                TextRenderer.DrawText(e.Graphics, Text, If(TitleStyle.Font, Font), r, SystemColors.GrayText,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            PerformLayout()
            Invalidate()
        End Sub
    End Class
#End Region

#Region "Panels and simple controls"
    ''' <summary>Panel whose Style colours become its colours; a SingleLine border is drawn on the chosen sides.</summary>
    Public Class PanelEx
        Inherits Panel

        Private ReadOnly m_style As New ItemStyle()

        Public Sub New()
            ResizeRedraw = True
            AddHandler m_style.Changed, AddressOf Style_Changed
        End Sub

        Public ReadOnly Property Style As ItemStyle
            Get
                Return m_style
            End Get
        End Property

        Public Property CanvasColor As Color = SystemColors.Control
        Public Property ColorSchemeStyle As eDotNetBarStyle = eDotNetBarStyle.Office2007
        Public Property DisabledBackColor As Color = Color.Empty

        Private Sub Style_Changed(ByVal sender As Object, ByVal e As EventArgs)
            Dim back As Color = m_style.BackColor1.Effective
            If Not back.IsEmpty Then BackColor = back
            Dim fore As Color = m_style.ForeColor.Effective
            If Not fore.IsEmpty Then ForeColor = fore
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            Dim c1 As Color = m_style.BackColor1.Effective
            Dim c2 As Color = m_style.BackColor2.Effective
            If Not c1.IsEmpty AndAlso Not c2.IsEmpty AndAlso c1 <> c2 AndAlso Width > 0 AndAlso Height > 0 Then
                Using b As New LinearGradientBrush(ClientRectangle, c1, c2, CSng(m_style.GradientAngle))
                    e.Graphics.FillRectangle(b, ClientRectangle)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Only the border lines are painted here and the panel's Text is never drawn. DotNetBar's
        ''' PanelEx draws its text inside the panel.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_style.Border = eBorderType.None OrElse m_style.BorderSide = eBorderSide.None Then Return
            Dim c As Color = m_style.BorderColor.Effective
            If c.IsEmpty Then c = SystemColors.ControlDark
            Dim r As Rectangle = ClientRectangle
            Using pen As New Pen(c)
                Dim side As eBorderSide = m_style.BorderSide
                If (side And eBorderSide.Left) <> 0 Then e.Graphics.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom - 1)
                If (side And eBorderSide.Right) <> 0 Then e.Graphics.DrawLine(pen, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
                If (side And eBorderSide.Top) <> 0 Then e.Graphics.DrawLine(pen, r.Left, r.Top, r.Right - 1, r.Top)
                If (side And eBorderSide.Bottom) <> 0 Then e.Graphics.DrawLine(pen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            End Using
        End Sub
    End Class

    Public Class ButtonX
        Inherits Button

        Private m_hoverImage As Image
        Private m_normalImage As Image
        Private m_position As eImagePosition = eImagePosition.Left

        Public Sub New()
            TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub

        Public Property ColorTable As eButtonColor = eButtonColor.Office2007WithBackground
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007
        Public Property HotTrackingStyle As eHotTrackingStyle = eHotTrackingStyle.Default

        Public Property HoverImage As Image
            Get
                Return m_hoverImage
            End Get
            Set(ByVal value As Image)
                m_hoverImage = value
            End Set
        End Property

        Public Property ImagePosition As eImagePosition
            Get
                Return m_position
            End Get
            Set(ByVal value As eImagePosition)
                m_position = value
                Select Case value
                    Case eImagePosition.Top
                        TextImageRelation = TextImageRelation.ImageAboveText
                    Case eImagePosition.Bottom
                        TextImageRelation = TextImageRelation.TextAboveImage
                    Case eImagePosition.Right
                        TextImageRelation = TextImageRelation.TextBeforeImage
                    Case Else
                        TextImageRelation = TextImageRelation.ImageBeforeText
                End Select
            End Set
        End Property

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            If m_hoverImage IsNot Nothing AndAlso Enabled Then
                m_normalImage = Image
                Image = m_hoverImage
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            If m_hoverImage IsNot Nothing AndAlso Image Is m_hoverImage Then Image = m_normalImage
        End Sub
    End Class

    ''' <summary>Label; TextAlignment/TextLineAlignment place the text, a solid bottom border of BackgroundStyle is drawn.</summary>
    Public Class LabelX
        Inherits Label

        Private m_hAlign As StringAlignment = StringAlignment.Near
        Private m_vAlign As StringAlignment = StringAlignment.Center
        Private m_wordWrap As Boolean

        Public Sub New()
            UpdateAlign()
        End Sub

        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007

        Public Property TextAlignment As StringAlignment
            Get
                Return m_hAlign
            End Get
            Set(ByVal value As StringAlignment)
                m_hAlign = value
                UpdateAlign()
            End Set
        End Property

        Public Property TextLineAlignment As StringAlignment
            Get
                Return m_vAlign
            End Get
            Set(ByVal value As StringAlignment)
                m_vAlign = value
                UpdateAlign()
            End Set
        End Property

        ''' <summary>
        ''' The flag only triggers a repaint. The underlying WinForms Label still wraps its text
        ''' when it is not auto-sized, so False does not keep the text on one line as it does in
        ''' DotNetBar's LabelX.
        ''' </summary>
        Public Property WordWrap As Boolean
            Get
                Return m_wordWrap
            End Get
            Set(ByVal value As Boolean)
                m_wordWrap = value
                Invalidate()
            End Set
        End Property

        Private Sub UpdateAlign()
            Dim table As ContentAlignment(,) = {
                {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight},
                {ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight},
                {ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}}
            TextAlign = table(CInt(m_vAlign), CInt(m_hAlign))
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            If Not BackgroundStyle.BackColor.IsEmpty Then
                Using b As New SolidBrush(BackgroundStyle.BackColor)
                    e.Graphics.FillRectangle(b, ClientRectangle)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If BackgroundStyle.BorderBottom = eStyleBorderType.Solid Then
                Dim c As Color = If(BackgroundStyle.BorderBottomColor.IsEmpty, SystemColors.ControlDark, BackgroundStyle.BorderBottomColor)
                Using pen As New Pen(c, Math.Max(1, BackgroundStyle.BorderBottomWidth))
                    e.Graphics.DrawLine(pen, 0, Height - 1, Width, Height - 1)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>Button that picks a colour with the ColorDialog and shows it in SelectedColorImageRectangle of its image.</summary>
    Public Class ColorPickerButton
        Inherits Button

        Private m_color As Color = Color.Empty

        Public Event SelectedColorChanged As EventHandler

        Public Property AutoExpandOnClick As Boolean
        Public Property ColorTable As eButtonColor = eButtonColor.Office2007WithBackground
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007
        Public Property SelectedColorImageRectangle As Rectangle = Rectangle.Empty

        Public Property SelectedColor As Color
            Get
                Return m_color
            End Get
            Set(ByVal value As Color)
                If value = m_color Then Return
                m_color = value
                Invalidate()
                OnSelectedColorChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnSelectedColorChanged(ByVal e As EventArgs)
            RaiseEvent SelectedColorChanged(Me, e)
        End Sub

        ''' <summary>
        ''' Every click opens the standard ColorDialog, and AutoExpandOnClick is never read.
        ''' DotNetBar's ColorPickerButton instead drops down its own colour palette, and opens it on
        ''' a click only when AutoExpandOnClick is set.
        ''' </summary>
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Using dlg As New ColorDialog()
                dlg.FullOpen = True
                If Not m_color.IsEmpty Then dlg.Color = m_color
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then SelectedColor = dlg.Color
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If m_color.IsEmpty Then Return
            Dim r As Rectangle
            If Image IsNot Nothing AndAlso Not SelectedColorImageRectangle.IsEmpty Then
                r = SelectedColorImageRectangle
                r.Offset((Width - Image.Width) \ 2, (Height - Image.Height) \ 2)
            Else
                r = New Rectangle(4, Height - 7, Width - 8, 4)
            End If
            Using b As New SolidBrush(m_color)
                pevent.Graphics.FillRectangle(b, r)
            End Using
        End Sub
    End Class

    ''' <summary>Splitter; the colour and expand settings are kept only.</summary>
    Public Class ExpandableSplitter
        Inherits Splitter

        ''' <summary>
        ''' Only the dragging behaviour of the WinForms Splitter works. Expandable and
        ''' ExpandActionClick are stored, but a click never collapses or expands the neighbouring
        ''' control, unlike DotNetBar's ExpandableSplitter.
        ''' </summary>
        Public Property Style As eSplitterStyle
        Public Property Expandable As Boolean
        Public Property ExpandActionClick As Boolean
        Public Property BackColor2 As Color
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property ExpandFillColor As Color
        Public Property ExpandFillColorSchemePart As eColorSchemePart
        Public Property ExpandLineColor As Color
        Public Property ExpandLineColorSchemePart As eColorSchemePart
        Public Property GripDarkColor As Color
        Public Property GripDarkColorSchemePart As eColorSchemePart
        Public Property GripLightColor As Color
        Public Property GripLightColorSchemePart As eColorSchemePart
        Public Property HotBackColor As Color
        Public Property HotBackColor2 As Color
        Public Property HotBackColor2SchemePart As eColorSchemePart
        Public Property HotBackColorSchemePart As eColorSchemePart
        Public Property HotExpandFillColor As Color
        Public Property HotExpandFillColorSchemePart As eColorSchemePart
        Public Property HotExpandLineColor As Color
        Public Property HotExpandLineColorSchemePart As eColorSchemePart
        Public Property HotGripDarkColor As Color
        Public Property HotGripDarkColorSchemePart As eColorSchemePart
        Public Property HotGripLightColor As Color
        Public Property HotGripLightColorSchemePart As eColorSchemePart
    End Class
#End Region

#Region "SuperTooltip"
    ''' <summary>Content of a tooltip: header and body are shown, the footer (a help link) is not.</summary>
    Public Class SuperTooltipInfo
        Public Sub New(ByVal headerText As String, ByVal footerText As String, ByVal bodyText As String,
                       ByVal bodyImage As Image, ByVal footerImage As Image, ByVal color As eTooltipColor)
            Me.HeaderText = headerText
            Me.FooterText = footerText
            Me.BodyText = bodyText
            Me.BodyImage = bodyImage
            Me.FooterImage = footerImage
            Me.Color = color
        End Sub

        Public Sub New(ByVal headerText As String, ByVal footerText As String, ByVal bodyText As String,
                       ByVal bodyImage As Image, ByVal footerImage As Image, ByVal color As eTooltipColor,
                       ByVal headerVisible As Boolean, ByVal footerVisible As Boolean, ByVal customSize As Size)
            Me.New(headerText, footerText, bodyText, bodyImage, footerImage, color)
            Me.HeaderVisible = headerVisible
            Me.FooterVisible = footerVisible
            Me.CustomSize = customSize
        End Sub

        Public Property HeaderText As String = ""
        Public Property FooterText As String = ""
        Public Property BodyText As String = ""
        Public Property BodyImage As Image
        Public Property FooterImage As Image
        Public Property Color As eTooltipColor
        Public Property HeaderVisible As Boolean = True
        Public Property FooterVisible As Boolean = True
        Public Property CustomSize As Size

        ''' <summary>The plain text shown: header line, then the body without markup.</summary>
        Friend Function ToText() As String
            Dim body As String = Regex.Replace(If(BodyText, ""), "<br\s*/?>", vbCrLf, RegexOptions.IgnoreCase)
            body = Regex.Replace(body, "<[^>]+>", "").Trim()
            Dim header As String = If(HeaderVisible, If(HeaderText, "").Trim(), "")
            If header = "" Then Return body
            If body = "" Then Return header
            Return header & vbCrLf & body
        End Function
    End Class

    ''' <summary>Gives controls and items a tooltip made of the SuperTooltipInfo text.</summary>
    Public Class SuperTooltip
        Inherits Component

        Private ReadOnly m_tip As New ToolTip()
        Private m_duration As Integer

        Public Sub New()
            m_tip.ShowAlways = True
        End Sub

        ''' <summary>
        ''' This stub never reads DefaultFont, DefaultTooltipSettings, DelayTooltipHideDuration,
        ''' HoverDelayMultiplier, IgnoreFormActiveState or MinimumTooltipSize. In DotNetBar these
        ''' settings change how and when the tooltip appears.
        ''' </summary>
        Public Property DefaultFont As Font
        Public Property DefaultTooltipSettings As SuperTooltipInfo
        Public Property DelayTooltipHideDuration As Integer
        Public Property HoverDelayMultiplier As Integer = 1
        Public Property IgnoreFormActiveState As Boolean
        Public Property LicenseKey As String = ""
        Public Property MinimumTooltipSize As Size

        ''' <summary>Seconds a tooltip stays shown (0 = default).</summary>
        Public Property TooltipDuration As Integer
            Get
                Return m_duration
            End Get
            Set(ByVal value As Integer)
                m_duration = value
                If value > 0 Then m_tip.AutoPopDelay = Math.Min(30000, value * 1000)
            End Set
        End Property

        Public Sub SetSuperTooltip(ByVal component As IComponent, ByVal info As SuperTooltipInfo)
            Dim text As String = If(info Is Nothing, "", info.ToText())
            If TypeOf component Is BaseItem Then
                Dim item As BaseItem = CType(component, BaseItem)
                item.m_superTip = text
                If item.View() IsNot Nothing Then item.RefreshView()
            ElseIf TypeOf component Is Control Then
                m_tip.SetToolTip(CType(component, Control), If(text = "", Nothing, text))
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
#End Region

End Namespace

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>ComboBox that draws ComboItem images when owner-drawn and can list the installed fonts.</summary>
    Public Class ComboBoxEx
        Inherits ComboBox

        Private m_fontsLoaded As Boolean
        Private ReadOnly m_fonts As New Dictionary(Of String, Font)

        Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007

        ''' <summary>Fills the list with the names of the installed font families.</summary>
        Public Sub LoadFonts()
            BeginUpdate()
            Try
                Items.Clear()
                Using installed As New System.Drawing.Text.InstalledFontCollection()
                    For Each family As FontFamily In installed.Families
                        Items.Add(family.Name)
                    Next
                End Using
            Finally
                EndUpdate()
            End Try
            m_fontsLoaded = True
        End Sub

        ''' <summary>The font an installed-font entry is drawn in (the control font when the family can't draw regular text).</summary>
        Private Function PreviewFont(ByVal name As String) As Font
            Dim f As Font = Nothing
            If m_fonts.TryGetValue(name, f) Then Return f
            Try
                Using family As New FontFamily(name)
                    If family.IsStyleAvailable(FontStyle.Regular) Then f = New Font(family, Font.Size)
                End Using
            Catch ex As ArgumentException
                f = Nothing
            End Try
            m_fonts(name) = f
            Return f
        End Function

        Protected Overrides Sub OnMeasureItem(ByVal e As MeasureItemEventArgs)
            MyBase.OnMeasureItem(e)
            e.ItemHeight = Math.Max(ItemHeight, Font.Height + 4)
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                Dim item As Object = Items(e.Index)
                Dim text As String = GetItemText(item)
                Dim r As Rectangle = e.Bounds
                Dim comboItem As DevComponents.Editors.ComboItem = TryCast(item, DevComponents.Editors.ComboItem)
                If comboItem IsNot Nothing AndAlso comboItem.Image IsNot Nothing Then
                    Dim img As Image = comboItem.Image
                    Dim ih As Integer = Math.Min(img.Height, r.Height)
                    Dim iw As Integer = If(img.Height > 0, img.Width * ih \ img.Height, img.Width)
                    e.Graphics.DrawImage(img, New Rectangle(r.Left + 2, r.Top + (r.Height - ih) \ 2, iw, ih))
                    r = New Rectangle(r.Left + iw + 4, r.Top, Math.Max(0, r.Width - iw - 4), r.Height)
                End If
                Dim f As Font = e.Font
                If m_fontsLoaded AndAlso DrawMode = DrawMode.OwnerDrawVariable AndAlso (e.State And DrawItemState.ComboBoxEdit) = 0 Then
                    f = If(PreviewFont(text), e.Font)
                End If
                TextRenderer.DrawText(e.Graphics, text, f, r, e.ForeColor,
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                For Each f As Font In m_fonts.Values
                    If f IsNot Nothing Then f.Dispose()
                Next
                m_fonts.Clear()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class TextBoxX
        Inherits TextBox

        Public ReadOnly Property Border As New DevComponents.DotNetBar.ElementStyle()
    End Class

    Public Class CheckBoxX
        Inherits CheckBox

        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle()
        Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
    End Class

    ''' <summary>Busy indicator: a ring of dots that turns while IsRunning.</summary>
    Public Class CircularProgress
        Inherits Control

        Private ReadOnly m_timer As New Timer()
        Private m_step As Integer

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            m_timer.Interval = 80
            AddHandler m_timer.Tick, AddressOf Timer_Tick
        End Sub

        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle()
        Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007

        Public Property IsRunning As Boolean
            Get
                Return m_timer.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_timer.Enabled = value
                Invalidate()
            End Set
        End Property

        Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs)
            m_step = (m_step + 1) Mod 12
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not IsRunning Then Return
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            Dim size As Integer = Math.Min(Width, Height)
            Dim dot As Single = Math.Max(2.0F, size / 8.0F)
            Dim radius As Single = (size - dot) / 2.0F - 1
            Dim cx As Single = Width / 2.0F
            Dim cy As Single = Height / 2.0F
            For i As Integer = 0 To 11
                Dim age As Integer = (m_step - i + 12) Mod 12
                Dim alpha As Integer = Math.Max(30, 255 - age * 20)
                Dim angle As Double = i * Math.PI / 6
                Using b As New SolidBrush(Color.FromArgb(alpha, Color.DarkSlateGray))
                    e.Graphics.FillEllipse(b, CSng(cx + radius * Math.Cos(angle) - dot / 2), CSng(cy + radius * Math.Sin(angle) - dot / 2), dot, dot)
                End Using
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Grid column of read-only label cells.</summary>
    Public Class DataGridViewLabelXColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            [ReadOnly] = True
        End Sub

        ''' <summary>
        ''' Kept and copied by Clone but never applied. The column's cells are ordinary text box
        ''' cells, so their vertical text placement follows the cell style, not this property as in
        ''' DotNetBar's label column.
        ''' </summary>
        Public Property TextLineAlignment As StringAlignment = StringAlignment.Center

        Public Overrides Function Clone() As Object
            Dim c As DataGridViewLabelXColumn = CType(MyBase.Clone(), DataGridViewLabelXColumn)
            c.TextLineAlignment = TextLineAlignment
            Return c
        End Function
    End Class

End Namespace
