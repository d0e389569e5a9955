' Stand-in for DevComponents DotNetBar tab controls (SuperTabControl and TabControl), written for this program.
' Both are panel switchers: a drawn strip of tab headers and one visible page panel (the selected tab's
' AttachedControl); the other page panels are hidden.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

#Region "Tab strip drawing"
    ''' <summary>What a control with a tab strip tells the strip.</summary>
    Friend Interface ITabSource
        ReadOnly Property TabCount As Integer
        Function TabText(ByVal index As Integer) As String
        Function TabFont(ByVal index As Integer, ByVal selected As Boolean) As Font
        Function TabVisible(ByVal index As Integer) As Boolean
        Function TabTip(ByVal index As Integer) As String
        ReadOnly Property SelectedIndex As Integer
        Sub SelectFromStrip(ByVal index As Integer)
    End Interface

    ''' <summary>Measures, draws and hit-tests the tab headers of a control.</summary>
    Friend Class TabStripLogic
        Private ReadOnly m_host As Control
        Private ReadOnly m_source As ITabSource
        Private m_rects As Rectangle() = New Rectangle() {}
        Private m_hot As Integer = -1
        Private m_tip As ToolTip

        Friend Alignment As eTabStripAlignment = eTabStripAlignment.Top
        Friend FixedTabSize As Size = Size.Empty
        Friend HSpacing As Integer = 8
        Friend VSpacing As Integer = 4

        Friend Sub New(ByVal host As Control, ByVal source As ITabSource)
            m_host = host
            m_source = source
        End Sub

        Private ReadOnly Property Vertical As Boolean
            Get
                Return Alignment = eTabStripAlignment.Left OrElse Alignment = eTabStripAlignment.Right
            End Get
        End Property

        Private Function TextSize(ByVal i As Integer) As Size
            Dim f As Font = If(m_source.TabFont(i, i = m_source.SelectedIndex), m_host.Font)
            Return TextRenderer.MeasureText(If(m_source.TabText(i), "") & " ", f)
        End Function

        ''' <summary>Width (left/right strip) or height (top/bottom strip) of the strip.</summary>
        Friend Function Thickness() As Integer
            Dim t As Integer = 0
            For i As Integer = 0 To m_source.TabCount - 1
                If Not m_source.TabVisible(i) Then Continue For
                Dim s As Size = TextSize(i)
                If Vertical Then
                    t = Math.Max(t, s.Width + 2 * HSpacing)
                Else
                    t = Math.Max(t, s.Height + 2 * VSpacing)
                End If
            Next
            If t = 0 Then t = If(Vertical, 0, m_host.Font.Height + 2 * VSpacing)
            If Vertical AndAlso FixedTabSize.Width > 0 Then t = FixedTabSize.Width
            If Not Vertical AndAlso FixedTabSize.Height > 0 Then t = FixedTabSize.Height
            Return t
        End Function

        Friend Function StripRect() As Rectangle
            Dim c As Rectangle = m_host.ClientRectangle
            Dim t As Integer = Thickness()
            Select Case Alignment
                Case eTabStripAlignment.Left
                    Return New Rectangle(c.Left, c.Top, t, c.Height)
                Case eTabStripAlignment.Right
                    Return New Rectangle(c.Right - t, c.Top, t, c.Height)
                Case eTabStripAlignment.Bottom
                    Return New Rectangle(c.Left, c.Bottom - t, c.Width, t)
                Case Else
                    Return New Rectangle(c.Left, c.Top, c.Width, t)
            End Select
        End Function

        ''' <summary>The client area left for the page panels.</summary>
        Friend Function ContentRect() As Rectangle
            Dim c As Rectangle = m_host.ClientRectangle
            Dim t As Integer = Thickness()
            Select Case Alignment
                Case eTabStripAlignment.Left
                    Return New Rectangle(c.Left + t, c.Top, Math.Max(0, c.Width - t), c.Height)
                Case eTabStripAlignment.Right
                    Return New Rectangle(c.Left, c.Top, Math.Max(0, c.Width - t), c.Height)
                Case eTabStripAlignment.Bottom
                    Return New Rectangle(c.Left, c.Top, c.Width, Math.Max(0, c.Height - t))
                Case Else
                    Return New Rectangle(c.Left, c.Top + t, c.Width, Math.Max(0, c.Height - t))
            End Select
        End Function

        Private Sub ComputeRects()
            Dim strip As Rectangle = StripRect()
            Dim rects(m_source.TabCount - 1) As Rectangle
            Dim pos As Integer = If(Vertical, strip.Top + 2, strip.Left + 2)
            For i As Integer = 0 To m_source.TabCount - 1
                If Not m_source.TabVisible(i) Then Continue For
                Dim s As Size = TextSize(i)
                If Vertical Then
                    Dim h As Integer = If(FixedTabSize.Height > 0, FixedTabSize.Height, s.Height + 2 * VSpacing)
                    rects(i) = New Rectangle(strip.Left, pos, strip.Width, h)
                    pos += h
                Else
                    Dim w As Integer = If(FixedTabSize.Width > 0, FixedTabSize.Width, s.Width + 2 * HSpacing)
                    rects(i) = New Rectangle(pos, strip.Top, w, strip.Height)
                    pos += w
                End If
            Next
            m_rects = rects
        End Sub

        Friend Function HitTest(ByVal p As Point) As Integer
            ComputeRects()
            For i As Integer = 0 To m_rects.Length - 1
                If m_rects(i).Contains(p) Then Return i
            Next
            Return -1
        End Function

        Friend Sub Paint(ByVal g As Graphics)
            ComputeRects()
            Dim strip As Rectangle = StripRect()
            Using back As New SolidBrush(SystemColors.Control)
                g.FillRectangle(back, strip)
            End Using
            Dim selected As Integer = m_source.SelectedIndex
            For i As Integer = 0 To m_rects.Length - 1
                If m_rects(i).IsEmpty Then Continue For
                Dim r As Rectangle = m_rects(i)
                Dim isSelected As Boolean = (i = selected)
                Dim fill As Color = If(isSelected, SystemColors.Window, If(i = m_hot, SystemColors.ControlLight, SystemColors.Control))
                Using b As New SolidBrush(fill)
                    g.FillRectangle(b, r)
                End Using
                Using pen As New Pen(SystemColors.ControlDark)
                    g.DrawRectangle(pen, r.Left, r.Top, r.Width - 1, r.Height - 1)
                End Using
                Dim textRect As Rectangle = r
                textRect.Inflate(-HSpacing \ 2, 0)
                Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or
                    If(Vertical, TextFormatFlags.Left, TextFormatFlags.HorizontalCenter)
                TextRenderer.DrawText(g, m_source.TabText(i), If(m_source.TabFont(i, isSelected), m_host.Font), textRect,
                                      If(m_host.Enabled, m_host.ForeColor, SystemColors.GrayText), flags)
            Next
        End Sub

        Friend Sub MouseDown(ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.Left Then Return
            Dim i As Integer = HitTest(e.Location)
            If i >= 0 Then m_source.SelectFromStrip(i)
        End Sub

        Friend Sub MouseMove(ByVal e As MouseEventArgs)
            Dim i As Integer = HitTest(e.Location)
            If i = m_hot Then Return
            m_hot = i
            m_host.Invalidate(StripRect())
            Dim tip As String = If(i >= 0, m_source.TabTip(i), "")
            If m_tip Is Nothing Then
                If String.IsNullOrEmpty(tip) Then Return
                m_tip = New ToolTip()
            End If
            m_tip.SetToolTip(m_host, If(String.IsNullOrEmpty(tip), Nothing, tip))
        End Sub

        Friend Sub MouseLeave()
            If m_hot < 0 Then Return
            m_hot = -1
            m_host.Invalidate(StripRect())
        End Sub

        Friend Sub Dispose()
            If m_tip IsNot Nothing Then m_tip.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' A panel with a tab strip along one side (TabStripLogic, which asks the subclass for the
    ''' tabs through ITabSource); the page panels fill the rest (DisplayRectangle).
    ''' </summary>
    Public MustInherit Class TabStripPanel
        Inherits Panel

        Friend ReadOnly m_strip As TabStripLogic

        Protected Sub New()
            m_strip = New TabStripLogic(Me, DirectCast(Me, ITabSource))
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Friend Sub RefreshStrip()
            PerformLayout()
            Invalidate()
        End Sub

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Return m_strip.ContentRect()
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            m_strip.Paint(e.Graphics)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            m_strip.MouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            m_strip.MouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            m_strip.MouseLeave()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            RefreshStrip()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_strip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
#End Region

#Region "SuperTabControl"
    Public Class SuperTabItem
        Inherits BaseItem

        Private m_attached As Control
        Private m_tabFont As Font
        Private m_selectedTabFont As Font

        Public Property AttachedControl As Control
            Get
                Return m_attached
            End Get
            Set(ByVal value As Control)
                m_attached = value
                If m_owner IsNot Nothing Then m_owner.OnItemsChanged()
            End Set
        End Property

        Public Property TabFont As Font
            Get
                Return m_tabFont
            End Get
            Set(ByVal value As Font)
                m_tabFont = value
                ItemChanged()
            End Set
        End Property

        Public Property SelectedTabFont As Font
            Get
                Return m_selectedTabFont
            End Get
            Set(ByVal value As Font)
                m_selectedTabFont = value
                ItemChanged()
            End Set
        End Property
    End Class

    Public Class SuperTabControlPanel
        Inherits Panel

        Public Property TabItem As SuperTabItem
    End Class

    ''' <summary>The close/menu buttons of a SuperTabControl (kept, not shown).</summary>
    Public Class SuperTabControlBox
        Inherits BaseItem

        Public ReadOnly Property CloseBox As New SuperTabCloseBox()
        Public ReadOnly Property MenuBox As New SuperTabMenuBox()
    End Class

    Public Class SuperTabCloseBox
        Inherits BaseItem
    End Class

    Public Class SuperTabMenuBox
        Inherits BaseItem
    End Class

    Public Class SuperTabControl
        Inherits TabStripPanel
        Implements IItemOwner, ITabSource, ISupportInitialize

        Private ReadOnly m_tabs As SubItemsCollection
        Private m_selected As Integer = -1

        Public Sub New()
            m_tabs = New SubItemsCollection(Me)
        End Sub

        Public ReadOnly Property Tabs As SubItemsCollection
            Get
                Return m_tabs
            End Get
        End Property

        Public ReadOnly Property ControlBox As New SuperTabControlBox()
        ''' <summary>
        ''' TabStyle is stored but never read, so every tab is painted the same flat, system-colored
        ''' way, unlike DotNetBar, where the style changes how the tabs are drawn.
        ''' </summary>
        Public Property TabStyle As eSuperTabStyle
        ''' <summary>
        ''' Only stored: the stub has no drag handling, so tabs can't be reordered with the mouse as
        ''' DotNetBar's SuperTabControl allows when this is true.
        ''' </summary>
        Public Property ReorderTabsEnabled As Boolean = True

        Public Property TabAlignment As eTabStripAlignment
            Get
                Return m_strip.Alignment
            End Get
            Set(ByVal value As eTabStripAlignment)
                m_strip.Alignment = value
                RefreshStrip()
            End Set
        End Property

        Public Property FixedTabSize As Size
            Get
                Return m_strip.FixedTabSize
            End Get
            Set(ByVal value As Size)
                m_strip.FixedTabSize = value
                RefreshStrip()
            End Set
        End Property

        Public Property TabHorizontalSpacing As Integer
            Get
                Return m_strip.HSpacing
            End Get
            Set(ByVal value As Integer)
                m_strip.HSpacing = value
                RefreshStrip()
            End Set
        End Property

        Public Property TabVerticalSpacing As Integer
            Get
                Return m_strip.VSpacing
            End Get
            Set(ByVal value As Integer)
                m_strip.VSpacing = value
                RefreshStrip()
            End Set
        End Property

        Public Property SelectedTabIndex As Integer
            Get
                Return If(m_selected < m_tabs.Count, m_selected, -1)
            End Get
            Set(ByVal value As Integer)
                If value = m_selected Then Return
                m_selected = value
                UpdatePanels()
            End Set
        End Property

        Private ReadOnly Property SelectedTab As SuperTabItem
            Get
                Dim i As Integer = SelectedTabIndex
                Return If(i >= 0, TryCast(m_tabs(i), SuperTabItem), Nothing)
            End Get
        End Property

        ''' <summary>Shows the selected tab's panel and hides every other page panel.</summary>
        Private Sub UpdatePanels()
            If m_tabs.Count > 0 AndAlso (m_selected < 0 OrElse m_selected >= m_tabs.Count) Then m_selected = 0
            Dim tab As SuperTabItem = SelectedTab
            Dim shown As Control = If(tab Is Nothing, Nothing, tab.AttachedControl)
            For Each c As Control In Controls
                If TypeOf c Is SuperTabControlPanel Then c.Visible = (c Is shown)
            Next
            If shown IsNot Nothing Then
                If shown.Parent IsNot Me Then Controls.Add(shown)
                shown.Visible = True
                shown.BringToFront()
            End If
            RefreshStrip()
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is SuperTabControlPanel Then UpdatePanels()
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Invalidate()
        End Sub

        Friend Sub OnItemsChanged() Implements IItemOwner.OnItemsChanged
            UpdatePanels()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            UpdatePanels()
        End Sub

        Private ReadOnly Property TabCount As Integer Implements ITabSource.TabCount
            Get
                Return m_tabs.Count
            End Get
        End Property

        Private Function TabText(ByVal index As Integer) As String Implements ITabSource.TabText
            Return m_tabs(index).Text
        End Function

        Private Function TabFontOf(ByVal index As Integer, ByVal selected As Boolean) As Font Implements ITabSource.TabFont
            Dim tab As SuperTabItem = TryCast(m_tabs(index), SuperTabItem)
            If tab Is Nothing Then Return Nothing
            Return If(selected AndAlso tab.SelectedTabFont IsNot Nothing, tab.SelectedTabFont, tab.TabFont)
        End Function

        Private Function TabVisible(ByVal index As Integer) As Boolean Implements ITabSource.TabVisible
            Return m_tabs(index).Visible
        End Function

        Private Function TabTip(ByVal index As Integer) As String Implements ITabSource.TabTip
            Return m_tabs(index).TipText
        End Function

        Private ReadOnly Property StripSelectedIndex As Integer Implements ITabSource.SelectedIndex
            Get
                Return SelectedTabIndex
            End Get
        End Property

        Private Sub SelectFromStrip(ByVal index As Integer) Implements ITabSource.SelectFromStrip
            SelectedTabIndex = index
        End Sub
    End Class
#End Region

#Region "TabControl"
    ''' <summary>A tab of a TabControl; its page is AttachedControl (a TabControlPanel).</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class TabItem
        Inherits Component

        Friend m_owner As TabControl
        Friend m_ownsPanel As Boolean
        Private m_text As String = ""

        Public Property Tooltip As String = ""
        Public Property AttachedControl As Control

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(ByVal value As String)
                m_text = If(value, "")
                If m_owner IsNot Nothing Then m_owner.RefreshStrip()
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_text
        End Function
    End Class

    Public Class TabControlPanel
        Inherits PanelEx

        Public Property TabItem As TabItem
    End Class

    Public Class TabsCollection
        Inherits System.Collections.ObjectModel.Collection(Of TabItem)

        Private ReadOnly m_owner As TabControl

        Friend Sub New(ByVal owner As TabControl)
            m_owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As TabItem)
            MyBase.InsertItem(index, item)
            item.m_owner = m_owner
            m_owner.OnTabsChanged(Nothing)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As TabItem)
            Dim old As TabItem = Me(index)
            MyBase.SetItem(index, item)
            item.m_owner = m_owner
            m_owner.OnTabsChanged(old)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim old As TabItem = Me(index)
            MyBase.RemoveItem(index)
            old.m_owner = Nothing
            m_owner.OnTabsChanged(old)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim olds As New List(Of TabItem)(Me)
            MyBase.ClearItems()
            For Each t As TabItem In olds
                t.m_owner = Nothing
                m_owner.OnTabsChanged(t)
            Next
            If olds.Count = 0 Then m_owner.OnTabsChanged(Nothing)
        End Sub
    End Class

    Public Class TabStripTabChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal oldTab As TabItem, ByVal newTab As TabItem)
            Me.OldTab = oldTab
            Me.NewTab = newTab
        End Sub

        Public ReadOnly Property OldTab As TabItem
        Public ReadOnly Property NewTab As TabItem
    End Class

    ''' <summary>Tabbed pages (document tabs): Tabs of TabItem, each showing its AttachedControl panel.</summary>
    Public Class TabControl
        Inherits TabStripPanel
        Implements ITabSource, ISupportInitialize

        Private ReadOnly m_tabs As TabsCollection
        Private m_selected As TabItem
        Private m_creating As Boolean

        Public Event SelectedTabChanged As EventHandler(Of TabStripTabChangedEventArgs)

        Public Sub New()
            m_tabs = New TabsCollection(Me)
        End Sub

        Public ReadOnly Property Tabs As TabsCollection
            Get
                Return m_tabs
            End Get
        End Property

        ''' <summary>
        ''' Stored only; TabStripLogic paints the same flat tabs for every value, whereas DotNetBar
        ''' draws the strip in the chosen style.
        ''' </summary>
        Public Property Style As eTabStripStyle = eTabStripStyle.Flat

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            UpdatePanels()
        End Sub

        Public Property SelectedTab As TabItem
            Get
                Return m_selected
            End Get
            Set(ByVal value As TabItem)
                If value IsNot Nothing AndAlso Not m_tabs.Contains(value) Then Return
                If value Is m_selected Then Return
                Dim old As TabItem = m_selected
                m_selected = value
                UpdatePanels()
                RaiseEvent SelectedTabChanged(Me, New TabStripTabChangedEventArgs(old, value))
            End Set
        End Property

        ''' <summary>Adds a tab with a new, empty page panel and returns it; it is not selected (set SelectedTab when its page is filled).</summary>
        Public Function CreateTab(ByVal text As String) As TabItem
            Dim tab As New TabItem()
            Dim panel As New TabControlPanel()
            panel.Dock = DockStyle.Fill
            panel.TabItem = tab
            tab.Text = text
            tab.AttachedControl = panel
            tab.m_ownsPanel = True
            Controls.Add(panel)
            m_creating = True
            Try
                m_tabs.Add(tab)
            Finally
                m_creating = False
            End Try
            Return tab
        End Function

        ''' <summary>Keeps the selection and the panels in step with Tabs; a removed tab's panel made by CreateTab is disposed.</summary>
        Friend Sub OnTabsChanged(ByVal removed As TabItem)
            If removed IsNot Nothing AndAlso removed.AttachedControl IsNot Nothing Then
                removed.AttachedControl.Visible = False
                If removed.m_ownsPanel Then
                    Controls.Remove(removed.AttachedControl)
                    removed.AttachedControl.Dispose()
                    removed.AttachedControl = Nothing
                    removed.m_ownsPanel = False
                End If
            End If
            If m_selected IsNot Nothing AndAlso Not m_tabs.Contains(m_selected) Then
                Dim old As TabItem = m_selected
                m_selected = If(m_tabs.Count > 0, m_tabs(m_tabs.Count - 1), Nothing)
                UpdatePanels()
                RaiseEvent SelectedTabChanged(Me, New TabStripTabChangedEventArgs(old, m_selected))
            ElseIf m_selected Is Nothing AndAlso m_tabs.Count > 0 AndAlso Not m_creating Then
                SelectedTab = m_tabs(0)
            Else
                UpdatePanels()
            End If
        End Sub

        Private Sub UpdatePanels()
            Dim shown As Control = If(m_selected Is Nothing, Nothing, m_selected.AttachedControl)
            For Each t As TabItem In m_tabs
                If t.AttachedControl IsNot Nothing AndAlso t.AttachedControl IsNot shown Then t.AttachedControl.Visible = False
            Next
            If shown IsNot Nothing Then
                If shown.Parent IsNot Me Then Controls.Add(shown)
                shown.Visible = True
                shown.BringToFront()
            End If
            RefreshStrip()
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is TabControlPanel Then
                Dim tab As TabItem = CType(e.Control, TabControlPanel).TabItem
                e.Control.Visible = (tab IsNot Nothing AndAlso tab Is m_selected)
            End If
        End Sub

        Private ReadOnly Property TabCount As Integer Implements ITabSource.TabCount
            Get
                Return m_tabs.Count
            End Get
        End Property

        Private Function TabText(ByVal index As Integer) As String Implements ITabSource.TabText
            Return m_tabs(index).Text
        End Function

        Private Function TabFontOf(ByVal index As Integer, ByVal selected As Boolean) As Font Implements ITabSource.TabFont
            Return Nothing
        End Function

        Private Function TabVisible(ByVal index As Integer) As Boolean Implements ITabSource.TabVisible
            Return True
        End Function

        Private Function TabTip(ByVal index As Integer) As String Implements ITabSource.TabTip
            Return m_tabs(index).Tooltip
        End Function

        Private ReadOnly Property StripSelectedIndex As Integer Implements ITabSource.SelectedIndex
            Get
                Return If(m_selected Is Nothing, -1, m_tabs.IndexOf(m_selected))
            End Get
        End Property

        Private Sub SelectFromStrip(ByVal index As Integer) Implements ITabSource.SelectFromStrip
            SelectedTab = m_tabs(index)
        End Sub
    End Class
#End Region

End Namespace
