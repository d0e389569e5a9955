' Stand-in for VisualHint SmartPropertyGrid, written for this program: the PropertyGrid control
' (a UserControl of plain WinForms controls) that shows categories and properties appended by
' the program, lets them expand and collapse, edits the bound values with the feel set on each
' row, shows the selected row's comment under the grid and raises the OnProperty* hooks.
Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

Namespace VisualHint.SmartPropertyGrid

    Public Class PropertyGrid
        Inherits UserControl

        Public Enum ValueNotValidBehaviorModes
            IgnoreAndRestore
        End Enum

        <Flags>
        Public Enum ToolTipModes
            Value = 1
            Description = 2
        End Enum

        ' Names of the registered feels (GetRegisteredFeel).
        Public Const FeelCheckbox As String = "checkbox"
        Public Const FeelEditButton As String = "editbutton"
        Public Const FeelEditUpDown As String = "editupdown"
        Public Const FeelRadioButton As String = "radiobutton"
        Public Const FeelMultilineEdit As String = "multilineedit"

        Public Event PropertyChanged As EventHandler(Of PropertyChangedEventArgs)
        Public Event PropertyButtonClicked As EventHandler(Of PropertyButtonClickedEventArgs)
        Public Event PropertyExpanded As EventHandler(Of PropertyExpandedEventArgs)
        Public Event PropertyUpDown As EventHandler(Of PropertyUpDownEventArgs)

        Friend ReadOnly RootList As New List(Of [Property])
        Private ReadOnly m_feels As New Dictionary(Of String, PropertyFeel)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly m_rowsPanel As New Panel
        Private ReadOnly m_commentsPanel As New Panel
        Private ReadOnly m_commentTitle As New Label
        Private ReadOnly m_commentText As New Label
        Friend ReadOnly RowToolTip As New ToolTip
        Private m_updateCount As Integer
        Private m_inLayout As Boolean
        Friend Clearing As Boolean
        Private m_selected As [Property]

        Private m_propertyVerticalMargin As Integer = 2
        Private m_highlightedTextColor As Color = SystemColors.HighlightText
        Private m_gridBackColor As Color = SystemColors.Window
        Private m_gridForeColor As Color = SystemColors.WindowText
        Private m_gridColor As Color = SystemColors.Control
        Private m_selectedBackColor As Color = SystemColors.Highlight
        Private m_selectedNotFocusedBackColor As Color = SystemColors.Control
        Private m_showAdditionalIndentation As Boolean

        Public Sub New()
            For Each name As String In New String() {FeelCheckbox, FeelEditButton, FeelEditUpDown, FeelRadioButton, FeelMultilineEdit}
                m_feels.Add(name, New PropertyFeel(name))
            Next
            m_rowsPanel.Dock = DockStyle.Fill
            m_rowsPanel.AutoScroll = True
            m_commentsPanel.Dock = DockStyle.Bottom
            m_commentsPanel.Height = 60
            m_commentsPanel.Padding = New Padding(4)
            m_commentsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            m_commentTitle.Dock = DockStyle.Top
            m_commentTitle.AutoSize = False
            m_commentText.Dock = DockStyle.Fill
            m_commentsPanel.Controls.Add(m_commentText)
            m_commentsPanel.Controls.Add(m_commentTitle)
            Controls.Add(m_rowsPanel)
            Controls.Add(m_commentsPanel)
            AddHandler m_rowsPanel.ClientSizeChanged, Sub(s, e) LayoutRows()
            OnFontChanged(System.EventArgs.Empty)
            ApplyColors()
        End Sub

#Region " Appearance "

        ''' <summary>Space above and below the text of each line, in pixels.</summary>
        Public Property PropertyVerticalMargin As Integer
            Get
                Return m_propertyVerticalMargin
            End Get
            Set(value As Integer)
                m_propertyVerticalMargin = value
                LayoutRows()
            End Set
        End Property

        Public Property HighlightedTextColor As Color
            Get
                Return m_highlightedTextColor
            End Get
            Set(value As Color)
                m_highlightedTextColor = value
                ApplyColors()
            End Set
        End Property

        Public Property GridBackColor As Color
            Get
                Return m_gridBackColor
            End Get
            Set(value As Color)
                m_gridBackColor = value
                ApplyColors()
            End Set
        End Property

        Public Property GridForeColor As Color
            Get
                Return m_gridForeColor
            End Get
            Set(value As Color)
                m_gridForeColor = value
                ApplyColors()
            End Set
        End Property

        ''' <summary>Colour of the lines between rows and of the category rows.</summary>
        Public Property GridColor As Color
            Get
                Return m_gridColor
            End Get
            Set(value As Color)
                m_gridColor = value
                ApplyColors()
            End Set
        End Property

        Public Property SelectedBackColor As Color
            Get
                Return m_selectedBackColor
            End Get
            Set(value As Color)
                m_selectedBackColor = value
                ApplyColors()
            End Set
        End Property

        Public Property SelectedNotFocusedBackColor As Color
            Get
                Return m_selectedNotFocusedBackColor
            End Get
            Set(value As Color)
                m_selectedNotFocusedBackColor = value
                ApplyColors()
            End Set
        End Property

        ''' <summary>A value that fails conversion or validation is dropped and the old one shown.</summary>
        Public Property ValueNotValidBehaviorMode As ValueNotValidBehaviorModes = ValueNotValidBehaviorModes.IgnoreAndRestore

        ''' <summary>What the tooltips of a row show: its value, its comment, or both.</summary>
        Public Property ToolTipMode As ToolTipModes = ToolTipModes.Description

        ''' <summary>Leaves a margin left of the labels (where row images are drawn).</summary>
        Public Property ShowAdditionalIndentation As Boolean
            Get
                Return m_showAdditionalIndentation
            End Get
            Set(value As Boolean)
                m_showAdditionalIndentation = value
                ApplyColors()
            End Set
        End Property

        Public Property CommentsVisibility As Boolean
            Get
                Return m_commentsPanel.Visible
            End Get
            Set(value As Boolean)
                m_commentsPanel.Visible = value
            End Set
        End Property

        Public Property CommentsHeight As Integer
            Get
                Return m_commentsPanel.Height
            End Get
            Set(value As Integer)
                m_commentsPanel.Height = value
            End Set
        End Property

        ''' <summary>Images for Property.ImageIndex.</summary>
        Public Property ImageList As ImageList

        Friend ReadOnly Property LineHeight As Integer
            Get
                Return Font.Height + 2 * m_propertyVerticalMargin + 1
            End Get
        End Property

        Friend Function LabelWidth(rowWidth As Integer) As Integer
            Return Math.Max(60, CInt(rowWidth * 0.45))
        End Function

        Friend Function IndentOf(p As [Property]) As Integer
            Return If(m_showAdditionalIndentation, 18, 4) + 14 * p.Depth + 12
        End Function

        Friend ReadOnly Property SelectedProperty As [Property]
            Get
                Return m_selected
            End Get
        End Property

#End Region

#Region " Building "

        Public Function AppendRootCategory(id As Integer, name As String) As PropertyEnumerator
            Return Append(Nothing, New [Property](Me, Nothing, id, name, Nothing, Nothing))
        End Function

        Public Function AppendSubCategory(parent As PropertyEnumerator, id As Integer, name As String) As PropertyEnumerator
            Return Append(parent.Property, New [Property](Me, parent.Property, id, name, Nothing, Nothing))
        End Function

        ''' <summary>Appends a row bound by reflection to the property propertyName of target.</summary>
        Public Function AppendProperty(parent As PropertyEnumerator, id As Integer, displayName As String, target As Object, propertyName As String, Optional comment As String = "") As PropertyEnumerator
            Dim p As New [Property](Me, parent.Property, id, displayName, target, If(propertyName, String.Empty))
            p.Comment = comment
            Return Append(parent.Property, p)
        End Function

        Private Function Append(parent As [Property], p As [Property]) As PropertyEnumerator
            Dim list As List(Of [Property]) = If(parent Is Nothing, RootList, parent.ChildList)
            list.Add(p)
            LayoutRows()
            Return New PropertyEnumerator(list, list.Count - 1)
        End Function

        ''' <summary>The feel registered under name ("checkbox", "editupdown" ...); Nothing if none.</summary>
        Public Function GetRegisteredFeel(name As String) As PropertyFeel
            Dim feel As PropertyFeel = Nothing
            m_feels.TryGetValue(name, feel)
            Return feel
        End Function

        Public ReadOnly Property FirstProperty As PropertyEnumerator
            Get
                Return New PropertyEnumerator(RootList, 0)
            End Get
        End Property

        Public Sub Clear()
            Dim rows As New List(Of Control)
            For Each c As Control In m_rowsPanel.Controls
                rows.Add(c)
            Next
            RootList.Clear()
            m_selected = Nothing
            ShowComment()
            ' An edit box losing the focus here commits nothing.
            Clearing = True
            Try
                m_rowsPanel.Controls.Clear()
                RowToolTip.RemoveAll()
            Finally
                Clearing = False
            End Try
            ' A row may be clearing the grid from inside one of its own event handlers, so the
            ' controls are disposed once that handler has returned.
            If IsHandleCreated Then
                BeginInvoke(New MethodInvoker(Sub() DisposeAll(rows)))
            Else
                DisposeAll(rows)
            End If
            LayoutRows()
        End Sub

        Private Shared Sub DisposeAll(rows As List(Of Control))
            For Each c As Control In rows
                c.Dispose()
            Next
        End Sub

        Public Sub BeginUpdate()
            m_updateCount += 1
        End Sub

        Public Sub EndUpdate()
            If m_updateCount > 0 Then m_updateCount -= 1
            If m_updateCount = 0 Then
                LayoutRows()
                RefreshValues()
            End If
        End Sub

        Public Sub ExpandProperty(propEnum As PropertyEnumerator, expand As Boolean)
            Dim p As [Property] = propEnum.Property
            If p Is Nothing OrElse p.m_expanded = expand Then Return
            p.m_expanded = expand
            LayoutRows()
            OnPropertyExpanded(New PropertyExpandedEventArgs(p.Enumerator))
        End Sub

        ''' <summary>Expands or collapses every category and every row that has children.</summary>
        Public Sub ExpandAllProperties(expand As Boolean)
            Dim changed As New List(Of [Property])
            ExpandAll(RootList, expand, changed)
            LayoutRows()
            For Each p As [Property] In changed
                OnPropertyExpanded(New PropertyExpandedEventArgs(p.Enumerator))
            Next
        End Sub

        Private Shared Sub ExpandAll(list As List(Of [Property]), expand As Boolean, changed As List(Of [Property]))
            For Each p As [Property] In list
                If (p.IsCategory OrElse p.ChildList.Count > 0) AndAlso p.m_expanded <> expand Then
                    p.m_expanded = expand
                    changed.Add(p)
                End If
                ExpandAll(p.ChildList, expand, changed)
            Next
        End Sub

        ''' <summary>Reads every shown value again from its target.</summary>
        Public Overrides Sub Refresh()
            RefreshValues()
            MyBase.Refresh()
        End Sub

#End Region

#Region " Editing (the paths the row controls take) "

        ''' <summary>
        ''' Presses the up (buttonPressed 0) or down (1) button of a row: OnPropertyUpDown gets the
        ''' text of the edit box, and the text it leaves is set as the new value.
        ''' </summary>
        Public Sub PerformUpDown(propEnum As PropertyEnumerator, buttonPressed As Integer)
            Dim p As [Property] = propEnum.Property
            Dim text As String = If(p.Row IsNot Nothing, p.Row.EditText, p.Value.DisplayString)
            Dim e As New PropertyUpDownEventArgs(p.Enumerator, buttonPressed, text)
            OnPropertyUpDown(e)
            If Not p.Value.SetValue(e.Value) AndAlso p.Row IsNot Nothing Then p.Row.UpdateFromValue()
        End Sub

        ''' <summary>
        ''' Presses the button of a row: runs the property's UITypeEditor where the row uses one,
        ''' else raises OnPropertyButtonClicked (editbutton feel).
        ''' </summary>
        Public Sub PerformButtonClick(propEnum As PropertyEnumerator)
            Dim p As [Property] = propEnum.Property
            If p.UsesEditor Then
                Dim service As New EditorService(p)
                Dim oldValue As Object = p.Value.GetValue()
                Dim newValue As Object = p.Value.Editor.EditValue(service, service, oldValue)
                If Not p.Value.SetValue(newValue) AndAlso p.Row IsNot Nothing Then p.Row.UpdateFromValue()
            Else
                OnPropertyButtonClicked(New PropertyButtonClickedEventArgs(p.Enumerator))
                RefreshValues()
            End If
        End Sub

        Friend Sub NotifyValueChanged(p As [Property])
            OnPropertyChanged(New PropertyChangedEventArgs(p.Enumerator))
            If Not IsDisposed Then RefreshValues()
        End Sub

        Protected Overridable Sub OnPropertyChanged(e As PropertyChangedEventArgs)
            RaiseEvent PropertyChanged(Me, e)
        End Sub

        Protected Overridable Sub OnPropertyButtonClicked(e As PropertyButtonClickedEventArgs)
            RaiseEvent PropertyButtonClicked(Me, e)
        End Sub

        Protected Overridable Sub OnPropertyExpanded(e As PropertyExpandedEventArgs)
            RaiseEvent PropertyExpanded(Me, e)
        End Sub

        Protected Overridable Sub OnPropertyUpDown(e As PropertyUpDownEventArgs)
            RaiseEvent PropertyUpDown(Me, e)
        End Sub

#End Region

#Region " Rows on screen "

        Friend Sub SelectProperty(p As [Property])
            If p Is m_selected Then Return
            Dim old As [Property] = m_selected
            m_selected = p
            If old IsNot Nothing AndAlso old.Row IsNot Nothing Then old.Row.Invalidate()
            If p IsNot Nothing AndAlso p.Row IsNot Nothing Then p.Row.Invalidate()
            ShowComment()
        End Sub

        Private Sub ShowComment()
            m_commentTitle.Text = If(m_selected Is Nothing, String.Empty, m_selected.DisplayName)
            m_commentText.Text = If(m_selected Is Nothing, String.Empty, m_selected.Comment)
        End Sub

        ''' <summary>A row's settings changed: rebuild its editor, lay out again.</summary>
        Friend Sub RowChanged(p As [Property])
            If p Is m_selected Then ShowComment()
            LayoutRows()
        End Sub

        ''' <summary>
        ''' Text typed into a row goes to its target first, so no refresh takes it back: the program's
        ''' after a shortcut, or Mono's when a dialog disables the window.
        ''' </summary>
        Private Sub RefreshValues()
            Dim rows As New List(Of PropertyRow)(m_rowsPanel.Controls.OfType(Of PropertyRow)())
            For Each row As PropertyRow In rows
                If Not row.IsDisposed Then row.CommitText()
            Next
            For Each row As PropertyRow In rows
                If Not row.IsDisposed Then row.UpdateFromValue()
            Next
        End Sub

        Private Sub ApplyColors()
            m_rowsPanel.BackColor = m_gridBackColor
            m_commentsPanel.BackColor = m_gridBackColor
            m_commentTitle.ForeColor = m_gridForeColor
            m_commentText.ForeColor = m_gridForeColor
            For Each c As Control In m_rowsPanel.Controls
                Dim row As PropertyRow = TryCast(c, PropertyRow)
                If row IsNot Nothing Then row.ApplyColors()
            Next
        End Sub

        ''' <summary>Places the rows of expanded parents one under the other; hides the others.</summary>
        Friend Sub LayoutRows()
            If m_updateCount > 0 OrElse m_inLayout OrElse IsDisposed Then Return
            m_inLayout = True
            Try
                m_rowsPanel.SuspendLayout()
                Dim y As Integer = 0
                LayoutList(RootList, True, y, m_rowsPanel.ClientSize.Width)
                m_rowsPanel.AutoScrollMinSize = New Size(0, y)
                m_rowsPanel.ResumeLayout()
            Finally
                m_inLayout = False
            End Try
        End Sub

        Private Sub LayoutList(list As List(Of [Property]), shown As Boolean, ByRef y As Integer, width As Integer)
            For Each p As [Property] In list
                If p.Row Is Nothing OrElse p.Row.IsDisposed Then
                    p.Row = New PropertyRow(p)
                    m_rowsPanel.Controls.Add(p.Row)
                End If
                If shown Then
                    Dim h As Integer = p.Row.Lines * LineHeight
                    p.Row.Bounds = New Rectangle(0, y + m_rowsPanel.AutoScrollPosition.Y, width, h)
                    p.Row.Arrange()
                    p.Row.Visible = True
                    y += h
                Else
                    p.Row.Visible = False
                End If
                LayoutList(p.ChildList, shown AndAlso p.m_expanded, y, width)
            Next
        End Sub

        Protected Overrides Sub OnFontChanged(e As System.EventArgs)
            MyBase.OnFontChanged(e)
            m_commentTitle.Font = New Font(Font, FontStyle.Bold)
            m_commentTitle.Height = m_commentTitle.Font.Height + 4
            LayoutRows()
        End Sub

        Protected Overrides Sub OnEnter(e As System.EventArgs)
            MyBase.OnEnter(e)
            If m_selected IsNot Nothing AndAlso m_selected.Row IsNot Nothing Then m_selected.Row.Invalidate()
        End Sub

        Protected Overrides Sub OnLeave(e As System.EventArgs)
            MyBase.OnLeave(e)
            If m_selected IsNot Nothing AndAlso m_selected.Row IsNot Nothing Then m_selected.Row.Invalidate()
        End Sub

#End Region

    End Class

End Namespace
