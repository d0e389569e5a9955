' Shows a document object's properties in a property grid, remembers which rows were expanded for
' each object, and turns grid edits into application events. LoadProperties saves the outgoing
' object's expansion tree into its ElementPropertyExpansion, clears the grid, lets the new object
' fill it through GetProperties, then reapplies that object's stored tree. m_blockOnExpandedEvent
' keeps the code's own expand and collapse calls during a load from being saved back. Outside
' loads, every expand or collapse snapshots the whole tree again. Changed properties are routed by
' their Tag string to the Do* raisers, button clicks raise OnEdit, and up/down clicks step integer
' text.
Option Strict On

Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.EventArgs
Imports ZallaLor.VocabularyWF5.DocData
Imports System.Windows.Forms.ComboBox

Public Class MyPropertyGridCollection
    Inherits VisualHint.SmartPropertyGrid.PropertyGrid


    ''' <summary>
    ''' Raised when the changed property's tag is DocumentRefresh, and also for any changed property
    ''' that has no tag.
    ''' </summary>
    Public Event OnDocumentRefresh As EventHandler(Of VocabularyWF5.EventArgs.MyEventArgs)

    Public Sub DoDocumentRefresh()
        RaiseEvent OnDocumentRefresh(Me, New MyEventArgs())
    End Sub

    Public Event OnRichTextFontUpdate As EventHandler(Of VocabularyWF5.EventArgs.MyEventArgs)

    Public Sub DoRichTextFontUpdate()
        RaiseEvent OnRichTextFontUpdate(Me, New MyEventArgs())
    End Sub

    Public Event OnRichTextColorUpdate As EventHandler(Of VocabularyWF5.EventArgs.MyEventArgs)

    Public Sub DoRichTextColorUpdate()
        RaiseEvent OnRichTextColorUpdate(Me, New MyEventArgs())
    End Sub

    Public Event OnRichTextKeyColorUpdate As EventHandler(Of VocabularyWF5.EventArgs.MyEventArgs)

    Public Sub DoRichTextKeyColorUpdate()
        RaiseEvent OnRichTextKeyColorUpdate(Me, New MyEventArgs())
    End Sub


    ''' <summary>
    ''' The Boolean in ChangePageEventArgs comes from the value of the property tagged ChangePage.
    ''' </summary>
    Public Event OnChangePage As EventHandler(Of VocabularyWF5.EventArgs.ChangePageEventArgs)

    Public Sub DoChangePage(ByVal nextPage As Boolean)
        RaiseEvent OnChangePage(Me, New ChangePageEventArgs(nextPage))
    End Sub

    Public Event OnExerciseSetGenerate As EventHandler(Of VocabularyWF5.EventArgs.MyEventArgs)

    Public Sub DoExerciseSetGenerate()
        RaiseEvent OnExerciseSetGenerate(Me, New MyEventArgs())
    End Sub

    Public Event OnExerciseSetUpdate As EventHandler(Of VocabularyWF5.EventArgs.MyEventArgs)

    Public Sub DoExerciseSetUpdate()
        RaiseEvent OnExerciseSetUpdate(Me, New MyEventArgs())
    End Sub

    Public Event OnExerciseSetUpdateSecondary As EventHandler(Of VocabularyWF5.EventArgs.MyEventArgs)

    Public Sub DoExerciseSetUpdateSecondary()
        RaiseEvent OnExerciseSetUpdateSecondary(Me, New MyEventArgs())
    End Sub

    ''' <summary>
    ''' Raised for every property button click, before any tag check, with the clicked property's Id
    ''' cast to PropertyIdEnumeration.
    ''' </summary>
    Public Event OnEdit As EventHandler(Of VocabularyWF5.EventArgs.EditEventArgs)

    ''' <summary>
    ''' The object whose expansion state is saved when expansion changes and before the grid
    ''' switches to another object.
    ''' </summary>
    Private _currentObject As DocData.DocObject

    Public Property CurrentObject As DocData.DocObject
        Get
            Return _currentObject
        End Get
        Set(ByVal value As DocObject)
            _currentObject = value
        End Set
    End Property

    Public Sub Setup()
        ' Keeps the system message-box font's family and style, but fixes the size at 9.75 points.
        Dim defaultFont As Drawing.Font = System.Drawing.SystemFonts.MessageBoxFont

        Font = New Font(defaultFont.Name, 9.75, defaultFont.Style)

        Me.Dock = DockStyle.Fill
        Me.PropertyVerticalMargin = 4
        Me.HighlightedTextColor = System.Drawing.Color.White
        Me.GridBackColor = System.Drawing.Color.White
        Me.BackColor = System.Drawing.Color.White
        Me.GridForeColor = System.Drawing.Color.FromArgb(255, 60, 60, 60)
        Me.GridColor = System.Drawing.Color.WhiteSmoke
        ' Starts with the workspace theme colour; UpdateColors can replace it later.
        Me.SelectedBackColor = FormWorkspace.ThemeColor
        Me.SelectedNotFocusedBackColor = System.Drawing.Color.Gainsboro

        Me.ValueNotValidBehaviorMode = VisualHint.SmartPropertyGrid.PropertyGrid.ValueNotValidBehaviorModes.IgnoreAndRestore
        ' The two flags are combined with Or, so tooltips show both the value and the description.
        Me.ToolTipMode = VisualHint.SmartPropertyGrid.PropertyGrid.ToolTipModes.Value Or VisualHint.SmartPropertyGrid.PropertyGrid.ToolTipModes.Description

        Me.BorderStyle = Windows.Forms.BorderStyle.None

        'Show left-side grid values
        Me.ShowAdditionalIndentation = True

        'makes comments visible
        Me.CommentsVisibility = True

        'sets the height of the comments window displayed under the property grid
        Me.CommentsHeight = 100

        'Image List for toolbars
        Me.ImageList = New ImageList
        ' 32-bit depth keeps the icons' alpha channel.
        Me.ImageList.ColorDepth = Windows.Forms.ColorDepth.Depth32Bit

        'add images to imaginglist
        Me.ImageList.Images.Add(My.Resources.Cloze16) 'index 0 
        ' Images are added in a fixed order, so each image's position in this sequence is its
        ' index in the list.
        Me.ImageList.Images.Add(My.Resources.dbTable_Edit16) 'index 1
        Me.ImageList.Images.Add(My.Resources.directionWE) 'index 2
        Me.ImageList.Images.Add(My.Resources.directionNWSE) 'index 3
        Me.ImageList.Images.Add(My.Resources.directionNS) 'index 4
        Me.ImageList.Images.Add(My.Resources.directionNESW) 'index 5
        Me.ImageList.Images.Add(My.Resources.directionEW) 'index 6
        Me.ImageList.Images.Add(My.Resources.directionSENW) 'index 7
        Me.ImageList.Images.Add(My.Resources.directionSN) 'index 8
        Me.ImageList.Images.Add(My.Resources.directionSWNE) 'index 9
        Me.ImageList.Images.Add(My.Resources.Editor1_16) 'index 10
        Me.ImageList.Images.Add(My.Resources.Editor2_16) 'index 11
        Me.ImageList.Images.Add(My.Resources.Editor3_16) 'index 12
        Me.ImageList.Images.Add(My.Resources.Editor4_16) 'index 13
        Me.ImageList.Images.Add(My.Resources.Parsing16) 'index 14

    End Sub

    ''' <summary>
    ''' Changes only the selection colour; every other colour set in Setup stays as it was.
    ''' </summary>
    Public Sub UpdateColors(ByVal newColor As System.Drawing.Color)
        Me.SelectedBackColor = newColor

    End Sub


    Public Sub LoadProperties(ByVal docObject As DocObject)
        ' Set before any clearing or expanding, so the OnPropertyExpanded events raised by this
        ' load do not overwrite the stored expansion of CurrentObject.
        m_blockOnExpandedEvent = True
        If docObject Is Nothing Then
            If Me.CurrentObject IsNot Nothing Then
                ' Saving must come before Clear, because SavePropertyExpansion reads the rows that
                ' are currently in the grid. Clearing first would store an empty tree.
                SavePropertyExpansion(Me.CurrentObject.ElementPropertyExpansion)
            End If

            Me.Clear()
            CurrentObject = Nothing

            Refresh()

        Else
            ' The save happens before CurrentObject is replaced, so the state goes into the
            ' outgoing object and not into the incoming one.
            If CurrentObject IsNot Nothing Then
                SavePropertyExpansion(Me.CurrentObject.ElementPropertyExpansion)
                CurrentObject = docObject
            Else
                CurrentObject = docObject
            End If

            ' BeginUpdate and EndUpdate group the clear, the refill and the re-expansion into one
            ' update of the grid.
            BeginUpdate()
            Try
                ' An ObjectDisposedException from Clear is swallowed, so loading continues.
                Me.Clear()
            Catch ex As ObjectDisposedException

            End Try

            Try
                ' The document object adds its own rows to this grid. A BadImageFormatException is
                ' swallowed, which leaves whatever rows were added before it was thrown.
                docObject.GetProperties(Me)
            Catch ex As BadImageFormatException

            End Try

            'Apply stored properties.
            ApplyPropertyExpansion(docObject.ElementPropertyExpansion)

            EndUpdate()
            m_blockOnExpandedEvent = False
        End If

    End Sub

    ''' <summary>
    ''' Does the same save and swap as LoadProperties, but does not ask the object for its
    ''' properties and does not catch errors from Clear. In the null case it also leaves
    ''' CurrentObject set and skips Refresh.
    ''' </summary>
    Public Sub LoadPropertiesPostUndoRedo(ByVal docObject As DocObject)
        m_blockOnExpandedEvent = True
        If docObject Is Nothing Then
            If Me.CurrentObject IsNot Nothing Then
                SavePropertyExpansion(Me.CurrentObject.ElementPropertyExpansion)
            End If

            Me.Clear()

        Else
            If CurrentObject IsNot Nothing Then
                SavePropertyExpansion(Me.CurrentObject.ElementPropertyExpansion)
                CurrentObject = docObject
            Else
                CurrentObject = docObject
            End If

            BeginUpdate()
            Me.Clear()

            'Apply stored properties.
            ApplyPropertyExpansion(docObject.ElementPropertyExpansion)

            EndUpdate()
            m_blockOnExpandedEvent = False
        End If

    End Sub


    ''' <summary>
    ''' An empty stored tree means nothing was saved yet: every row is collapsed and only the first
    ''' top-level property is expanded. Otherwise stored items and grid siblings are walked in step
    ''' by position. When the enumerator reaches RightBound it stops advancing, so leftover stored
    ''' items are all tried at that end position.
    ''' </summary>
    Friend Sub ApplyPropertyExpansion(ByVal propertyExpansion As PropertyExpansion)
        Dim propertyEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = FirstProperty.GetSiblingEnumerator

        If propertyExpansion.Children.Count = 0 Then

            ExpandAllProperties(False)
            ExpandProperty(propertyEnum, True)

        Else


            For Each item As PropertyExpansionItem In propertyExpansion.Children
                ApplyPropertyExpansionItem(item, propertyEnum)

                If propertyEnum <> propertyEnum.RightBound Then propertyEnum.MoveNext()
            Next
        End If

    End Sub

    ''' <summary>
    ''' Matches by position plus DisplayName. A row is expanded or collapsed only when its name
    ''' equals the stored name, so a renamed or reordered row keeps its current state. Recursion
    ''' into children happens whether or not the names matched.
    ''' </summary>
    Friend Sub ApplyPropertyExpansionItem(ByVal item As PropertyExpansionItem, ByVal enumerator As VisualHint.SmartPropertyGrid.PropertyEnumerator)

        Try
            'If the properties are the same, expand accordingly
            If enumerator.Property.DisplayName = item.DisplayName Then
                ExpandProperty(enumerator, item.Expanded)

            End If
        Catch ex As NullReferenceException

        End Try


        'Check if a child exists.

        If item.Children.Count > 0 Then

            'Find the child of the current item
            Try
                ' A NullReferenceException anywhere in this walk ends it for the rest of this
                ' item's children; sibling items further up are still processed.
                Dim childEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = enumerator.Children

                For Each item2 As PropertyExpansionItem In item.Children
                    ApplyPropertyExpansionItem(item2, childEnum)

                    If childEnum <> childEnum.RightBound Then childEnum.MoveNext()
                Next
            Catch ex As NullReferenceException

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch, one item per top-level row with nested items from
    ''' AddPropertyExpansion. The same object it was given is changed in place and returned. For
    ''' example, a grid with rows A (expanded, children B and C) and D gives Children = [A{B,C}, D].
    ''' </summary>
    Friend Function SavePropertyExpansion(ByVal propertyExpansion As PropertyExpansion) As PropertyExpansion
        Dim propertyEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = FirstProperty.GetSiblingEnumerator
        Dim propertyChildEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator

        'Clear the list first
        propertyExpansion.Children.Clear()

        While propertyEnum <> propertyEnum.RightBound
            Dim tempProp As New PropertyExpansionItem
            tempProp.Expanded = propertyEnum.Property.Expanded
            tempProp.DisplayName = propertyEnum.Property.DisplayName

            'Get children.
            propertyChildEnum = propertyEnum.Children

            'Check if at the end of the collection.
            While propertyChildEnum <> propertyChildEnum.RightBound
                'Add child to list.
                AddPropertyExpansion(propertyChildEnum, tempProp)

                'Move to the next item
                propertyChildEnum.MoveNext()

            End While

            'All children are added.
            propertyExpansion.Children.Add(tempProp)

            propertyEnum.MoveNext()

        End While

        Return propertyExpansion

    End Function

    ''' <summary>
    ''' Depth-first: a row's whole subtree is built before the row is added to its parent, so each
    ''' Children list follows the grid's top-to-bottom order.
    ''' </summary>
    Private Sub AddPropertyExpansion(ByVal enumerator As VisualHint.SmartPropertyGrid.PropertyEnumerator, ByVal parent As PropertyExpansionItem)
        'Create item
        'Add relevant information

        Dim tempProp As New PropertyExpansionItem
        tempProp.Expanded = enumerator.Property.Expanded
        tempProp.DisplayName = enumerator.Property.DisplayName

        'Check children.

        Dim propertyChildEnum = enumerator.Children

        While propertyChildEnum <> propertyChildEnum.RightBound
            'Add child to list.
            AddPropertyExpansion(propertyChildEnum, tempProp)

            'Move to the next item
            propertyChildEnum.MoveNext()

        End While

        'Add item to the parent's list.
        parent.Children.Add(tempProp)

    End Sub



    ''' <summary>
    ''' Each tag is compared as a string with an enum member name. Only one name can equal the tag,
    ''' so at most one event fires. Untagged properties raise a document refresh. The base handler
    ''' runs after the application events.
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(ByVal e As VisualHint.SmartPropertyGrid.PropertyChangedEventArgs)
        If e Is Nothing Then
            Throw New ArgumentNullException("e", "e cannot be nothing")
        End If

        If e.PropertyEnum.Property.Tag IsNot Nothing Then

            If e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.ActivityGenerate.ToString Then

                DoExerciseSetGenerate()

            End If

            If e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.ActivityUpdate.ToString Then

                DoExerciseSetUpdate()

            End If

            If e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.ActivityUpdateSecondary.ToString Then

                DoExerciseSetUpdateSecondary()

            End If

            If e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.DocumentRefresh.ToString Then
                DoDocumentRefresh()
            End If

            If e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.RichTextFontUpdate.ToString Then
                DoRichTextFontUpdate()
            End If

            If e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.RichTextColorUpdate.ToString Then
                DoRichTextColorUpdate()
            End If

            If e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.RichTextKeyColorUpdate.ToString Then
                DoRichTextKeyColorUpdate()
            End If

            If e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.ChangePage.ToString Then
                'change page

                Dim nextPage As Boolean = CType(e.PropertyEnum.Property.Value.GetValue, Boolean)

                If nextPage Then
                    DoChangePage(True)
                Else
                    DoChangePage(False)

                End If
            End If

        Else
            DoDocumentRefresh()

        End If
        MyBase.OnPropertyChanged(e)
    End Sub


    Protected Overrides Sub OnPropertyButtonClicked(ByVal e As VisualHint.SmartPropertyGrid.PropertyButtonClickedEventArgs)
        If e Is Nothing Then Throw New ArgumentNullException("e", "e cannot be nothing")

        'Generate events based upon tags.
        RaiseEvent OnEdit(Me, New EditEventArgs(CType(e.PropertyEnum.Property.Id, PropertyIdEnumeration)))

        ' A button on a font-tagged property also triggers the rich-text font update, in addition
        ' to OnEdit.
        If e.PropertyEnum.Property.Tag IsNot Nothing AndAlso e.PropertyEnum.Property.Tag.ToString = PropertyTagEnumeration.RichTextFontUpdate.ToString Then
            DoRichTextFontUpdate()
        End If
        MyBase.OnPropertyButtonClicked(e)

    End Sub

    ''' <summary>
    ''' True only while a load is rebuilding the grid. See LoadProperties.
    ''' </summary>
    Private m_blockOnExpandedEvent As Boolean

    ''' <summary>
    ''' Outside a load, any expand or collapse re-saves the complete tree of the current object, not
    ''' just the row that changed.
    ''' </summary>
    Protected Overrides Sub OnPropertyExpanded(ByVal e As VisualHint.SmartPropertyGrid.PropertyExpandedEventArgs)
        'Update the current property grid expansion
        If Not m_blockOnExpandedEvent Then
            If Me.CurrentObject IsNot Nothing Then
                SavePropertyExpansion(Me.CurrentObject.ElementPropertyExpansion)
            End If
        End If

        MyBase.OnPropertyExpanded(e)
    End Sub

    ''' <summary>
    ''' Numeric properties step by 1 and NumericNote properties by 5; ButtonPressed 0 adds and any
    ''' other value subtracts. Other Ids leave Inc at 0, so their value is written back unchanged.
    ''' For example, "12" on NumericNote with button 0 becomes "17".
    ''' </summary>
    Protected Overrides Sub OnPropertyUpDown(ByVal e As VisualHint.SmartPropertyGrid.PropertyUpDownEventArgs)
        If e Is Nothing Then Throw New ArgumentNullException("e", "e cannot be nothing")

        Dim Inc As Integer

        'Choose which increment to use.
        Select Case e.PropertyEnum.Property.Id
            Case PropertyIdEnumeration.Numeric
                If e.ButtonPressed = 0 Then
                    Inc = 1
                Else
                    Inc = -1
                End If
            Case PropertyIdEnumeration.NumericNote
                If e.ButtonPressed = 0 Then
                    Inc = 5
                Else
                    Inc = -5
                End If

        End Select

        'Set value
        Dim vTemp As Integer

        ' Text that is not an integer is left as typed. No upper or lower limit is applied here.
        If Integer.TryParse(e.Value, vTemp) Then
            vTemp = vTemp + Inc
            e.Value = vTemp.ToString
        End If

        MyBase.OnPropertyUpDown(e)

    End Sub

End Class
