' Stand-in for DevComponents DotNetBar items (BaseItem and its kinds), written for this program.
' Each item is shown by one real WinForms control (its "view"), which the container control that holds the
' item lays out; the item keeps its view in step with its Text/Image/Enabled/Visible/Checked. Sub-items of a
' button are shown as a drop-down menu.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    ''' <summary>Something that holds items (a container item or a container control).</summary>
    Friend Interface IItemOwner
        Sub OnItemsChanged()
    End Interface

    ''' <summary>Ordered item collection (SubItems, Items, Tabs).</summary>
    Public Class SubItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)

        Private ReadOnly m_owner As IItemOwner
        Private m_updating As Boolean

        Friend Sub New(ByVal owner As IItemOwner)
            m_owner = owner
        End Sub

        Public Sub AddRange(ByVal items As BaseItem())
            m_updating = True
            Try
                For Each item As BaseItem In items
                    Add(item)
                Next
            Finally
                m_updating = False
            End Try
            Changed()
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseItem)
            MyBase.InsertItem(index, item)
            item.m_owner = m_owner
            Changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As BaseItem)
            Me(index).m_owner = Nothing
            MyBase.SetItem(index, item)
            item.m_owner = m_owner
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).m_owner = Nothing
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each item As BaseItem In Me
                item.m_owner = Nothing
            Next
            MyBase.ClearItems()
            Changed()
        End Sub

        Private Sub Changed()
            If Not m_updating Then m_owner.OnItemsChanged()
        End Sub
    End Class

    ''' <summary>Keyboard shortcuts of a button item.</summary>
    Public Class ShortcutsCollection
        Inherits System.Collections.ObjectModel.Collection(Of eShortcut)
    End Class

    <ToolboxItem(False), DesignTimeVisible(False)>
    Public MustInherit Class BaseItem
        Inherits Component
        Implements IItemOwner

        Friend m_owner As IItemOwner
        Friend m_superTip As String = ""
        Protected m_view As Control
        Private ReadOnly m_subItems As SubItemsCollection
        Private m_text As String = ""
        Private m_enabled As Boolean = True
        Private m_visible As Boolean = True
        Private m_tooltip As String = ""
        Private m_expanded As Boolean

        Public Event Click As EventHandler
        Public Event ExpandChange As EventHandler

        Protected Sub New()
            m_subItems = New SubItemsCollection(Me)
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Stretch As Boolean
        ''' <summary>
        ''' GlobalItem is only copied in this stub, so a change to one item never reaches other
        ''' items. DotNetBar uses it to carry property changes to every item with the same Name.
        ''' </summary>
        Public Property GlobalItem As Boolean = True
        Public Property ItemAlignment As eItemAlignment = eItemAlignment.Near

        Public Overridable Property Text As String
            Get
                Return m_text
            End Get
            Set(ByVal value As String)
                m_text = If(value, "")
                ItemChanged()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_enabled
            End Get
            Set(ByVal value As Boolean)
                m_enabled = value
                ItemChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
                ItemChanged()
            End Set
        End Property

        Public Property Tooltip As String
            Get
                Return m_tooltip
            End Get
            Set(ByVal value As String)
                m_tooltip = If(value, "")
                ItemChanged()
            End Set
        End Property

        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return m_subItems
            End Get
        End Property

        ''' <summary>True while the item's sub-items are shown as a drop-down; a change raises ExpandChange.</summary>
        Public Property Expanded As Boolean
            Get
                Return m_expanded
            End Get
            Set(ByVal value As Boolean)
                If value = m_expanded Then Return
                m_expanded = value
                OnExpandChange(EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Raises the Click event as if the user clicked the item.</summary>
        Friend Sub RaiseClick()
            OnClick(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnClick(ByVal e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Protected Overridable Sub OnExpandChange(ByVal e As EventArgs)
            RaiseEvent ExpandChange(Me, e)
        End Sub

        Friend ReadOnly Property HasClickHandlers As Boolean
            Get
                Return ClickEvent IsNot Nothing
            End Get
        End Property

        ''' <summary>Gives a copy of this item the same Click and ExpandChange subscribers.</summary>
        Protected Sub CopyEventsTo(ByVal target As BaseItem)
            target.ClickEvent = ClickEvent
            target.ExpandChangeEvent = ExpandChangeEvent
        End Sub

        Friend ReadOnly Property TipText As String
            Get
                If m_superTip <> "" Then Return m_superTip
                Return m_tooltip
            End Get
        End Property

        Friend ReadOnly Property MenuText As String
            Get
                Return m_text.Replace(vbCrLf, " ").Replace(vbLf, " ").Trim()
            End Get
        End Property

#Region "View"
        ''' <summary>The control that shows this item (made on first use); Nothing for items without one.</summary>
        Friend Function View() As Control
            If m_view Is Nothing OrElse m_view.IsDisposed Then
                m_view = CreateView()
                If m_view IsNot Nothing Then RefreshView()
            End If
            Return m_view
        End Function

        Protected Overridable Function CreateView() As Control
            Return Nothing
        End Function

        ''' <summary>Copies the item's state onto its view.</summary>
        Friend Overridable Sub RefreshView()
            m_view.Enabled = m_enabled
            ItemTips.SetTip(m_view, TipText)
        End Sub

        ''' <summary>The size the view wants.</summary>
        Friend Overridable Function MeasureView() As Size
            Return View().Size
        End Function

        ''' <summary>True when the view takes the whole height of a horizontal row (large ribbon buttons).</summary>
        Friend Overridable ReadOnly Property FillsHeight As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>The menu entry that shows this item inside a drop-down.</summary>
        Friend Overridable Function CreateMenuItem() As ToolStripItem
            Return New ToolStripLabel(MenuText)
        End Function

        Protected Sub ItemChanged()
            If m_view IsNot Nothing AndAlso Not m_view.IsDisposed Then RefreshView()
            RequestLayout()
        End Sub

        ''' <summary>Lays out again the control at the root of the item tree holding this item.</summary>
        Friend Sub RequestLayout()
            Dim owner As IItemOwner = m_owner
            While TypeOf owner Is BaseItem
                owner = CType(owner, BaseItem).m_owner
            End While
            Dim host As Control = TryCast(owner, Control)
            If host IsNot Nothing AndAlso Not host.IsDisposed Then host.PerformLayout()
        End Sub

        Friend Overridable Sub OnItemsChanged() Implements IItemOwner.OnItemsChanged
            RequestLayout()
        End Sub
#End Region

        ''' <summary>A copy of the item (with its sub-items and event subscribers).</summary>
        Public Overridable Function Clone() As BaseItem
            Dim copy As BaseItem = CType(Activator.CreateInstance(Me.GetType()), BaseItem)
            CopyToItem(copy)
            Return copy
        End Function

        Protected Overridable Sub CopyToItem(ByVal copy As BaseItem)
            copy.Name = Name
            copy.Tag = Tag
            copy.Stretch = Stretch
            copy.GlobalItem = GlobalItem
            copy.ItemAlignment = ItemAlignment
            copy.m_text = m_text
            copy.m_enabled = m_enabled
            copy.m_visible = m_visible
            copy.m_tooltip = m_tooltip
            copy.m_superTip = m_superTip
            CopyEventsTo(copy)
            For Each child As BaseItem In m_subItems
                copy.SubItems.Add(child.Clone())
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso m_view IsNot Nothing Then
                m_view.Dispose()
                m_view = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Function ToString() As String
            Return If(m_text <> "", m_text, Name)
        End Function
    End Class

#Region "Buttons and simple items"
    Public Class ButtonItem
        Inherits BaseItem

        Private m_image As Image
        Private m_imageSmall As Image
        Private m_position As eImagePosition = eImagePosition.Left
        Private m_buttonStyle As eButtonStyle = eButtonStyle.Default
        Private m_checked As Boolean
        Private m_menu As ContextMenuStrip

        Public ReadOnly Property Shortcuts As New ShortcutsCollection()
        Public Property AutoExpandOnClick As Boolean
        ''' <summary>
        ''' KeyTips is only stored and cloned in this stub, and nothing is shown when Alt is
        ''' pressed. DotNetBar shows these letters over ribbon items as key tips.
        ''' </summary>
        Public Property KeyTips As String = ""
        ''' <summary>
        ''' RibbonWordWrap is ignored here: MeasureView measures a button's text on a single line.
        ''' DotNetBar lets the text of large ribbon buttons wrap onto two lines when this is true.
        ''' </summary>
        Public Property RibbonWordWrap As Boolean = True
        ''' <summary>
        ''' SubItemsExpandWidth is stored and cloned but never read in this stub. The arrow part of
        ''' a button with sub-items is always 12 pixels in MeasureView, UpdateFromItem and
        ''' ArrowRect. DotNetBar instead sizes that expand part by this property.
        ''' </summary>
        Public Property SubItemsExpandWidth As Integer = 12

        Public Property Image As Image
            Get
                Return m_image
            End Get
            Set(ByVal value As Image)
                m_image = value
                ItemChanged()
            End Set
        End Property

        Public Property ImageSmall As Image
            Get
                Return m_imageSmall
            End Get
            Set(ByVal value As Image)
                m_imageSmall = value
                ItemChanged()
            End Set
        End Property

        Public Property ImagePosition As eImagePosition
            Get
                Return m_position
            End Get
            Set(ByVal value As eImagePosition)
                m_position = value
                ItemChanged()
            End Set
        End Property

        Public Property ButtonStyle As eButtonStyle
            Get
                Return m_buttonStyle
            End Get
            Set(ByVal value As eButtonStyle)
                m_buttonStyle = value
                ItemChanged()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(ByVal value As Boolean)
                m_checked = value
                ItemChanged()
            End Set
        End Property

        Friend ReadOnly Property ShownImage As Image
            Get
                If m_buttonStyle = eButtonStyle.TextOnlyAlways Then Return Nothing
                Return If(m_image, m_imageSmall)
            End Get
        End Property

        ''' <summary>Default style shows the image alone when there is one, except for large (top/bottom image) buttons.</summary>
        Friend ReadOnly Property ShowsText As Boolean
            Get
                Return m_buttonStyle <> eButtonStyle.Default OrElse ShownImage Is Nothing OrElse
                    m_position = eImagePosition.Top OrElse m_position = eImagePosition.Bottom
            End Get
        End Property

        Friend ReadOnly Property HasDropDown As Boolean
            Get
                Return SubItems.Count > 0
            End Get
        End Property

        Friend ReadOnly Property IsLarge As Boolean
            Get
                Return m_position = eImagePosition.Top OrElse m_position = eImagePosition.Bottom
            End Get
        End Property

        Protected Overrides Function CreateView() As Control
            Return New ItemButtonView(Me)
        End Function

        Friend Overrides Sub RefreshView()
            MyBase.RefreshView()
            CType(m_view, ItemButtonView).UpdateFromItem()
        End Sub

        Friend Overrides ReadOnly Property FillsHeight As Boolean
            Get
                Return IsLarge
            End Get
        End Property

        Friend Overrides Function MeasureView() As Size
            Dim f As Font = View().Font
            Dim textSize As Size = Size.Empty
            If ShowsText AndAlso Text <> "" Then textSize = TextRenderer.MeasureText(Text, f)
            Dim img As Image = ShownImage
            Dim imageSize As Size = If(img Is Nothing, Size.Empty, img.Size)
            Dim arrow As Integer = If(HasDropDown, 12, 0)
            Dim w, h As Integer
            If IsLarge Then
                w = Math.Max(textSize.Width, imageSize.Width) + 12
                h = imageSize.Height + textSize.Height + 10 + arrow
                w = Math.Max(w, 36)
            Else
                w = imageSize.Width + textSize.Width + If(img IsNot Nothing AndAlso textSize.Width > 0, 4, 0) + 12 + arrow
                h = Math.Max(imageSize.Height, textSize.Height) + 8
            End If
            Return New Size(w, Math.Max(h, 22))
        End Function

        Friend Overrides Function CreateMenuItem() As ToolStripItem
            Dim entry As New ToolStripMenuItem(MenuText, ShownImage)
            entry.Enabled = Enabled
            entry.Checked = m_checked
            entry.ToolTipText = TipText
            entry.Tag = Me
            If HasDropDown Then
                ItemMenus.Fill(entry.DropDownItems, SubItems)
                AddHandler entry.DropDownOpening, AddressOf MenuEntry_DropDownOpening
                AddHandler entry.DropDownClosed, AddressOf MenuEntry_DropDownClosed
            End If
            AddHandler entry.Click, AddressOf MenuEntry_Click
            Return entry
        End Function

        Private Sub MenuEntry_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
            Expanded = True
            Dim entry As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            entry.DropDownItems.Clear()
            ItemMenus.Fill(entry.DropDownItems, SubItems)
        End Sub

        Private Sub MenuEntry_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
            Expanded = False
        End Sub

        Private Sub MenuEntry_Click(ByVal sender As Object, ByVal e As EventArgs)
            If Not HasDropDown OrElse HasClickHandlers Then RaiseClick()
        End Sub

        ''' <summary>Shows the sub-items as a drop-down menu below (or beside) the given control.</summary>
        Friend Sub ShowDropDown(ByVal owner As Control)
            If m_menu IsNot Nothing Then m_menu.Dispose()
            Expanded = True
            m_menu = New ContextMenuStrip()
            ItemMenus.Fill(m_menu.Items, SubItems)
            If m_menu.Items.Count = 0 Then
                Expanded = False
                Return
            End If
            AddHandler m_menu.Closed, AddressOf Menu_Closed
            m_menu.Show(owner, New Point(0, owner.Height))
        End Sub

        Private Sub Menu_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
            Expanded = False
        End Sub

        Protected Overrides Sub CopyToItem(ByVal copy As BaseItem)
            MyBase.CopyToItem(copy)
            Dim b As ButtonItem = CType(copy, ButtonItem)
            b.m_image = m_image
            b.m_imageSmall = m_imageSmall
            b.m_position = m_position
            b.m_buttonStyle = m_buttonStyle
            b.m_checked = m_checked
            b.AutoExpandOnClick = AutoExpandOnClick
            b.KeyTips = KeyTips
            b.RibbonWordWrap = RibbonWordWrap
            b.SubItemsExpandWidth = SubItemsExpandWidth
            For Each s As eShortcut In Shortcuts
                b.Shortcuts.Add(s)
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso m_menu IsNot Nothing Then
                m_menu.Dispose()
                m_menu = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class LabelItem
        Inherits BaseItem

        Private m_foreColor As Color = Color.Empty
        Private m_cursor As Cursor

        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer

        Public Property ForeColor As Color
            Get
                Return m_foreColor
            End Get
            Set(ByVal value As Color)
                m_foreColor = value
                ItemChanged()
            End Set
        End Property

        Public Property Cursor As Cursor
            Get
                Return m_cursor
            End Get
            Set(ByVal value As Cursor)
                m_cursor = value
                ItemChanged()
            End Set
        End Property

        Protected Overrides Function CreateView() As Control
            Dim label As New Label()
            label.AutoSize = False
            label.TextAlign = ContentAlignment.MiddleLeft
            AddHandler label.Click, AddressOf View_Click
            Return label
        End Function

        Private Sub View_Click(ByVal sender As Object, ByVal e As EventArgs)
            RaiseClick()
        End Sub

        Friend Overrides Sub RefreshView()
            MyBase.RefreshView()
            m_view.Text = Text
            m_view.Padding = New Padding(PaddingLeft, 0, PaddingRight, 0)
            m_view.ForeColor = If(m_foreColor.IsEmpty, Nothing, m_foreColor)
            If m_cursor IsNot Nothing Then m_view.Cursor = m_cursor
        End Sub

        Friend Overrides Function MeasureView() As Size
            Dim s As Size = TextRenderer.MeasureText(If(Text = "", " ", Text), View().Font)
            Return New Size(s.Width + PaddingLeft + PaddingRight + 6, s.Height + 2)
        End Function

        Friend Overrides Function CreateMenuItem() As ToolStripItem
            Dim entry As New ToolStripLabel(MenuText)
            entry.Enabled = Enabled
            Return entry
        End Function
    End Class

    Public Class CheckBoxItem
        Inherits BaseItem

        Private m_state As CheckState = CheckState.Unchecked
        Private m_syncing As Boolean

        Public Event CheckedChanged As EventHandler

        Public Property Checked As Boolean
            Get
                Return m_state <> CheckState.Unchecked
            End Get
            Set(ByVal value As Boolean)
                CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            End Set
        End Property

        Public Property CheckState As CheckState
            Get
                Return m_state
            End Get
            Set(ByVal value As CheckState)
                If value = m_state Then Return
                m_state = value
                ItemChanged()
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Function CreateView() As Control
            Dim box As New CheckBox()
            AddHandler box.CheckStateChanged, AddressOf View_CheckStateChanged
            AddHandler box.Click, AddressOf View_Click
            Return box
        End Function

        Private Sub View_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not m_syncing Then CheckState = CType(sender, CheckBox).CheckState
        End Sub

        Private Sub View_Click(ByVal sender As Object, ByVal e As EventArgs)
            RaiseClick()
        End Sub

        Friend Overrides Sub RefreshView()
            MyBase.RefreshView()
            Dim box As CheckBox = CType(m_view, CheckBox)
            m_syncing = True
            box.Text = Text
            box.CheckState = m_state
            m_syncing = False
        End Sub

        Friend Overrides Function MeasureView() As Size
            Dim s As Size = TextRenderer.MeasureText(If(Text = "", " ", Text), View().Font)
            Return New Size(s.Width + 24, Math.Max(s.Height, 16) + 6)
        End Function

        Friend Overrides Function CreateMenuItem() As ToolStripItem
            Dim entry As New ToolStripMenuItem(MenuText)
            entry.Checked = Checked
            entry.Enabled = Enabled
            AddHandler entry.Click, Sub(s As Object, e As EventArgs)
                                        Checked = Not Checked
                                        RaiseClick()
                                    End Sub
            Return entry
        End Function
    End Class

    Public Class ComboBoxItem
        Inherits BaseItem

        Private ReadOnly m_combo As New DevComponents.DotNetBar.Controls.ComboBoxEx()

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            m_combo.DropDownStyle = ComboBoxStyle.DropDownList
            m_combo.DrawMode = DrawMode.OwnerDrawFixed
            AddHandler m_combo.SelectedIndexChanged, AddressOf Combo_SelectedIndexChanged
            AddHandler m_combo.Click, AddressOf Combo_Click
        End Sub

        Public Property ComboWidth As Integer = 120

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return m_combo.Items
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return m_combo.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                m_combo.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return m_combo.SelectedItem
            End Get
            Set(ByVal value As Object)
                m_combo.SelectedItem = value
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return m_combo.Text
            End Get
            Set(ByVal value As String)
                m_combo.Text = value
            End Set
        End Property

        Public Property ItemHeight As Integer
            Get
                Return m_combo.ItemHeight
            End Get
            Set(ByVal value As Integer)
                m_combo.ItemHeight = value
                RequestLayout()
            End Set
        End Property

        Public Property DropDownHeight As Integer
            Get
                Return m_combo.DropDownHeight
            End Get
            Set(ByVal value As Integer)
                m_combo.DropDownHeight = value
            End Set
        End Property

        Private Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        Private Sub Combo_Click(ByVal sender As Object, ByVal e As EventArgs)
            RaiseClick()
        End Sub

        Protected Overrides Function CreateView() As Control
            Return m_combo
        End Function

        Friend Overrides Function MeasureView() As Size
            Return New Size(ComboWidth, m_combo.Height)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_combo.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class TextBoxItem
        Inherits BaseItem

        Private ReadOnly m_box As New TextBox()

        Public Property TextBoxWidth As Integer = 64
        ''' <summary>
        ''' WatermarkColor is never used, and this stub's text box draws no watermark. DotNetBar's
        ''' TextBoxItem paints its watermark text in this color while the box is empty.
        ''' </summary>
        Public Property WatermarkColor As Color = SystemColors.GrayText

        Public Overrides Property Text As String
            Get
                Return m_box.Text
            End Get
            Set(ByVal value As String)
                m_box.Text = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return m_box.MaxLength
            End Get
            Set(ByVal value As Integer)
                m_box.MaxLength = value
            End Set
        End Property

        Protected Overrides Function CreateView() As Control
            Return m_box
        End Function

        Friend Overrides Function MeasureView() As Size
            Return New Size(TextBoxWidth, m_box.PreferredHeight)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_box.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A slider (track bar) with its text shown beside it.</summary>
    Public Class SliderItem
        Inherits BaseItem

        Private m_value As Integer
        Private m_minimum As Integer
        Private m_maximum As Integer = 100
        Private m_syncing As Boolean

        Public Event ValueChanged As EventHandler

        Public Property Width As Integer = 136

        Public Property Minimum As Integer
            Get
                Return m_minimum
            End Get
            Set(ByVal value As Integer)
                m_minimum = value
                If m_maximum < value Then m_maximum = value
                If m_value < value Then m_value = value
                ItemChanged()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return m_maximum
            End Get
            Set(ByVal value As Integer)
                m_maximum = value
                If m_minimum > value Then m_minimum = value
                If m_value > value Then m_value = value
                ItemChanged()
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return m_value
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(m_minimum, Math.Min(m_maximum, value))
                If value = m_value Then Return
                m_value = value
                ItemChanged()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Function CreateView() As Control
            Dim panel As New Panel()
            Dim label As New Label()
            label.AutoSize = False
            label.TextAlign = ContentAlignment.MiddleRight
            label.Dock = DockStyle.Left
            Dim track As New TrackBar()
            track.AutoSize = False
            track.TickStyle = TickStyle.None
            track.Dock = DockStyle.Fill
            AddHandler track.ValueChanged, AddressOf Track_ValueChanged
            panel.Controls.Add(track)
            panel.Controls.Add(label)
            Return panel
        End Function

        Private Sub Track_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not m_syncing Then Value = CType(sender, TrackBar).Value
        End Sub

        Friend Overrides Sub RefreshView()
            MyBase.RefreshView()
            Dim track As TrackBar = CType(m_view.Controls(0), TrackBar)
            Dim label As Label = CType(m_view.Controls(1), Label)
            m_syncing = True
            track.Minimum = m_minimum
            track.Maximum = m_maximum
            track.Value = m_value
            m_syncing = False
            label.Text = Text
            label.Visible = Text <> ""
            label.Width = If(label.Visible, TextRenderer.MeasureText(Text, m_view.Font).Width + 6, 0)
        End Sub

        Friend Overrides Function MeasureView() As Size
            Dim labelWidth As Integer = If(Text <> "", TextRenderer.MeasureText(Text, View().Font).Width + 6, 0)
            Return New Size(Width + labelWidth, 26)
        End Function
    End Class
#End Region

#Region "Containers"
    ''' <summary>Lays out its sub-items in a row or a column.</summary>
    Public Class ItemContainer
        Inherits BaseItem

        Public Property LayoutOrientation As eOrientation = eOrientation.Horizontal
        Public Property ItemSpacing As Integer
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment = eHorizontalItemsAlignment.Left
        Public Property ResizeItemsToFit As Boolean = True
        Public Property MinimumSize As Size = Size.Empty
        Public Property FixedSize As Size = Size.Empty
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public ReadOnly Property TitleStyle As New ElementStyle()

        Friend ReadOnly Property IsVertical As Boolean
            Get
                Return LayoutOrientation = eOrientation.Vertical
            End Get
        End Property

        Friend ReadOnly Property InnerPadding As Padding
            Get
                Dim st As ElementStyle = BackgroundStyle
                Return New Padding(st.MarginLeft + st.PaddingLeft + Math.Max(0, st.BorderLeftWidth), st.PaddingTop, st.PaddingRight, st.PaddingBottom)
            End Get
        End Property

        Protected Overrides Function CreateView() As Control
            Return New ItemStack(Me)
        End Function

        Friend Overrides Sub RefreshView()
            MyBase.RefreshView()
            CType(m_view, ItemStack).SyncViews()
        End Sub

        Friend Overrides Function MeasureView() As Size
            Dim p As Padding = InnerPadding
            Dim s As Size = ItemLayout.Measure(SubItems, IsVertical, ItemSpacing)
            Dim w As Integer = s.Width + p.Horizontal
            Dim h As Integer = s.Height + p.Vertical
            w = Math.Max(w, MinimumSize.Width)
            h = Math.Max(h, MinimumSize.Height)
            ' A fixed size is kept unless the items need more room (fonts here may be wider than the designer's).
            If FixedSize.Width > 0 Then w = Math.Max(FixedSize.Width, s.Width + p.Horizontal)
            If FixedSize.Height > 0 Then h = Math.Max(FixedSize.Height, s.Height + p.Vertical)
            Return New Size(w, h)
        End Function

        Friend Overrides Sub OnItemsChanged()
            If m_view IsNot Nothing AndAlso Not m_view.IsDisposed Then CType(m_view, ItemStack).SyncViews()
            RequestLayout()
        End Sub
    End Class

    ''' <summary>A scrolling list of items (recent files); inside a drop-down its items are listed in the menu.</summary>
    Public Class GalleryContainer
        Inherits ItemContainer

        Public Sub New()
            LayoutOrientation = eOrientation.Vertical
        End Sub

        Public Property DefaultSize As Size = Size.Empty
        Public Property EnableGalleryPopup As Boolean = True
        Public Property PopupUsesStandardScrollbars As Boolean = True
        ''' <summary>
        ''' ScrollAnimation is ignored: the gallery's view is a plain AutoScroll panel that scrolls
        ''' at once. DotNetBar animates gallery scrolling when this is true.
        ''' </summary>
        Public Property ScrollAnimation As Boolean = True

        Protected Overrides Function CreateView() As Control
            Dim stack As New ItemStack(Me)
            stack.AutoScroll = True
            Return stack
        End Function

        Friend Overrides Function MeasureView() As Size
            If Not DefaultSize.IsEmpty Then Return DefaultSize
            Return MyBase.MeasureView()
        End Function
    End Class
#End Region

#Region "Views"
    ''' <summary>The control that shows a button item; with sub-items it has an arrow part that opens them.</summary>
    Friend Class ItemButtonView
        Inherits Button

        Private ReadOnly m_item As ButtonItem
        Private m_downAt As New Point(-1, -1)

        Public Sub New(ByVal item As ButtonItem)
            m_item = item
            FlatStyle = FlatStyle.Flat
            FlatAppearance.BorderSize = 0
            FlatAppearance.MouseOverBackColor = Color.FromArgb(255, 232, 166)
            FlatAppearance.MouseDownBackColor = Color.FromArgb(255, 200, 120)
            UseVisualStyleBackColor = False
            TabStop = False
            ' Like a ribbon button, a click leaves the focus (and a cell being edited) where it was.
            SetStyle(ControlStyles.Selectable, False)
        End Sub

        Friend Sub UpdateFromItem()
            Text = If(m_item.ShowsText, m_item.Text, "")
            Image = m_item.ShownImage
            Select Case m_item.ImagePosition
                Case eImagePosition.Top
                    TextImageRelation = TextImageRelation.ImageAboveText
                Case eImagePosition.Bottom
                    TextImageRelation = TextImageRelation.TextAboveImage
                Case eImagePosition.Right
                    TextImageRelation = TextImageRelation.TextBeforeImage
                Case Else
                    TextImageRelation = TextImageRelation.ImageBeforeText
            End Select
            If m_item.IsLarge Then
                ImageAlign = ContentAlignment.MiddleCenter
                TextAlign = ContentAlignment.MiddleCenter
                Padding = New Padding(0, 0, 0, If(m_item.HasDropDown, 12, 0))
            Else
                ImageAlign = If(Text = "", ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft)
                TextAlign = ContentAlignment.MiddleLeft
                Padding = New Padding(0, 0, If(m_item.HasDropDown, 12, 0), 0)
            End If
            BackColor = If(m_item.Checked, Color.FromArgb(255, 213, 140), Color.Empty)
            Invalidate()
        End Sub

        Private ReadOnly Property ArrowRect As Rectangle
            Get
                If m_item.IsLarge Then Return New Rectangle(0, Height - 12, Width, 12)
                Return New Rectangle(Width - 12, 0, 12, Height)
            End Get
        End Property

        Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
            m_downAt = mevent.Location
            MyBase.OnMouseDown(mevent)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            Dim expand As Boolean = m_item.HasDropDown AndAlso
                (m_item.AutoExpandOnClick OrElse Not m_item.HasClickHandlers OrElse ArrowRect.Contains(m_downAt))
            m_downAt = New Point(-1, -1)
            MyBase.OnClick(e)
            If expand Then
                ' Opened once the click is over, so the mouse release does not close the menu at once.
                BeginInvoke(New MethodInvoker(Sub() m_item.ShowDropDown(Me)))
            Else
                m_item.RaiseClick()
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If Not m_item.HasDropDown Then Return
            Dim r As Rectangle = ArrowRect
            Dim cx As Integer = r.Left + r.Width \ 2
            Dim cy As Integer = r.Top + r.Height \ 2
            Dim pts As Point() = {New Point(cx - 3, cy - 1), New Point(cx + 4, cy - 1), New Point(cx, cy + 3)}
            Using b As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                pevent.Graphics.FillPolygon(b, pts)
            End Using
        End Sub
    End Class

    ''' <summary>The control that shows an ItemContainer: its sub-items' views in a row or column.</summary>
    Friend Class ItemStack
        Inherits Panel

        Private ReadOnly m_container As ItemContainer
        Private ReadOnly m_hosted As New List(Of Control)

        Public Sub New(ByVal container As ItemContainer)
            m_container = container
        End Sub

        Friend Sub SyncViews()
            ItemLayout.SyncViews(Me, m_container.SubItems, m_hosted)
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim p As Padding = m_container.InnerPadding
            Dim area As New Rectangle(p.Left, p.Top, Math.Max(0, ClientSize.Width - p.Horizontal), Math.Max(0, ClientSize.Height - p.Vertical))
            If AutoScroll Then area.Offset(AutoScrollPosition)
            ItemLayout.Arrange(m_container.SubItems, area, m_container.IsVertical, m_container.ItemSpacing,
                               m_container.IsVertical AndAlso m_container.ResizeItemsToFit, m_container.HorizontalItemAlignment)
            If AutoScroll Then AutoScrollMinSize = ItemLayout.Measure(m_container.SubItems, m_container.IsVertical, m_container.ItemSpacing)
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            m_container.RequestLayout()
        End Sub
    End Class

    Friend Module ItemLayout
        ''' <summary>Size of the visible items' views set in a row or a column.</summary>
        Friend Function Measure(ByVal items As IList(Of BaseItem), ByVal vertical As Boolean, ByVal spacing As Integer) As Size
            Dim w, h, n As Integer
            For Each item As BaseItem In items
                If Not item.Visible OrElse item.View() Is Nothing Then Continue For
                Dim s As Size = item.MeasureView()
                If vertical Then
                    w = Math.Max(w, s.Width)
                    h += s.Height
                Else
                    w += s.Width
                    h = Math.Max(h, s.Height)
                End If
                n += 1
            Next
            If n > 1 Then
                If vertical Then h += spacing * (n - 1) Else w += spacing * (n - 1)
            End If
            Return New Size(w, h)
        End Function

        ''' <summary>Places the items' views in the area, one after the other.</summary>
        Friend Sub Arrange(ByVal items As IList(Of BaseItem), ByVal area As Rectangle, ByVal vertical As Boolean, ByVal spacing As Integer,
                           ByVal stretch As Boolean, ByVal align As eHorizontalItemsAlignment)
            Dim pos As Integer = If(vertical, area.Top, area.Left)
            If Not vertical AndAlso align <> eHorizontalItemsAlignment.Left Then
                Dim spare As Integer = Math.Max(0, area.Width - Measure(items, False, spacing).Width)
                pos += If(align = eHorizontalItemsAlignment.Center, spare \ 2, spare)
            End If
            For Each item As BaseItem In items
                Dim v As Control = item.View()
                If v Is Nothing Then Continue For
                v.Visible = item.Visible
                If Not item.Visible Then Continue For
                Dim s As Size = item.MeasureView()
                If vertical Then
                    Dim w As Integer = If(stretch OrElse item.Stretch, Math.Max(area.Width, s.Width), s.Width)
                    Dim x As Integer = area.Left
                    If align = eHorizontalItemsAlignment.Center Then x += Math.Max(0, (area.Width - w) \ 2)
                    If align = eHorizontalItemsAlignment.Far OrElse item.ItemAlignment = eItemAlignment.Far Then x += Math.Max(0, area.Width - w)
                    v.SetBounds(x, pos, w, s.Height)
                    pos += s.Height + spacing
                Else
                    Dim h As Integer = If(item.FillsHeight, Math.Max(area.Height, s.Height), s.Height)
                    Dim y As Integer = area.Top + Math.Max(0, (area.Height - h) \ 2)
                    v.SetBounds(pos, y, s.Width, h)
                    pos += s.Width + spacing
                End If
                If TypeOf v Is ItemStack Then v.PerformLayout()
            Next
        End Sub

        ''' <summary>Makes the host's item views exactly the views of the given items.</summary>
        Friend Sub SyncViews(ByVal host As Control, ByVal items As IList(Of BaseItem), ByVal hosted As List(Of Control))
            Dim wanted As New List(Of Control)
            For Each item As BaseItem In items
                Dim v As Control = item.View()
                If v IsNot Nothing Then wanted.Add(v)
            Next
            host.SuspendLayout()
            For Each c As Control In hosted
                If Not wanted.Contains(c) AndAlso c.Parent Is host Then host.Controls.Remove(c)
            Next
            hosted.Clear()
            For Each c As Control In wanted
                If c.Parent IsNot host Then host.Controls.Add(c)
                hosted.Add(c)
            Next
            host.ResumeLayout(True)
        End Sub
    End Module

    Friend Module ItemMenus
        ''' <summary>Adds menu entries for the items; containers (galleries) add their own items between separators.</summary>
        Friend Sub Fill(ByVal target As ToolStripItemCollection, ByVal items As IList(Of BaseItem))
            For Each item As BaseItem In items
                If Not item.Visible Then Continue For
                If TypeOf item Is ItemContainer Then
                    If target.Count > 0 AndAlso Not TypeOf target(target.Count - 1) Is ToolStripSeparator Then target.Add(New ToolStripSeparator())
                    Fill(target, item.SubItems)
                Else
                    Dim entry As ToolStripItem = item.CreateMenuItem()
                    If entry IsNot Nothing Then target.Add(entry)
                End If
            Next
        End Sub
    End Module

    ''' <summary>Tooltips of item views: the one shared ToolTip holds only the control under the mouse,
    ''' so that a control of a hidden panel at the same place can't lend it its text.</summary>
    Friend Module ItemTips
        Private s_tip As ToolTip
        Private ReadOnly s_texts As New Dictionary(Of Control, String)

        Friend Sub SetTip(ByVal c As Control, ByVal text As String)
            If Not s_texts.ContainsKey(c) Then
                AddHandler c.MouseEnter, AddressOf ShowTip
                AddHandler c.Disposed, Sub(sender, e) s_texts.Remove(CType(sender, Control))
            End If
            s_texts(c) = text
        End Sub

        Private Sub ShowTip(ByVal sender As Object, ByVal e As EventArgs)
            Dim text As String = s_texts(CType(sender, Control))
            If s_tip Is Nothing Then
                If String.IsNullOrEmpty(text) Then Return
                s_tip = New ToolTip()
                s_tip.ShowAlways = True
            End If
            s_tip.RemoveAll()
            If Not String.IsNullOrEmpty(text) Then s_tip.SetToolTip(CType(sender, Control), text)
        End Sub
    End Module

    ''' <summary>Raises the Click of a button item whose shortcut key is pressed anywhere on the form holding it.</summary>
    Friend Module ShortcutDispatcher
        Private s_filter As KeyFilter

        ''' <summary>Raised when a key is an item's shortcut, before the item acts, so text typed into an edit box reaches its value first.</summary>
        Friend Event ShortcutPressing()

        ''' <summary>Sees each key before the focused control does; under Mono a cell's editor keeps keys from the form's KeyPreview.</summary>
        Private Class KeyFilter
            Implements IMessageFilter
            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Dim focused As Control = If(m.Msg = &H100, Control.FromHandle(m.HWnd), Nothing) ' WM_KEYDOWN
                Return focused IsNot Nothing AndAlso Dispatch(focused, CType(m.WParam.ToInt32, Keys) Or Control.ModifierKeys)
            End Function
        End Class

        Friend Sub Register(ByVal items As IList(Of BaseItem))
            If s_filter IsNot Nothing OrElse Not HasShortcuts(items) Then Return
            s_filter = New KeyFilter
            Application.AddMessageFilter(s_filter)
        End Sub

        Private Function HasShortcuts(ByVal items As IList(Of BaseItem)) As Boolean
            For Each item As BaseItem In items
                If TypeOf item Is ButtonItem AndAlso CType(item, ButtonItem).Shortcuts.Count > 0 Then Return True
                If HasShortcuts(item.SubItems) Then Return True
            Next
            Return False
        End Function

        Private Function Find(ByVal items As IList(Of BaseItem), ByVal key As eShortcut) As ButtonItem
            For Each item As BaseItem In items
                Dim b As ButtonItem = TryCast(item, ButtonItem)
                If b IsNot Nothing AndAlso b.Shortcuts.Contains(key) AndAlso b.HasClickHandlers Then Return b
                Dim inner As ButtonItem = Find(item.SubItems, key)
                If inner IsNot Nothing Then Return inner
            Next
            Return Nothing
        End Function

        ''' <summary>Editing keys stay with a focused text box.</summary>
        Private Function TextBoxKeeps(ByVal focused As Control, ByVal key As Keys) As Boolean
            Select Case key
                Case Keys.Control Or Keys.C, Keys.Control Or Keys.V, Keys.Control Or Keys.X, Keys.Control Or Keys.Z,
                     Keys.Control Or Keys.Y, Keys.Control Or Keys.A, Keys.Delete, Keys.Insert
                    Return TypeOf focused Is TextBoxBase OrElse
                        (TypeOf focused Is ComboBox AndAlso CType(focused, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList)
            End Select
            Return False
        End Function

        ''' <summary>True when the key was a shortcut of an enabled item on the focused control's form, on any ribbon tab.</summary>
        Private Function Dispatch(ByVal focused As Control, ByVal key As Keys) As Boolean
            Dim f As Form = focused.FindForm()
            If f Is Nothing OrElse TextBoxKeeps(focused, key) Then Return False
            Dim b As ButtonItem = FindIn(f, CType(key, eShortcut))
            If b Is Nothing Then Return False
            RaiseEvent ShortcutPressing() ' the typed text may be what enables the item
            If b.Enabled Then b.RaiseClick()
            Return b.Enabled
        End Function

        ''' <summary>The first button with the shortcut in the item controls within parent, shown or not.</summary>
        Private Function FindIn(ByVal parent As Control, ByVal key As eShortcut) As ButtonItem
            For Each c As Control In parent.Controls
                Dim b As ButtonItem = If(TypeOf c Is ItemControl, Find(CType(c, ItemControl).Items, key), FindIn(c, key))
                If b IsNot Nothing Then Return b
            Next
            Return Nothing
        End Function
    End Module
#End Region

End Namespace
