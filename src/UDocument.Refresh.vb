' Paints selection feedback onto a page's graphics, turns a click position into an edit of the
' header, footer or item under it, applies document-wide formatting changes, and renumbers
' activities before each rebuild. The drawing methods read layout segments from DocumentPages and
' selection state from DocumentData; DrawInitialActiveElementSurround also writes that state by
' selecting the first element on a page. Formatting changes, page changes and successful edits end
' in one of the three Refresh...AndBuild methods. Those methods run, in order: numbering width,
' element refresh, numbering, BuildDocument and AddUndo. Layout coordinates are multiplied by a
' zoom factor both for drawing and for hit-testing clicks.
Imports System.Drawing.Drawing2D
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Wordlists
Imports ZallaLor.VocabularyWF5.Sentences
Imports ZallaLor.VocabularyWF5.TextActivities
Imports ZallaLor.VocabularyWF5.EventArgs
Partial Public Class UDocument
    Inherits System.Windows.Forms.UserControl

#Region "Drawing"


    ''' <summary>
    ''' Highlights the active element's segment on the given page, if it appears there, then draws
    ''' the section indicators over it. With no active section it returns before drawing any
    ''' indicators. With an active section but no active element, no box is drawn but the indicators
    ''' still are.
    ''' </summary>
    Private Sub DrawActiveElementSurround _
                    (ByVal graphics As Graphics, _
                     ByVal zoom As Single, _
                     ByVal page As Integer)

        Dim section As Section = AcquireActiveDataSection()
        If section Is Nothing Then Return

        Dim dataElement As Element = section.AcquireActiveElement()

        Dim top As Integer
        Dim left As Integer
        Dim Width As Integer
        Dim height As Integer

        ' Exit For leaves only the inner loop, so the outer loop still checks every other segment
        ' of the active section on this page.
        For Each sectionSegment As PageSectionSegment In DocumentPages.Pages(page).SectionSegments
            If sectionSegment.SectionIndex = section.Index Then
                For Each dataElementSegment As PageElementSegment In sectionSegment.ElementSegments
                    If dataElement IsNot Nothing AndAlso dataElementSegment.DataElementIndex = dataElement.Index Then
                        top = dataElementSegment.Top
                        left = dataElementSegment.Left
                        Width = dataElementSegment.Width
                        height = dataElementSegment.Height
                        DrawBox _
                        (left, top, Width, height, graphics, zoom)
                        Exit For
                    End If
                Next
            End If
        Next

        ' Indicators are drawn after the box, so the dotted frames and brackets lie on top of the
        ' highlight.
        DrawSectionIndicators(graphics, zoom, page)

    End Sub

    ''' <summary>
    ''' Makes the first element segment on the page the active and selected element, then highlights
    ''' it. It writes DocumentData's active section index, that section's active element index and
    ''' SelectedObject, so later drawing and anything reading the selection see the change. It
    ''' returns without changing anything when the page has no section segment or its first segment
    ''' has no element segment.
    ''' </summary>
    Private Sub DrawInitialActiveElementSurround _
                        (ByVal graphics As Graphics, _
                         ByVal zoom As Single, _
                         ByVal pageIndex As Integer)

        'did this weird thing, changing the order of DrawBox and DrawSectionIndicators
        'because if items greater than one page, and they are all selected, then 
        'the element surroundings were drawn on the first page with DrawSectionIndicators,
        'then removed with the clear DrawBox

        If DocumentPages.Pages(pageIndex).SectionSegments.Count < 1 Then Return
        Dim sectionSegment As PageSectionSegment = DocumentPages.Pages(pageIndex).SectionSegments(0)
        If sectionSegment.ElementSegments.Count < 1 Then Return
        Dim dataElementSegment As PageElementSegment = sectionSegment.ElementSegments(0)

        Dim top As Integer
        Dim left As Integer
        Dim Width As Integer
        Dim height As Integer

        ' The segment's SectionIndex is used directly as an index into DocumentData.Sections.
        Dim sectionIndex As Integer = sectionSegment.SectionIndex
        DocumentData.ActiveDataSectionIndex = sectionIndex
        Dim section As Section = DocumentData.Sections(sectionIndex)
        section.ActiveDataElementIndex = dataElementSegment.DataElementIndex
        Dim dataElement As Element = section.AcquireActiveElement()
        ' Because the element is selected here, DrawBox below reads this element as SelectedObject
        ' when it picks the highlight alpha.
        DocumentData.SelectedObject = dataElement

        top = dataElementSegment.Top
        left = dataElementSegment.Left
        Width = dataElementSegment.Width
        height = dataElementSegment.Height

        DrawBox _
            (left, top, Width, height, graphics, zoom)
        DrawSectionIndicators(graphics, zoom, pageIndex)

    End Sub


    ''' <summary>
    ''' Strokes a translucent frame around a rectangle given in unscaled layout units, with alpha
    ''' 120 when the selected object is an element and 60 otherwise. The rectangle grows by 3 units
    ''' on each side before scaling. The 7-unit pen is centred on the outline, so the stroke runs
    ''' from 6.5 units outside the edge to half a unit inside it. Example at zoom 2: x=100, y=50,
    ''' width=200, height=40 gives a rectangle at (194, 94), 412 by 92, drawn with a 14-pixel pen.
    ''' </summary>
    Private Sub DrawBox _
        (ByVal x As Integer, _
         ByVal y As Integer, _
         ByVal width As Integer, _
         ByVal height As Integer, _
         ByVal graphics As Graphics, _
         ByVal zoom As Single)

        Dim c As Color
        If DocumentData.SelectedObject.ObjectType = ObjectTypeEnumeration.Element _
        Then
            c = Color.FromArgb(120, SystemColors.Highlight)
        Else
            c = Color.FromArgb(60, SystemColors.Highlight)
        End If

        Dim pen As Pen = Nothing

        ' The Finally block disposes the pen even if drawing throws, since Pen holds a GDI+
        ' resource.
        Try
            pen = New Pen(c)
            pen.Width = 7 * zoom

            ' Results are assigned back to the Integer parameters, so fractional values after
            ' zooming are rounded to whole pixels.
            x = (x - 3) * zoom
            y = (y - 3) * zoom
            width = (width + 6) * zoom
            height = (height + 6) * zoom

            Dim r As New Rectangle(x, y, width, height)
            graphics.DrawRectangle(pen, r)

        Finally
            If pen IsNot Nothing Then pen.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Draws a frame and bracket for every section segment on the page, then draws the active
    ''' section's segments a second time. The second pass puts the active section's coloured bracket
    ''' and frame above any neighbouring grey ones they overlap. That pass reads section.Index, so
    ''' an active section must exist whenever the page has segments.
    ''' </summary>
    Public Sub DrawSectionIndicators _
        (ByVal graphics As Graphics, _
         ByVal zoom As Single, _
         ByVal page As Integer)

        Dim section As Section = AcquireActiveDataSection()

        For Each sectionSegment As PageSectionSegment In DocumentPages.Pages(page).SectionSegments
            DrawSectionIndicator(graphics, zoom, sectionSegment)
        Next

        For Each sectionSegment As PageSectionSegment In DocumentPages.Pages(page).SectionSegments
            If sectionSegment.SectionIndex = section.Index Then
                DrawSectionIndicator(graphics, zoom, sectionSegment)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Draws a dotted frame around one section segment and, in the left page margin, a coloured
    ''' bracket spanning the segment's height that shows its selection state.
    ''' </summary>
    Friend Sub DrawSectionIndicator _
                (ByVal graphics As Graphics, _
                 ByVal zoom As Single, _
                 ByVal sectionSegment As PageSectionSegment)

        If graphics Is Nothing Then Throw New ArgumentNullException("graphics")

        Dim selectionColor As Color

        Dim activeSection As Section = AcquireActiveDataSection()

        ' When a whole section is the selected object, SteelBlue marks that section; otherwise
        ' Orchid marks the active section. Every other segment gets LightGray.
        If DocumentData.SelectedObject.ObjectType = ObjectTypeEnumeration.Section Then
            If sectionSegment.SectionIndex = DocumentData.SelectedObject.Index Then
                selectionColor = Color.SteelBlue
            Else
                selectionColor = Color.LightGray
            End If
        Else
            If sectionSegment.SectionIndex = activeSection.Index Then
                selectionColor = Color.Orchid
            Else
                selectionColor = Color.LightGray
            End If
        End If

        ' Segment bounds are scaled and rounded to whole pixels for the dotted frame.
        Dim left As Integer = sectionSegment.Left * zoom
        Dim top As Integer = sectionSegment.Top * zoom
        Dim width As Integer = sectionSegment.Width * zoom
        Dim height As Integer = sectionSegment.Height * zoom
        Dim p1 As New Point(left, top)
        Dim p2 As New Point(left + width, top)
        Dim p3 As New Point(left, top + height)
        Dim p4 As New Point(left + width, top + height)

        Dim pen As Pen = Nothing
        Dim penAngleActive As Pen = Nothing

        Try
            pen = New Pen(Color.DarkGray, 1)
            ' Dash lengths are multiples of the 1-pixel pen width, giving 1-pixel dots with
            ' 2-pixel gaps.
            pen.DashPattern = New Single() {1.0F, 2.0F}
            Dim r As New Rectangle(left, top, width, height)
            graphics.DrawRectangle(pen, r)

            penAngleActive = New Pen(selectionColor, 2)
            ' Despite their names, offset and offsetHeight hold x coordinates and x1 and y1 hold y
            ' coordinates, matching DrawLine's x1, y1, x2, y2 order. The three lines form a
            ' bracket in the left margin between x=6 and x=16 units. Example at zoom 1 with Top
            ' 100 and Height 50: (6,100)-(16,100), (6,100)-(6,150), (6,150)-(16,150).
            Dim offset As Single
            Dim offsetHeight As Single
            Dim x1, y1, x2, y2 As Single

            offset = 6 * zoom
            offsetHeight = 16 * zoom
            x1 = sectionSegment.Top * zoom
            y1 = sectionSegment.Top * zoom
            ' Top tick, running horizontally from 6 to 16 units at the segment's top edge.
            graphics.DrawLine(penAngleActive, offset, x1, offsetHeight, y1)

            offset = 6 * zoom
            offsetHeight = 6 * zoom
            x1 = sectionSegment.Top * zoom
            y1 = (sectionSegment.Top + sectionSegment.Height) * zoom
            ' Vertical bar at x=6, from the segment's top edge to its bottom edge.
            graphics.DrawLine(penAngleActive, offset, x1, offsetHeight, y1)

            offset = 6 * zoom
            offsetHeight = 16 * zoom
            x1 = (sectionSegment.Top + sectionSegment.Height) * zoom
            y1 = (sectionSegment.Top + sectionSegment.Height) * zoom
            ' Bottom tick at the segment's bottom edge.
            graphics.DrawLine(penAngleActive, offset, x1, offsetHeight, y1)

        Finally
            If pen IsNot Nothing Then pen.Dispose()
            If penAngleActive IsNot Nothing Then penAngleActive.Dispose()
        End Try

    End Sub

#End Region

#Region "Mouse and KeyDown methods"


    ''' <summary>
    ''' Maps a click at pixel position (x, y) on a page to an action. Clicks in the header or footer
    ''' band open the header/footer dialog. Elsewhere, the first activity, text line or image item
    ''' under the click is edited. Clicks on nothing of these kinds do nothing.
    ''' </summary>
    Private Sub EditExercise _
                (ByVal pageIndex As Integer, _
                 ByVal x As Integer, _
                 ByVal y As Integer)

        Dim element As Element = Nothing
        Dim section As Section = Nothing

        Dim page As Page = DocumentPages.Pages(pageIndex)

        ' Me.Zoom is a percentage, so 150 becomes a factor of 1.5. This local shadows the property
        ' for the rest of the method.
        Dim Zoom As Single = Me.Zoom * 0.01

        ' The header band ends 15 units above the header's lower edge, so clicks just above the
        ' body fall through to the item search. Example at zoom 1 with InsideTop 50 and
        ' HeaderHeight 60: only clicks with y below 95 open the header dialog.
        If y < (page.InsideTop + page.HeaderHeight - 15) * Zoom Then
            FormWorkspace.OpenHeaderFooterDialog(True)
            Return
        End If

        ' The footer band likewise starts 10 units below the footer's top edge. The Boolean
        ' argument selects header (True) or footer (False).
        If y > (page.InsideTop + page.InsideHeight - page.FooterHeight + 10) * Zoom Then
            FormWorkspace.OpenHeaderFooterDialog(False)
            Return
        End If

        ' First to save time filter the individual elements to a section 
        For Each sectionSegment As PageSectionSegment In page.SectionSegments
            ' Section bounds are tested strictly and only vertically. Element segment bounds below
            ' are inclusive on both axes, and item bounds are strict, so a click exactly on an
            ' item's edge misses that item.
            If y > sectionSegment.Top * Zoom And y < (sectionSegment.Top + sectionSegment.Height) * Zoom Then

                For Each elementSegment As PageElementSegment In sectionSegment.ElementSegments
                    If y >= elementSegment.Top * Zoom And y <= (elementSegment.Top + elementSegment.Height) * Zoom And x >= elementSegment.Left * Zoom And x <= (elementSegment.Left + elementSegment.Width) * Zoom Then

                        For Each part As PageElementPart In elementSegment.Parts
                            ' Then to save time filter the actual single items to a part.

                            For Each item As Item In part.Items
                                If x > item.Left * Zoom And x < (item.Left + item.Width) * Zoom Then

                                    If y > item.Top * Zoom And y < (item.Top + item.Height) * Zoom Then

                                        ' Items of any other type are skipped and the search goes
                                        ' on.
                                        Select Case item.ItemType
                                            Case ItemTypeEnumeration.Activity, _
                                            ItemTypeEnumeration.TextLine, _
                                            ItemTypeEnumeration.Image
                                                ' If the index is out of range, Exit Select leaves
                                                ' only the Select block, and the loops continue with
                                                ' the next item.
                                                Try
                                                    ' The element is looked up in the active section by
                                                    ' the item's ElementIndex, not in the section whose
                                                    ' segment was clicked.
                                                    section = AcquireActiveDataSection()
                                                    element = section.DataElements(item.ElementIndex)
                                                Catch ex As ArgumentOutOfRangeException
                                                    'this error happens when items are not added vertically in ascending order
                                                    Exit Select
                                                End Try
                                                Dim editSuccessful As Boolean

                                                ' Design elements are edited through the
                                                ' ButtonEditElement1 property id rather than through
                                                ' the clicked item.
                                                If element.ElementType = ElementTypeEnumeration.DesignElement Then
                                                    editSuccessful = _
                                                    element.EditItem(PropertyIdEnumeration.ButtonEditElement1)
                                                Else
                                                    editSuccessful = element.EditItem(item)
                                                End If
                                                ' The document is rebuilt and the grid refreshed
                                                ' only when the edit reports success.
                                                If editSuccessful Then
                                                    RefreshActiveElementAndBuild()
                                                    ElementPropertyGrid.Refresh()
                                                End If

                                                ' Returns after the first matching item, whether or
                                                ' not the edit succeeded.
                                                Return
                                        End Select
                                    End If

                                End If

                            Next
                        Next

                    End If

                Next
            End If


        Next

    End Sub

#End Region

#Region "Utilities"


    ''' <summary>
    ''' Returns the display column width of the active section, or 0 when there is no active section
    ''' or it has no active element. The width comes from DocumentDisplay for the section, not from
    ''' the element, even though an active element is required.
    ''' </summary>
    Public Function AcquireActiveColumnWidth() As Integer

        Dim activeSection As Section = AcquireActiveDataSection()
        If activeSection Is Nothing Then Return 0

        Dim activeElement As Element = activeSection.AcquireActiveElement()
        If activeElement Is Nothing Then Return 0

        Return DocumentDisplay.Sections(activeSection.Index).Column.Width

    End Function


    ''' <summary>
    ''' Passes the font change to every element of every section and optionally sets the numbering
    ''' font. It then rebuilds all elements with an undo step and refreshes the property grid.
    ''' </summary>
    Friend Sub ApplyGlobalFontChange _
                (ByVal applyChangeTo As ApplyFormatChange, _
                 ByVal newFont As Font)

        For Each section As Section In DocumentData.Sections
            For Each dataElement As Element In section.DataElements
                dataElement.ApplyGlobalFontChange(applyChangeTo, newFont)
            Next
        Next

        If applyChangeTo.Numbering = True Then
            ' A clone is stored so the numbering keeps its own Font object, separate from newFont,
            ' which the caller may dispose or reuse.
            DocumentData.Properties.Numbering.MyFont = newFont.Clone
        End If
        RefreshAllElementsAndBuild()
        ElementPropertyGrid.Refresh()
    End Sub


    ''' <summary>
    ''' Follows the same steps as ApplyGlobalFontChange for colour; Color is a value type, so it is
    ''' stored directly without cloning.
    ''' </summary>
    Public Sub ApplyGlobalFontColorChange _
                (ByVal applyChangeTo As Structures.ApplyFormatChange, _
                 ByVal newColor As System.Drawing.Color)

        For Each section As Section In DocumentData.Sections
            For Each dataElement As Element In section.DataElements
                dataElement.ApplyGlobalFontColorChange(applyChangeTo, newColor)
            Next
        Next

        If applyChangeTo.Numbering = True Then
            DocumentData.Properties.Numbering.MyColor = newColor
        End If

        RefreshAllElementsAndBuild()
        ElementPropertyGrid.Refresh()

    End Sub


    ''' <summary>
    ''' Pushes the answer line settings to every element of every section without filtering by type,
    ''' then rebuilds all elements.
    ''' </summary>
    Public Sub ApplyAnswerLineChange _
            (ByVal visible As Boolean, _
             ByVal lineColor As System.Drawing.Color, _
             ByVal lineWidth As Integer, _
             ByVal lineStyle As DashStyle)

        For Each section As Section In DocumentData.Sections
            For Each dataElement As Element In section.DataElements
                dataElement.ApplyAnswerLineChange _
                (visible, lineColor, lineWidth, lineStyle)
            Next
        Next

        RefreshAllElementsAndBuild()
        ElementPropertyGrid.Refresh()

    End Sub

    ''' <summary>
    ''' Only elements whose ElementType is Activity receive the key colour, but the rebuild
    ''' afterwards still refreshes every element.
    ''' </summary>
    Public Sub ApplyGlobalKeyColorChange _
(ByVal newColor As System.Drawing.Color)

        For Each section As Section In DocumentData.Sections
            For Each dataElement As Element In section.DataElements
                If dataElement.ElementType = ElementTypeEnumeration.Activity Then
                    dataElement.ApplyGlobalKeyColorChange _
                    (newColor)
                End If
            Next
        Next

        RefreshAllElementsAndBuild()
        ElementPropertyGrid.Refresh()

    End Sub

#End Region

#Region "Event responses"

    Private Sub OnDocumentRefresh _
            (ByVal sender As Object, _
             ByVal e As MyEventArgs)
        RefreshActiveElementAndBuild()
    End Sub


    ''' <summary>
    ''' Steps CurrentPageIndex by one in the requested direction, then rebuilds with the active
    ''' element refreshed.
    ''' </summary>
    Private Sub OnChangePage _
               (ByVal sender As Object, _
                ByVal e As ChangePageEventArgs)
        If e.NextPage = True Then
            Me.CurrentPageIndex += 1
        Else
            Me.CurrentPageIndex -= 1
        End If
        RefreshActiveElementAndBuild()
    End Sub


    Private Sub OnExerciseSetGenerate _
        (ByVal sender As Object, _
         ByVal e As MyEventArgs)

        GenerateActivity()
    End Sub

    Private Sub OnExerciseSetUpdate _
        (ByVal sender As Object, _
         ByVal e As MyEventArgs)

        UpdateSet()

    End Sub

    Private Sub OnExerciseSetUpdateSecondary _
(ByVal sender As Object, _
 ByVal e As MyEventArgs)

        UpdateSetSecondary()

    End Sub


    ''' <summary>
    ''' Handles an edit button from the property grid for the active element. It does nothing when
    ''' no section or element is active.
    ''' </summary>
    Private Sub OnEdit _
        (ByVal sender As Object, _
         ByVal e As EditEventArgs)


        Dim section As Section = AcquireActiveDataSection()
        If section Is Nothing Then Return

        Dim dataElement As Element = section.AcquireActiveElement()
        If dataElement Is Nothing Then Return

        Select Case e.PropertyId
            Case PropertyIdEnumeration.ButtonEditElement1
                ' For word list, sentence and text activities the element is cast to its concrete
                ' class, so the ActivityType value must match that class or DirectCast throws
                ' InvalidCastException.
                Select Case dataElement.ActivityType
                    Case ActivityTypeEnumeration.Wordlists

                        Dim wordListActivity As WordlistActivity = _
                      DirectCast(dataElement, WordlistActivity)

                        Dim wordListArg As WordListFileInfoArg = _
                        wordListActivity.EditWordList(False)

                        ' Either flag, all activities or all documents, leads to the same
                        ' ApplyToAllWordListActivities call with the edited pool and file path.
                        If wordListArg.ApplyToAllActivities OrElse _
                        wordListArg.ApplyToAllDocuments Then

                            ApplyToAllWordListActivities _
                    (wordListArg.WordPool, wordListArg.FilePath)
                        End If


                    Case ActivityTypeEnumeration.Sentences

                        Dim sentenceActivity As _
                        SentenceActivity = _
                        DirectCast(dataElement, SentenceActivity)

                        Dim sentenceArg As _
                            SentencesFileInfoArg = _
                            sentenceActivity.EditSentenceCollection(False)

                        ' Same rule as the word list case, passing the sentence pool instead.
                        If sentenceArg.ApplyToAllActivities OrElse _
                            sentenceArg.ApplyToAllDocuments Then

                            ApplyToAllSentenceActivities _
                            (sentenceArg.SentencePool, _
                            sentenceArg.FilePath)
                        End If

                    Case ActivityTypeEnumeration.Text

                        Dim textActivity As _
                        TextActivity = _
                        DirectCast(dataElement, TextActivity)

                        Dim textArg As _
                            TextFileInfoArg = _
                            textActivity.EditTextFile(False)

                        If textArg.ApplyToAllActivities OrElse _
                            textArg.ApplyToAllDocuments Then

                            ApplyToAllTextActivities _
                            (textArg.RtfText, _
                            textArg.FilePath)
                        End If

                    Case Else


                        dataElement.EditElement1()


                End Select
                ' Unlike the other buttons, this path refocuses the control and rebuilds after
                ' every edit, whether or not anything changed.
                Me.Focus()
                RefreshActiveElementAndBuild()


            ' This case and the ones after it rebuild only when their edit method returns True.
            Case PropertyIdEnumeration.ButtonEditElement2
                If dataElement.EditElement2() Then
                    Me.Focus()
                    RefreshActiveElementAndBuild()
                End If

            Case PropertyIdEnumeration.ButtonEditBadWords
                If dataElement.EditBadWords() Then
                    Me.Focus()
                    RefreshActiveElementAndBuild()
                End If

            Case PropertyIdEnumeration.ButtonEditBadWordsWordBank
                If dataElement.EditBadWordsWordBank() Then
                    Me.Focus()
                    RefreshActiveElementAndBuild()
                End If

            ' Any other property id is passed to EditItem as the item to edit.
            Case Else
                If dataElement.EditItem(e.PropertyId) Then
                    Me.Focus()
                    RefreshActiveElementAndBuild()
                End If

        End Select

    End Sub

#End Region

#Region "Refresh elements and build document"


    ''' <summary>
    ''' The collapse, expand and save-options controls are enabled only while the document has at
    ''' least one section.
    ''' </summary>
    Private Sub EnableElementOptionsButtons(ByVal sectionsCount As Integer)

        If sectionsCount > 0 Then
            ButtonItemCollapseAll.Enabled = True
            ButtonItemExpandAll.Enabled = True
            ButtonItemSaveOptions.Enabled = True
            CheckBoxItemSaveOptions.Enabled = True
        Else
            ButtonItemCollapseAll.Enabled = False
            ButtonItemExpandAll.Enabled = False
            ButtonItemSaveOptions.Enabled = False
            CheckBoxItemSaveOptions.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Numbering letters and widths are set before the elements refresh, so each Refresh runs with
    ''' current numbering values. Numbering is then set again, the layout is built and an undo step
    ''' is recorded. The Active and No variants keep this same order and differ only in which
    ''' elements refresh.
    ''' </summary>
    Public Sub RefreshAllElementsAndBuild()

        EnableElementOptionsButtons(DocumentData.Sections.Count)
        SetDocumentNumberingWidth()
        For Each section As Section In DocumentData.Sections
            For Each dataElement As Element In section.DataElements
                dataElement.Refresh()
            Next
        Next
        SetDocumentNumbering()
        BuildDocument()
        AddUndo()
    End Sub


    ''' <summary>
    ''' Refreshes only the active element, if there is one, while numbering and the build still
    ''' cover the whole document.
    ''' </summary>
    Public Sub RefreshActiveElementAndBuild()
        EnableElementOptionsButtons(DocumentData.Sections.Count)
        SetDocumentNumberingWidth()
        Dim section As Section = AcquireActiveDataSection()
        If section IsNot Nothing Then
            Dim dataElement As Element = section.AcquireActiveElement()
            If dataElement IsNot Nothing Then
                dataElement.Refresh()
            End If
        End If
        SetDocumentNumbering()
        BuildDocument()
        AddUndo()
    End Sub

    ''' <summary>
    ''' Renumbers and rebuilds without refreshing any element.
    ''' </summary>
    Public Sub RefreshNoElementsAndBuild()
        EnableElementOptionsButtons(DocumentData.Sections.Count)
        SetDocumentNumberingWidth()
        SetDocumentNumbering()
        BuildDocument()
        AddUndo()
    End Sub


#End Region

#Region "Numbering"


    ''' <summary>
    ''' Gives each activity its numbering label according to the document's numbering system and
    ''' style, and lets the activity set its numbering width. Activities are visited in section
    ''' order, then element order, and non-activity elements are skipped.
    ''' </summary>
    Private Sub SetDocumentNumberingWidth()

        Dim dataElement As Element
        Dim activity As Activity
        Dim exerciseSetNumber As Integer
        Dim documentNumber As Integer = 1
        Dim circled As Boolean
        Dim appendage As String = String.Empty
        ' The style picks the suffix: "." for Period, ")" for Parenthesis, and none for Circle,
        ' which instead flags the number for drawing in a circle. Any other style leaves the
        ' suffix empty.
        Select Case DocumentData.Properties.Numbering.NumberingStyle
            Case NumberingStyle.Period
                appendage = "."
            Case NumberingStyle.Parenthesis
                appendage = ")"
            Case NumberingStyle.Circle
                appendage = String.Empty
                circled = True
        End Select


        ' With no numbering system the suffix is cleared whatever the style.
        If DocumentData.Properties.Numbering.NumberingSystem = NumberingSystemEnumeration.None Then
            appendage = String.Empty
        End If

        Select Case DocumentData.Properties.Numbering.NumberingSystem

            Case NumberingSystemEnumeration.None
                For Each section As Section In DocumentData.Sections
                    For Each dataElement In section.DataElements
                        If dataElement.ElementType = ElementTypeEnumeration.Activity Then
                            activity = DirectCast(dataElement, Activity)
                            activity.Instructions.NumberingLetter = String.Empty
                            activity.SetNumberingWidthNone(appendage)
                        End If
                    Next
                Next

            ' One counter runs across all sections, starting at 1. Example with Period style:
            ' three plain activities get "1.", "2." and "3.". An activity with sub-numbering
            ' receives the counter and returns the next number to use. Unless it uses table
            ' numbering, its own label is cleared.
            Case NumberingSystemEnumeration.Document
                For Each section As Section In DocumentData.Sections
                    For Each dataElement In section.DataElements
                        If dataElement.ElementType = ElementTypeEnumeration.Activity Then
                            activity = DirectCast(dataElement, Activity)

                            If activity.HasSubNumbering = False Then

                                activity.Instructions.NumberingLetter = _
                                    documentNumber & appendage
                                ' DrawInCircle is set only in this system, and only for activities
                                ' without sub-numbering.
                                activity.Instructions.DrawInCircle = circled
                                documentNumber += 1
                            Else
                                If activity.HasTableNumbering = True Then
                                    documentNumber = _
                                    activity.ApplyTableNumbering(documentNumber, appendage, circled)
                                Else
                                    activity.Instructions.NumberingLetter = String.Empty
                                    documentNumber = _
                                    activity.SetNumberingWidthDocument(appendage, documentNumber)
                                End If
                            End If
                        End If
                    Next
                Next

            ' Each activity gets a letter from a counter that starts at 1 across all sections,
            ' followed by the style suffix.
            Case NumberingSystemEnumeration.Activity
                For Each section As Section In DocumentData.Sections
                    For Each dataElement In section.DataElements
                        If dataElement.ElementType = ElementTypeEnumeration.Activity Then
                            activity = DirectCast(dataElement, Activity)
                            exerciseSetNumber += 1
                            activity.Instructions.NumberingLetter = _
                            Utilities.GetLetterForNumber(exerciseSetNumber) & appendage
                            activity.SetNumberingWidthExerciseSet(appendage)
                        End If
                    Next
                Next

            ' Only activities in column 0 are counted and labelled, always with ". " rather than
            ' the style suffix. Activities in other columns are not touched here and keep their
            ' previous label.
            Case NumberingSystemEnumeration.ActivityLetterOnly
                For Each section As Section In DocumentData.Sections
                    For Each dataElement In section.DataElements
                        If dataElement.ElementType = ElementTypeEnumeration.Activity Then
                            If dataElement.AssignedColumnIndex = 0 Then
                                activity = DirectCast(dataElement, Activity)
                                exerciseSetNumber += 1
                                activity.Instructions.NumberingLetter = _
                                Utilities.GetLetterForNumber(exerciseSetNumber) & ". "
                                activity.SetNumberingWidthLetterOnly(appendage)
                            End If
                        End If
                    Next
                Next

        End Select

    End Sub


#End Region

End Class
