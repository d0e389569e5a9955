' Stand-in for DevComponents DotNetBar ribbon (RibbonControl, RibbonTabItem, RibbonPanel), written for this
' program. The ribbon is a strip of tab headers (one per RibbonTabItem) over the selected tab's RibbonPanel,
' which holds RibbonBars side by side.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    ''' <summary>Page of a ribbon (or a plain ribbon area on a form): holds RibbonBars.</summary>
    Public Class RibbonPanel
        Inherits Panel

        ''' <summary>
        ''' These style objects are never read by the stub, which paints the panel as a plain Panel;
        ''' in DotNetBar they set the panel's background and border look.
        ''' </summary>
        Public ReadOnly Property Style As New ElementStyle()
        Public ReadOnly Property StyleMouseDown As New ElementStyle()
        Public ReadOnly Property StyleMouseOver As New ElementStyle()
        Public Property ColorSchemeStyle As eDotNetBarStyle = eDotNetBarStyle.Office2007
    End Class

    ''' <summary>A tab of a RibbonControl; Checked marks the selected tab, Panel is its page.</summary>
    Public Class RibbonTabItem
        Inherits BaseItem

        Private m_checked As Boolean
        Private m_panel As RibbonPanel

        Public Property Panel As RibbonPanel
            Get
                Return m_panel
            End Get
            Set(ByVal value As RibbonPanel)
                m_panel = value
                If m_owner IsNot Nothing Then m_owner.OnItemsChanged()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(ByVal value As Boolean)
                If value = m_checked Then Return
                m_checked = value
                Dim ribbon As RibbonControl = TryCast(m_owner, RibbonControl)
                If ribbon IsNot Nothing AndAlso value Then ribbon.SelectedRibbonTabItem = Me Else ItemChanged()
            End Set
        End Property

        Friend Sub SetChecked(ByVal value As Boolean)
            m_checked = value
        End Sub
    End Class

    ''' <summary>Ribbon: tab headers over the selected tab's panel.</summary>
    Public Class RibbonControl
        Inherits TabStripPanel
        Implements IItemOwner, ITabSource

        Private ReadOnly m_items As SubItemsCollection
        Private m_selected As RibbonTabItem

        Public Sub New()
            m_items = New SubItemsCollection(Me)
            m_strip.HSpacing = 12
            Dock = DockStyle.Top
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return m_items
            End Get
        End Property

        ''' <summary>
        ''' Style and CaptionVisible are only stored: the stub always draws the same flat,
        ''' system-colored tab strip and no caption area, whereas DotNetBar's ribbon renders in the
        ''' chosen style and can show the form caption when CaptionVisible is set.
        ''' </summary>
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007
        Public Property CaptionVisible As Boolean

        Public Property SelectedRibbonTabItem As RibbonTabItem
            Get
                Return m_selected
            End Get
            Set(ByVal value As RibbonTabItem)
                If value Is m_selected Then Return
                m_selected = value
                For Each t As RibbonTabItem In Tabs()
                    t.SetChecked(t Is value)
                Next
                UpdatePanels()
            End Set
        End Property

        Private Function Tabs() As List(Of RibbonTabItem)
            Dim list As New List(Of RibbonTabItem)
            For Each item As BaseItem In m_items
                If TypeOf item Is RibbonTabItem Then list.Add(CType(item, RibbonTabItem))
            Next
            Return list
        End Function

        Private Sub UpdatePanels()
            Dim tabList As List(Of RibbonTabItem) = Tabs()
            If m_selected IsNot Nothing AndAlso Not tabList.Contains(m_selected) Then m_selected = Nothing
            If m_selected Is Nothing Then
                For Each t As RibbonTabItem In tabList
                    If t.Checked Then m_selected = t
                Next
                If m_selected Is Nothing AndAlso tabList.Count > 0 Then m_selected = tabList(0)
                For Each t As RibbonTabItem In tabList
                    t.SetChecked(t Is m_selected)
                Next
            End If
            Dim shown As RibbonPanel = If(m_selected Is Nothing, Nothing, m_selected.Panel)
            For Each c As Control In Controls
                If TypeOf c Is RibbonPanel Then c.Visible = (c Is shown)
            Next
            If shown IsNot Nothing Then
                If shown.Parent IsNot Me Then Controls.Add(shown)
                shown.Visible = True
                shown.BringToFront()
            End If
            RefreshStrip()
        End Sub

        Friend Sub OnItemsChanged() Implements IItemOwner.OnItemsChanged
            UpdatePanels()
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is RibbonPanel Then
                e.Control.Visible = m_selected IsNot Nothing AndAlso m_selected.Panel Is e.Control
            End If
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Invalidate()
        End Sub

        Private ReadOnly Property TabCount As Integer Implements ITabSource.TabCount
            Get
                Return m_items.Count
            End Get
        End Property

        Private Function TabText(ByVal index As Integer) As String Implements ITabSource.TabText
            Return m_items(index).MenuText
        End Function

        Private Function TabFontOf(ByVal index As Integer, ByVal selected As Boolean) As Font Implements ITabSource.TabFont
            Return Nothing
        End Function

        Private Function TabVisible(ByVal index As Integer) As Boolean Implements ITabSource.TabVisible
            Return TypeOf m_items(index) Is RibbonTabItem AndAlso m_items(index).Visible
        End Function

        Private Function TabTip(ByVal index As Integer) As String Implements ITabSource.TabTip
            Return m_items(index).TipText
        End Function

        Private ReadOnly Property StripSelectedIndex As Integer Implements ITabSource.SelectedIndex
            Get
                Return m_items.IndexOf(m_selected)
            End Get
        End Property

        Private Sub SelectFromStrip(ByVal index As Integer) Implements ITabSource.SelectFromStrip
            Dim tab As RibbonTabItem = CType(m_items(index), RibbonTabItem)
            SelectedRibbonTabItem = tab
            tab.RaiseClick()
        End Sub
    End Class

End Namespace
