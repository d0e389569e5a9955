' Stand-in for DevComponents DotNetBar docking (DotNetBarManager, DockSite, Bar, DockContainerItem,
' PanelDockContainer, document dock layout objects), written for this program. Docking is plain DockStyle
' layout: a DockSite is a docked panel the user can resize by its inner edge; a Bar shows a caption and the
' control of its DockContainerItem, or its other items in a row (tool or status bar).

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    ''' <summary>Keeps the dock sites of a form or user control; the dock settings are kept only.</summary>
    Public Class DotNetBarManager
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property AutoDispatchShortcuts As New ShortcutsCollection()
        Public Property BottomDockSite As DockSite
        Public Property LeftDockSite As DockSite
        Public Property RightDockSite As DockSite
        Public Property TopDockSite As DockSite
        Public Property ToolbarBottomDockSite As DockSite
        Public Property ToolbarLeftDockSite As DockSite
        Public Property ToolbarRightDockSite As DockSite
        Public Property ToolbarTopDockSite As DockSite
        Public Property EnableFullSizeDock As Boolean = True
        Public Property LicenseKey As String = ""
        Public Property ParentForm As Form
        Public Property ParentUserControl As UserControl
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007
    End Class

    Public MustInherit Class DocumentBaseContainer
    End Class

    Public Class DocumentBarContainer
        Inherits DocumentBaseContainer

        Public Sub New(ByVal bar As Bar, ByVal width As Integer, ByVal height As Integer)
            Me.Bar = bar
            Me.Width = width
            Me.Height = height
        End Sub

        Public ReadOnly Property Bar As Bar
        Public ReadOnly Property Width As Integer
        Public ReadOnly Property Height As Integer
    End Class

    Public Class DocumentDockContainer
        Inherits DocumentBaseContainer

        Public Sub New()
        End Sub

        Public Sub New(ByVal documents As DocumentBaseContainer(), ByVal orientation As eOrientation)
            Me.Documents.AddRange(documents)
            Me.Orientation = orientation
        End Sub

        Public ReadOnly Property Documents As New List(Of DocumentBaseContainer)
        Public Property Orientation As eOrientation
    End Class

    ''' <summary>Docked area holding bars; dragging its inner edge resizes it.</summary>
    Public Class DockSite
        Inherits Panel

        Friend Const GripSize As Integer = 3
        Private m_dragFrom As Point
        Private m_dragSize As Size
        Private m_dragging As Boolean

        Public Property DocumentDockContainer As DocumentDockContainer

        Private ReadOnly Property HasBars As Boolean
            Get
                Return Controls.Count > 0
            End Get
        End Property

        Private Function GripRect() As Rectangle
            Dim c As Rectangle = ClientRectangle
            Select Case Dock
                Case DockStyle.Right
                    Return New Rectangle(c.Left, c.Top, GripSize, c.Height)
                Case DockStyle.Left
                    Return New Rectangle(c.Right - GripSize, c.Top, GripSize, c.Height)
                Case DockStyle.Top
                    Return New Rectangle(c.Left, c.Bottom - GripSize, c.Width, GripSize)
                Case DockStyle.Bottom
                    Return New Rectangle(c.Left, c.Top, c.Width, GripSize)
            End Select
            Return Rectangle.Empty
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim r As Rectangle = ClientRectangle
            Select Case Dock
                Case DockStyle.Right
                    r = New Rectangle(r.Left + GripSize, r.Top, Math.Max(0, r.Width - GripSize), r.Height)
                Case DockStyle.Left
                    r.Width = Math.Max(0, r.Width - GripSize)
                Case DockStyle.Top
                    r.Height = Math.Max(0, r.Height - GripSize)
                Case DockStyle.Bottom
                    r = New Rectangle(r.Left, r.Top + GripSize, r.Width, Math.Max(0, r.Height - GripSize))
                Case Else
                    Return
            End Select
            For Each c As Control In Controls
                If c.Visible Then c.Bounds = r
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left AndAlso HasBars AndAlso GripRect().Contains(e.Location) Then
                m_dragging = True
                m_dragFrom = PointToScreen(e.Location)
                m_dragSize = Size
                Capture = True
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If m_dragging Then
                Dim p As Point = PointToScreen(e.Location)
                Dim dx As Integer = p.X - m_dragFrom.X
                Dim dy As Integer = p.Y - m_dragFrom.Y
                Select Case Dock
                    Case DockStyle.Right
                        Width = Math.Max(40, m_dragSize.Width - dx)
                    Case DockStyle.Left
                        Width = Math.Max(40, m_dragSize.Width + dx)
                    Case DockStyle.Top
                        Height = Math.Max(30, m_dragSize.Height + dy)
                    Case DockStyle.Bottom
                        Height = Math.Max(30, m_dragSize.Height - dy)
                End Select
            ElseIf HasBars AndAlso GripRect().Contains(e.Location) Then
                Cursor = If(Dock = DockStyle.Left OrElse Dock = DockStyle.Right, Cursors.VSplit, Cursors.HSplit)
            Else
                Cursor = Cursors.Default
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_dragging = False
            Capture = False
        End Sub
    End Class

    ''' <summary>Content panel of a DockContainerItem.</summary>
    Public Class PanelDockContainer
        Inherits PanelEx
    End Class

    ''' <summary>Item of a Bar showing a control (a PanelDockContainer) under the bar's caption.</summary>
    Public Class DockContainerItem
        Inherits BaseItem

        Private m_control As Control
        Private m_width As Integer

        Public Property Control As Control
            Get
                Return m_control
            End Get
            Set(ByVal value As Control)
                m_control = value
                RequestLayout()
            End Set
        End Property

        ''' <summary>Width of the shown control; setting it sizes the bar (and its dock site) to the value.</summary>
        Public Property Width As Integer
            Get
                If m_control IsNot Nothing AndAlso TypeOf m_control.Parent Is Bar Then Return m_control.Width
                Return m_width
            End Get
            Set(ByVal value As Integer)
                m_width = value
                Dim host As Bar = TryCast(m_owner, Bar)
                If host Is Nothing Then Return
                If TypeOf host.Parent Is DockSite AndAlso (host.Parent.Dock = DockStyle.Left OrElse host.Parent.Dock = DockStyle.Right) Then
                    host.Parent.Width = value + DockSite.GripSize
                Else
                    host.Width = value
                End If
            End Set
        End Property
    End Class

    ''' <summary>Bar: with a DockContainerItem a captioned pane showing its control; otherwise a row of items.</summary>
    Public Class Bar
        Inherits ItemControl
        Implements ISupportInitialize

        Friend Const PaneMargin As Integer = 3
        Private m_captionColor As Color = SystemColors.ControlText
        Private m_grab As eGrabHandleStyle = eGrabHandleStyle.None

        Public Sub New()
            Padding = New Padding(2)
        End Sub

        Public Property AutoCreateCaptionMenu As Boolean = True
        Public Property AutoSyncBarCaption As Boolean
        Public Property CanCustomize As Boolean = True
        Public Property CanDockBottom As Boolean = True
        Public Property CanDockLeft As Boolean = True
        Public Property CanDockRight As Boolean = True
        Public Property CanDockTab As Boolean = True
        Public Property CanDockTop As Boolean = True
        Public Property CanReorderTabs As Boolean = True
        ''' <summary>
        ''' The CanDock and CanUndock flags are kept only: bars here never float and never move to
        ''' another site, whereas in DotNetBar the user can drag a bar out to float or onto another
        ''' dock site.
        ''' </summary>
        Public Property CanUndock As Boolean = True
        Public Property DockedBorderStyle As eBorderType = eBorderType.None
        ''' <summary>
        ''' The layout here follows whether the bar holds a DockContainerItem and ignores this
        ''' value, which DotNetBar reads to choose between toolbar layout and dock-container layout.
        ''' </summary>
        Public Property LayoutType As eLayoutType = eLayoutType.Toolbar
        Public Property Stretch As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub

        Public Property CaptionForeColor As Color
            Get
                Return m_captionColor
            End Get
            Set(ByVal value As Color)
                m_captionColor = value
                Invalidate()
            End Set
        End Property

        Public Property GrabHandleStyle As eGrabHandleStyle
            Get
                Return m_grab
            End Get
            Set(ByVal value As eGrabHandleStyle)
                m_grab = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property CaptionHeight As Integer
            Get
                Return If(m_grab = eGrabHandleStyle.Caption, Font.Height + 8, 0)
            End Get
        End Property

        Protected Overrides ReadOnly Property ItemArea As Rectangle
            Get
                Dim r As Rectangle = MyBase.ItemArea
                Dim c As Integer = CaptionHeight
                Return New Rectangle(r.Left, r.Top + c, r.Width, Math.Max(0, r.Height - c))
            End Get
        End Property

        Private Function DockItems() As List(Of DockContainerItem)
            Dim list As New List(Of DockContainerItem)
            For Each item As BaseItem In Items
                If TypeOf item Is DockContainerItem Then list.Add(CType(item, DockContainerItem))
            Next
            Return list
        End Function

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim shown As Control = Nothing
            ' Only the first visible item that has a control is shown, and every other item's
            ' control is hidden. DotNetBar instead shows a tab strip for switching between several
            ' dock container items in one bar; no tabs are drawn here.
            For Each d As DockContainerItem In DockItems()
                If d.Control Is Nothing Then Continue For
                If shown Is Nothing AndAlso d.Visible Then
                    shown = d.Control
                Else
                    d.Control.Visible = False
                End If
            Next
            If shown Is Nothing Then Return
            If shown.Parent IsNot Me Then Controls.Add(shown)
            Dim top As Integer = CaptionHeight
            shown.SetBounds(PaneMargin, top, Math.Max(0, ClientSize.Width - 2 * PaneMargin), Math.Max(0, ClientSize.Height - top - PaneMargin))
            shown.Visible = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If CaptionHeight > 0 Then
                Dim r As New Rectangle(PaneMargin, 0, Math.Max(0, Width - 2 * PaneMargin), CaptionHeight)
                TextRenderer.DrawText(e.Graphics, Text, Font, r, m_captionColor,
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
            End If
            If DockedBorderStyle = eBorderType.SingleLine Then
                Using pen As New Pen(SystemColors.ControlDark)
                    e.Graphics.DrawRectangle(pen, 0, 0, Width - 1, Height - 1)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            Invalidate()
        End Sub
    End Class

End Namespace
