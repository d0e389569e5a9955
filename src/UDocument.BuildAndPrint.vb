Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Xml
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.EventArgs
Imports ZallaLor.VocabularyWF5.Properties.Common

Partial Public Class UDocument
    Inherits System.Windows.Forms.UserControl

#Region "Print Job"
    ''' <summary>One printed sheet: which page, worksheet or answer key, and whether the
    ''' activities are generated anew before it.</summary>
    Private Structure PrintJobPage
        Public PageIndex As Integer
        Public DrawKey As Boolean
        Public RegenerateBefore As Boolean
    End Structure

    Private m_printJob As New List(Of PrintJobPage)
#End Region

#Region "Build Document"
    ''' <summary>
    ''' Lays the document out and shows it: every section becomes a DisplaySection as wide as the
    ''' inside of the page, every element adds its display element to the section's column, and
    ''' the display is paginated with the current header, footer and background. The page showing
    ''' the selected element is drawn.
    ''' </summary>
    Public Sub BuildDocument()
        DocumentDisplay.Sections.Clear()

        DocumentPages.Background = DocumentData.Properties.MyBackground
        DocumentPages.ConstructHeader(DocumentData.Properties.Header)
        DocumentPages.ConstructFooter(DocumentData.Properties.Footer)

        For Each section As Section In DocumentData.Sections
            Dim displaySection As New DisplaySection(DocumentPages.InsideWidth, section.Padding, section.Border, section.ColumnSpacing, _
                                                     section.Index, section.BackgroundColor, section.BeginOnNewPage)
            For Each dataElement As Element In section.DataElements
                dataElement.AddToDisplayColumn(displaySection.Column)
            Next
            DocumentDisplay.Sections.Add(displaySection)
        Next

        DocumentPages.AssignPages(DocumentDisplay)

        If Not IsValidPageIndex(CurrentPageIndex) Then CurrentPageIndex = DocumentPages.Pages.Count - 1
        ' Stay on the current page while it shows the selection, else go to the selection.
        Dim selectionPage As Integer = AcquireSelectionPageIndex()
        If selectionPage >= 0 AndAlso Not IsSelectionOnPage(CurrentPageIndex) Then CurrentPageIndex = selectionPage

        DrawPage(CurrentPageIndex)

        IsChanged = True
        FormWorkspace.UpdateSaveButtons()
    End Sub

    Private Function IsValidPageIndex(ByVal pageIndex As Integer) As Boolean
        Return pageIndex >= 0 AndAlso pageIndex < DocumentPages.Pages.Count
    End Function

    ''' <summary>
    ''' True when the selected section or element has a segment on the page.
    ''' </summary>
    Private Function IsSelectionOnPage(ByVal pageIndex As Integer) As Boolean
        If Not IsValidPageIndex(pageIndex) Then Return False
        If DocumentData.SelectedObject Is Nothing Then Return False
        Dim section As Section = AcquireActiveDataSection()
        If section Is Nothing Then Return False
        Dim dataElement As Element = Nothing
        If DocumentData.SelectedObject.ObjectType = ObjectTypeEnumeration.Element Then
            dataElement = section.AcquireActiveElement()
            If dataElement Is Nothing Then Return False
        End If

        For Each sectionSegment As PageSectionSegment In DocumentPages.Pages(pageIndex).SectionSegments
            If sectionSegment.SectionIndex = section.Index Then
                If dataElement Is Nothing Then Return True
                For Each elementSegment As PageElementSegment In sectionSegment.ElementSegments
                    If elementSegment.DataElementIndex = dataElement.Index Then Return True
                Next
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The first page that shows the selection, or -1.
    ''' </summary>
    Private Function AcquireSelectionPageIndex() As Integer
        For pageIndex As Integer = 0 To DocumentPages.Pages.Count - 1
            If IsSelectionOnPage(pageIndex) Then Return pageIndex
        Next
        Return -1
    End Function
#End Region

#Region "Draw Page"
    ''' <summary>
    ''' Renders the page at the current zoom into the document picture box with the selection
    ''' frame and the section indicators, and updates the navigation bar. When the selected
    ''' element is not on the page, the first element on the page becomes the selection.
    ''' </summary>
    Public Sub DrawPage(ByVal pageIndex As Integer)
        If Not IsValidPageIndex(pageIndex) Then Return

        Dim myZoom As Single = CSng(Me.Zoom * 0.01)
        Dim documentPage As Page = DocumentPages.Pages(pageIndex)
        Dim pageImage As New Bitmap(Math.Max(1, CInt(documentPage.Width * myZoom)), Math.Max(1, CInt(documentPage.Height * myZoom)))
        Dim previousSelection As DocObject = DocumentData.SelectedObject

        m_myGraphics = Graphics.FromImage(pageImage)
        Try
            m_myGraphics.Clear(Color.White)
            documentPage.Draw(m_myGraphics, 0, 0, myZoom, m_answerKey, False)

            If DocumentData.Sections.Count > 0 Then
                If DocumentData.SelectedObject Is Nothing OrElse _
                   (DocumentData.SelectedObject.ObjectType = ObjectTypeEnumeration.Element AndAlso Not IsSelectionOnPage(pageIndex)) Then
                    DrawInitialActiveElementSurround(m_myGraphics, myZoom, pageIndex)
                ElseIf DocumentData.SelectedObject.ObjectType = ObjectTypeEnumeration.Element Then
                    DrawActiveElementSurround(m_myGraphics, myZoom, pageIndex)
                ElseIf AcquireActiveDataSection() IsNot Nothing Then
                    DrawSectionIndicators(m_myGraphics, myZoom, pageIndex)
                End If
            End If
        Finally
            m_myGraphics.Dispose()
            m_myGraphics = Nothing
        End Try

        Dim previousImage As Image = PictureBoxDocument.Image
        PictureBoxDocument.Size = pageImage.Size
        PictureBoxDocument.Image = pageImage
        If previousImage IsNot Nothing Then previousImage.Dispose()
        If Not PictureBoxDocument.Visible Then PictureBoxDocument.Show()

        UpdateNavigationState()

        ' Moving to a page without the selected element selected the first element on it.
        If DocumentData.SelectedObject IsNot previousSelection AndAlso DocumentData.SelectedObject IsNot Nothing Then
            LoadElementPropertyGrid(DocumentData.SelectedObject)
            FormWorkspace.UpdateMoveButtons()
        End If
    End Sub

    ''' <summary>
    ''' Draws the page after a zoom change and centres it in the view when it is narrower than
    ''' the view.
    ''' </summary>
    Private Sub DrawPageWithResize(ByVal pageIndex As Integer)
        DrawPage(pageIndex)
        Dim left As Integer = Math.Max(8, (PanelDocumentViewDocumentBase.ClientSize.Width - PictureBoxDocument.Width) \ 2)
        PictureBoxDocument.Location = New Point(left + PanelDocumentViewDocumentBase.AutoScrollPosition.X, _
                                                8 + PanelDocumentViewDocumentBase.AutoScrollPosition.Y)
    End Sub
#End Region

#Region "Numbering"
    ''' <summary>
    ''' After the elements were refreshed with the numbers SetDocumentNumberingWidth gave them,
    ''' every element takes the document's numbering system and style, and so does every item
    ''' of an activity.
    ''' </summary>
    Private Sub SetDocumentNumbering()
        Dim documentNumbering As NumberingProperties = DocumentData.Properties.Numbering
        For Each section As Section In DocumentData.Sections
            For Each dataElement As Element In section.DataElements
                If dataElement.Numbering IsNot Nothing Then
                    dataElement.Numbering.NumberingSystem = documentNumbering.NumberingSystem
                    dataElement.Numbering.NumberingStyle = documentNumbering.NumberingStyle
                End If
                If dataElement.ElementType = ElementTypeEnumeration.Activity Then
                    For Each activityItem As Items.ActivityItem In DirectCast(dataElement, Activity).Items
                        activityItem.NumberingStyle = documentNumbering.NumberingStyle
                    Next
                End If
            Next
        Next
    End Sub
#End Region

#Region "Page Settings"
    ''' <summary>
    ''' With global print settings switched on, a new document takes the application's page
    ''' setup; otherwise it keeps the defaults of PrintSettings.
    ''' </summary>
    Private Sub LoadGlobalPrintProperties()
        If FormWorkspace.AppSettings.GlobalPrintSettingsActive AndAlso FormWorkspace.AppSettings.PrintSettings IsNot Nothing Then
            CopyPrintSettings(FormWorkspace.AppSettings.PrintSettings, DocumentPages.PrintSettings)
        End If
    End Sub

    Private Shared Sub CopyPrintSettings(ByVal source As PrintSettings, ByVal target As PrintSettings)
        target.PrinterName = source.PrinterName
        target.PaperSizeKind = source.PaperSizeKind
        target.PaperWidth = source.PaperWidth
        target.PaperHeight = source.PaperHeight
        target.Landscape = source.Landscape
        target.BoundsWidth = source.BoundsWidth
        target.BoundsHeight = source.BoundsHeight
        target.MarginsLeft = source.MarginsLeft
        target.MarginsRight = source.MarginsRight
        target.MarginsTop = source.MarginsTop
        target.MarginsBottom = source.MarginsBottom
        target.PrintableAreaLeft = source.PrintableAreaLeft
        target.PrintableAreaTop = source.PrintableAreaTop
        target.PrintableAreaWidth = source.PrintableAreaWidth
        target.PrintableAreaHeight = source.PrintableAreaHeight
    End Sub

    ''' <summary>
    ''' Puts the document's page setup on the print document (printer when it exists, paper,
    ''' orientation, margins), reads the printable area back from the printer, and sets the page
    ''' bounds, which follow the orientation.
    ''' </summary>
    Private Sub SetPrinterAndPageSettings()
        Dim settings As PrintSettings = DocumentPages.PrintSettings

        If settings.Landscape Then
            settings.BoundsWidth = settings.PaperHeight
            settings.BoundsHeight = settings.PaperWidth
        Else
            settings.BoundsWidth = settings.PaperWidth
            settings.BoundsHeight = settings.PaperHeight
        End If
        BoundsWidth = settings.BoundsWidth
        BoundsHeight = settings.BoundsHeight

        Try
            If settings.PrinterName <> String.Empty AndAlso PrintUtilities.IsValidPrinter(settings.PrinterName) Then
                MyPrintDocument.PrinterSettings.PrinterName = settings.PrinterName
            End If

            Dim pageSettings As PageSettings = MyPrintDocument.DefaultPageSettings
            pageSettings.Landscape = settings.Landscape
            pageSettings.Margins = New Margins(settings.MarginsLeft, settings.MarginsRight, settings.MarginsTop, settings.MarginsBottom)

            If PrintUtilities.PrinterInstalled() AndAlso MyPrintDocument.PrinterSettings.IsValid Then
                Dim paper As PaperSize = Nothing
                For Each size As PaperSize In MyPrintDocument.PrinterSettings.PaperSizes
                    If size.Width = settings.PaperWidth AndAlso size.Height = settings.PaperHeight Then
                        paper = size
                        Exit For
                    End If
                Next
                If paper Is Nothing Then paper = New PaperSize(settings.PaperSizeKind, settings.PaperWidth, settings.PaperHeight)
                pageSettings.PaperSize = paper

                Dim area As RectangleF = pageSettings.PrintableArea
                settings.PrintableAreaLeft = CInt(area.Left)
                settings.PrintableAreaTop = CInt(area.Top)
                settings.PrintableAreaWidth = CInt(area.Width)
                settings.PrintableAreaHeight = CInt(area.Height)
            End If
        Catch ex As InvalidPrinterException
        Catch ex As System.ComponentModel.Win32Exception
        End Try
    End Sub

    ''' <summary>
    ''' A printer chosen or set up in the print dialog brings its paper and orientation to the
    ''' document, which is laid out again for them.
    ''' </summary>
    Private Sub OnPrinterChanged(ByVal sender As Object, ByVal e As PrinterChangeEventArgs)
        If e.PrinterSettings Is Nothing Then Return
        Dim settings As PrintSettings = DocumentPages.PrintSettings
        Try
            Dim pageSettings As PageSettings = e.PrinterSettings.DefaultPageSettings
            settings.PrinterName = e.PrinterSettings.PrinterName
            settings.Landscape = pageSettings.Landscape
            settings.PaperSizeKind = pageSettings.PaperSize.Kind.ToString
            settings.PaperWidth = pageSettings.PaperSize.Width
            settings.PaperHeight = pageSettings.PaperSize.Height
        Catch ex As InvalidPrinterException
            Return
        End Try
        SetPrinterAndPageSettings()
        BuildDocument()
        e.PrinterSettings.MaximumPage = DocumentPages.Pages.Count
    End Sub
#End Region

#Region "Keys"
    ''' <summary>
    ''' A key for a new element made from its name and the lowest number not yet used by an
    ''' element of the document: "Lined 1", "Lined 2" ...
    ''' </summary>
    Private Function GetElementKey(ByVal elementName As String) As String
        Dim number As Integer = 1
        Do
            Dim candidate As String = elementName & " " & CStr(number)
            If Not IsElementKeyUsed(candidate) Then Return candidate
            number += 1
        Loop
    End Function

    Private Function IsElementKeyUsed(ByVal key As String) As Boolean
        For Each section As Section In DocumentData.Sections
            For Each dataElement As Element In section.DataElements
                If dataElement.Key = key Then Return True
            Next
        Next
        Return False
    End Function
#End Region

#Region "Selection"
    ''' <summary>
    ''' The selected section or element as it is in the document (after undo the stored
    ''' selection is a copy), or Nothing.
    ''' </summary>
    Private Function AcquireSelectedObject() As DocObject
        If DocumentData.SelectedObject Is Nothing Then Return Nothing
        Dim section As Section = AcquireActiveDataSection()
        If section Is Nothing Then Return Nothing
        If DocumentData.SelectedObject.ObjectType = ObjectTypeEnumeration.Section Then
            DocumentData.SelectedObject = section
        Else
            Dim dataElement As Element = section.AcquireActiveElement()
            If dataElement Is Nothing Then Return Nothing
            DocumentData.SelectedObject = dataElement
        End If
        Return DocumentData.SelectedObject
    End Function

    Private Sub SelectElement(ByVal section As Section, ByVal dataElement As Element)
        DocumentData.ActiveDataSectionIndex = section.Index
        section.ActiveDataElementIndex = dataElement.Index
        DocumentData.SelectedObject = dataElement
        LoadElementPropertyGrid(dataElement)
    End Sub

    Private Sub SelectDataSection(ByVal section As Section)
        DocumentData.ActiveDataSectionIndex = section.Index
        SelectSection()
    End Sub

    ''' <summary>
    ''' Keeps every section key equal to its position ("Section 1" ...).
    ''' </summary>
    Private Sub ResetSectionKeys()
        For Each section As Section In DocumentData.Sections
            section.Key = "Section " & CStr(section.Index + 1)
        Next
    End Sub

    ''' <summary>
    ''' A new empty section at the end of the document, with the saved section options.
    ''' </summary>
    Private Function AddNewSection() As Section
        Dim newSection As New OneColumnSection()
        LoadSectionOptions(newSection)
        DocumentData.Sections.Add(newSection)
        ResetSectionKeys()
        Return newSection
    End Function
#End Region

#Region "Add Elements"
    ''' <summary>
    ''' Adds a new activity of a catalogue class ("Wordlists.Lined") after the selected element,
    ''' with the saved options of its kind, generated and selected.
    ''' </summary>
    Public Sub AddActivity(ByVal className As String)
        Dim newActivity As Element = GetExerciseSet(className)
        LoadElementOptions(newActivity)
        newActivity.ExerciseSetGenerate()
        InsertNewElement(newActivity)
    End Sub

    ''' <summary>
    ''' Adds a new design element (title, picture, line ...) after the selected element, with the
    ''' document numbering and the saved options of its kind, and selects it.
    ''' </summary>
    Public Sub AddElement(ByVal newElement As Element)
        If newElement Is Nothing Then Return
        newElement.Numbering = DirectCast(DocumentData.Properties.Numbering.Clone(), NumberingProperties)
        LoadElementOptions(newElement)
        If newElement.ElementType = ElementTypeEnumeration.Activity Then newElement.ExerciseSetGenerate()
        InsertNewElement(newElement)
    End Sub

    ''' <summary>
    ''' Puts the element after the selected element, or at the end of the selected section; a
    ''' document without sections gets its first section.
    ''' </summary>
    Private Sub InsertNewElement(ByVal newElement As Element)
        Dim section As Section = AcquireActiveDataSection()
        If section Is Nothing Then section = AddNewSection()

        Dim position As Integer = section.DataElements.Count
        Dim selected As DocObject = AcquireSelectedObject()
        If selected IsNot Nothing AndAlso selected.ObjectType = ObjectTypeEnumeration.Element Then
            position = selected.Index + 1
        End If

        newElement.Key = GetElementKey(newElement.Name)
        section.DataElements.Insert(position, newElement)
        SelectElement(section, newElement)
        RefreshAllElementsAndBuild()
    End Sub
#End Region

#Region "Generate"
    ''' <summary>New values for the selected activity.</summary>
    Public Sub GenerateActivity()
        Dim section As Section = AcquireActiveDataSection()
        If section Is Nothing Then Return
        Dim dataElement As Element = section.AcquireActiveElement()
        If dataElement Is Nothing OrElse dataElement.ElementType <> ElementTypeEnumeration.Activity Then Return
        dataElement.ExerciseSetGenerate()
        RefreshActiveElementAndBuild()
        ElementPropertyGrid.Refresh()
    End Sub

    ''' <summary>New values for every activity of the document.</summary>
    Public Sub GenerateActivities()
        For Each section As Section In DocumentData.Sections
            For Each dataElement As Element In section.DataElements
                If dataElement.ElementType = ElementTypeEnumeration.Activity Then dataElement.ExerciseSetGenerate()
            Next
        Next
        RefreshAllElementsAndBuild()
        ElementPropertyGrid.Refresh()
    End Sub

    ''' <summary>Rebuilds the selected activity from its current data.</summary>
    Private Sub UpdateSet()
        Dim section As Section = AcquireActiveDataSection()
        If section Is Nothing Then Return
        Dim dataElement As Element = section.AcquireActiveElement()
        If dataElement Is Nothing Then Return
        dataElement.ExerciseSetUpdate()
        RefreshActiveElementAndBuild()
    End Sub

    ''' <summary>A change that only needs the selected activity laid out again.</summary>
    Private Sub UpdateSetSecondary()
        RefreshActiveElementAndBuild()
    End Sub

    ''' <summary>Switches between the worksheet and its answer key.</summary>
    Public Sub ShowKey()
        m_answerKey = Not m_answerKey
        AnswerKeyToolStripMenuItem.Checked = m_answerKey
        DrawPage(CurrentPageIndex)
    End Sub
#End Region

#Region "Cut Copy Paste Delete"
    ''' <summary>A copy of the selected section or element, which is then removed.</summary>
    Public Function CutSelectedObject() As DocObject
        Dim copy As DocObject = CopyActiveObject()
        If copy IsNot Nothing Then DeleteObject()
        Return copy
    End Function

    ''' <summary>A copy of the selected section (with its elements) or element, or Nothing.</summary>
    Public Function CopyActiveObject() As DocObject
        Dim selected As DocObject = AcquireSelectedObject()
        If selected Is Nothing Then Return Nothing
        Return DirectCast(selected.Clone(), DocObject)
    End Function

    ''' <summary>
    ''' Removes the selected section or element; the one that takes its place (or the one before
    ''' it, or the section) is selected.
    ''' </summary>
    Public Sub DeleteObject()
        Dim selected As DocObject = AcquireSelectedObject()
        If selected Is Nothing Then Return
        Dim position As Integer = selected.Index

        If selected.ObjectType = ObjectTypeEnumeration.Section Then
            DocumentData.Sections.RemoveAt(position)
            ResetSectionKeys()
            If DocumentData.Sections.Count = 0 Then
                DocumentData.ActiveDataSectionIndex = 0
                DocumentData.SelectedObject = Nothing
                LoadElementPropertyGrid(Nothing)
            Else
                SelectDataSection(DocumentData.Sections(Math.Min(position, DocumentData.Sections.Count - 1)))
            End If
        Else
            Dim section As Section = AcquireActiveDataSection()
            section.DataElements.RemoveAt(position)
            If section.DataElements.Count = 0 Then
                section.ActiveDataElementIndex = 0
                SelectDataSection(section)
            Else
                SelectElement(section, section.DataElements(Math.Min(position, section.DataElements.Count - 1)))
            End If
        End If

        RefreshAllElementsAndBuild()
    End Sub

    ''' <summary>
    ''' Inserts a copy of the clipboard item before or after the selection: a section beside the
    ''' selected section, an element beside the selected element (or first or last in the selected
    ''' section). The copy is selected.
    ''' </summary>
    Public Sub PasteObject(ByVal item As DocObject, ByVal position As PastePositionEnumeration)
        If item Is Nothing Then Return
        Dim pasted As DocObject = DirectCast(item.Clone(), DocObject)
        Dim before As Boolean = (position = PastePositionEnumeration.PasteBefore)
        Dim selected As DocObject = AcquireSelectedObject()
        Dim activeSection As Section = AcquireActiveDataSection()

        If pasted.ObjectType = ObjectTypeEnumeration.Section Then
            Dim newSection As Section = DirectCast(pasted, Section)
            Dim insertAt As Integer = DocumentData.Sections.Count
            If activeSection IsNot Nothing Then insertAt = If(before, activeSection.Index, activeSection.Index + 1)
            For Each dataElement As Element In newSection.DataElements
                dataElement.Key = String.Empty
            Next
            DocumentData.Sections.Insert(insertAt, newSection)
            ResetSectionKeys()
            For Each dataElement As Element In newSection.DataElements
                dataElement.Key = GetElementKey(dataElement.Name)
            Next
            SelectDataSection(newSection)
        Else
            Dim newElement As Element = DirectCast(pasted, Element)
            If activeSection Is Nothing Then activeSection = AddNewSection()
            Dim insertAt As Integer
            If selected Is Nothing OrElse selected.ObjectType = ObjectTypeEnumeration.Section Then
                insertAt = If(before, 0, activeSection.DataElements.Count)
            Else
                insertAt = If(before, selected.Index, selected.Index + 1)
            End If
            newElement.Key = GetElementKey(newElement.Name)
            activeSection.DataElements.Insert(insertAt, newElement)
            SelectElement(activeSection, newElement)
        End If

        RefreshAllElementsAndBuild()
    End Sub
#End Region

#Region "Move"
    ''' <summary>
    ''' Moves the selected section one place up, or the selected element one place up; the first
    ''' element of a section goes to the end of the section above.
    ''' </summary>
    Public Sub MoveObjectUp()
        Dim selected As DocObject = AcquireSelectedObject()
        If selected Is Nothing Then Return
        Dim position As Integer = selected.Index

        If selected.ObjectType = ObjectTypeEnumeration.Section Then
            If position < 1 Then Return
            Dim section As Section = DirectCast(selected, Section)
            DocumentData.Sections.RemoveAt(position)
            DocumentData.Sections.Insert(position - 1, section)
            ResetSectionKeys()
            SelectDataSection(section)
        Else
            Dim section As Section = AcquireActiveDataSection()
            Dim dataElement As Element = DirectCast(selected, Element)
            If position > 0 Then
                section.DataElements.RemoveAt(position)
                section.DataElements.Insert(position - 1, dataElement)
            ElseIf section.Index > 0 Then
                section.DataElements.RemoveAt(position)
                section = DocumentData.Sections(section.Index - 1)
                section.DataElements.Add(dataElement)
            Else
                Return
            End If
            SelectElement(section, dataElement)
        End If

        RefreshAllElementsAndBuild()
    End Sub

    ''' <summary>
    ''' Moves the selected section one place down, or the selected element one place down; the
    ''' last element of a section goes to the top of the section below.
    ''' </summary>
    Public Sub MoveObjectDown()
        Dim selected As DocObject = AcquireSelectedObject()
        If selected Is Nothing Then Return
        Dim position As Integer = selected.Index

        If selected.ObjectType = ObjectTypeEnumeration.Section Then
            If position >= DocumentData.Sections.Count - 1 Then Return
            Dim section As Section = DirectCast(selected, Section)
            DocumentData.Sections.RemoveAt(position)
            DocumentData.Sections.Insert(position + 1, section)
            ResetSectionKeys()
            SelectDataSection(section)
        Else
            Dim section As Section = AcquireActiveDataSection()
            Dim dataElement As Element = DirectCast(selected, Element)
            If position < section.DataElements.Count - 1 Then
                section.DataElements.RemoveAt(position)
                section.DataElements.Insert(position + 1, dataElement)
            ElseIf section.Index < DocumentData.Sections.Count - 1 Then
                section.DataElements.RemoveAt(position)
                section = DocumentData.Sections(section.Index + 1)
                section.DataElements.Insert(0, dataElement)
            Else
                Return
            End If
            SelectElement(section, dataElement)
        End If

        RefreshAllElementsAndBuild()
    End Sub
#End Region

#Region "Options"
    ''' <summary>
    ''' Saves the section's options as the defaults of new sections (section.xml in the
    ''' application data folder), the way SaveElementOptions does for elements.
    ''' </summary>
    Friend Shared Sub SaveSectionOptions(ByVal section As Section)
        If section Is Nothing Then Return
        Dim fs As FileStream = Nothing
        Try
            Try
                fs = File.Create(FileUtilities.AcquireApplicationDataFolder() & "\section.xml")
            Catch ex As ArgumentException
                Return
            Catch ex As UnauthorizedAccessException
                Return
            Catch ex As NotSupportedException
                Return
            Catch ex As IOException
                Return
            End Try
            Dim myXmlTextWriter As New XmlTextWriter(fs, Encoding.UTF8)
            With myXmlTextWriter
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                XmlUtilities.WriteComments(myXmlTextWriter)
                .WriteComment("Section")
                .WriteStartElement("Options", "http://www.vocabulary.example")
                section.WriteOptions(myXmlTextWriter)
                .WriteEndElement() 'Options
                .WriteEndDocument()
                .Flush()
            End With
        Finally
            Try
                If fs IsNot Nothing Then fs.Dispose()
            Catch ioex As IOException
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Saves the options of the selected section or element as the defaults of new ones of its
    ''' kind.
    ''' </summary>
    Public Sub SaveItemOptions()
        Dim selected As DocObject = AcquireSelectedObject()
        If selected Is Nothing Then Return
        If selected.ObjectType = ObjectTypeEnumeration.Section Then
            SaveSectionOptions(DirectCast(selected, Section))
        Else
            SaveElementOptions(DirectCast(selected, Element))
        End If
    End Sub
#End Region

#Region "Print"
    ''' <summary>
    ''' Opens the print dialog for the document's pages and prints the copies of worksheets and
    ''' answer keys it asks for.
    ''' </summary>
    Public Sub Print()
        If DocumentPages.Pages.Count = 0 Then Return
        If Not PrintUtilities.PrinterInstalled() Then
            Utilities.ShowWarningMessage("No printer is installed.")
            Return
        End If

        SetPrinterAndPageSettings()
        With MyPrintDocument.PrinterSettings
            .MinimumPage = 1
            .MaximumPage = DocumentPages.Pages.Count
            .FromPage = 1
            .ToPage = DocumentPages.Pages.Count
        End With

        Using printDialog As New FormPrintDialog()
            printDialog.PrepareDialog(MyPrintDocument)
            AddHandler printDialog.OnPrinterChanged, AddressOf OnPrinterChanged
            Try
                If printDialog.ShowDialog(Me) <> DialogResult.OK Then Return
            Finally
                RemoveHandler printDialog.OnPrinterChanged, AddressOf OnPrinterChanged
            End Try

            Dim chosen As PrinterSettings = printDialog.MyPrinterSettings
            DocumentPages.PrintSettings.PrinterName = chosen.PrinterName
            MyPrintDocument.PrinterSettings = chosen
            SetPrinterAndPageSettings()

            PrintDocumentPages(printDialog.DocumentCopies, printDialog.AnswerKeyCopies, _
                               printDialog.ComboBoxItemCollating.SelectedItem Is printDialog.ComboItemCollated, _
                               printDialog.CheckBoxItemRegenerate.Checked, _
                               chosen.FromPage, chosen.ToPage, printDialog.ComboBoxItemPages.SelectedIndex >= 2)
        End Using
    End Sub

    ''' <summary>
    ''' Prints pages fromPage to toPage through MyPrintDocument as PreparePrintJob sets them out.
    ''' </summary>
    Friend Sub PrintDocumentPages(ByVal documentCopies As Integer, ByVal keyCopies As Integer, ByVal collate As Boolean, _
                                  ByVal regenerate As Boolean, ByVal fromPage As Integer, ByVal toPage As Integer, _
                                  ByVal evenOrOddPages As Boolean)
        If Not PreparePrintJob(documentCopies, keyCopies, collate, regenerate, fromPage, toPage, evenOrOddPages) Then Return
        MyPrintDocument.DocumentName = Title
        MyPrintDocument.Print()
    End Sub

    ''' <summary>
    ''' Sets out the sheets to print: pages fromPage to toPage (1-based; every second page when
    ''' evenOrOddPages) as documentCopies worksheets and keyCopies answer keys. Collated copies
    ''' print whole sets, uncollated ones each page the number of times; with regenerate every
    ''' set after the first is printed from newly generated activities, its key with it. False
    ''' when there is nothing to print.
    ''' </summary>
    Friend Function PreparePrintJob(ByVal documentCopies As Integer, ByVal keyCopies As Integer, ByVal collate As Boolean, _
                                    ByVal regenerate As Boolean, ByVal fromPage As Integer, ByVal toPage As Integer, _
                                    ByVal evenOrOddPages As Boolean) As Boolean
        m_evenOrOddPages = evenOrOddPages
        m_printPageCount = 0
        m_printJob.Clear()
        fromPage = Math.Max(1, fromPage)
        If toPage < 1 OrElse toPage > DocumentPages.Pages.Count Then toPage = DocumentPages.Pages.Count

        Dim pageIndexes As New List(Of Integer)
        Dim pageNumber As Integer = fromPage
        While pageNumber <= toPage
            pageIndexes.Add(pageNumber - 1)
            pageNumber += If(m_evenOrOddPages, 2, 1)
        End While

        If regenerate Then
            For copy As Integer = 0 To Math.Max(documentCopies, keyCopies) - 1
                Dim regenerateBefore As Boolean = copy > 0
                If copy < documentCopies Then AddPrintSet(pageIndexes, 1, False, regenerateBefore) : regenerateBefore = False
                If copy < keyCopies Then AddPrintSet(pageIndexes, 1, True, regenerateBefore)
            Next
        ElseIf collate Then
            For copy As Integer = 1 To documentCopies
                AddPrintSet(pageIndexes, 1, False, False)
            Next
            For copy As Integer = 1 To keyCopies
                AddPrintSet(pageIndexes, 1, True, False)
            Next
        Else
            AddPrintSet(pageIndexes, documentCopies, False, False)
            AddPrintSet(pageIndexes, keyCopies, True, False)
        End If
        Return m_printJob.Count > 0
    End Function

    ''' <summary>Each page copiesOfEachPage times, in page order.</summary>
    Private Sub AddPrintSet(ByVal pageIndexes As List(Of Integer), ByVal copiesOfEachPage As Integer, _
                            ByVal drawKey As Boolean, ByVal regenerateBefore As Boolean)
        For Each pageIndex As Integer In pageIndexes
            For copy As Integer = 1 To copiesOfEachPage
                Dim jobPage As New PrintJobPage
                jobPage.PageIndex = pageIndex
                jobPage.DrawKey = drawKey
                jobPage.RegenerateBefore = regenerateBefore
                m_printJob.Add(jobPage)
                regenerateBefore = False
            Next
        Next
    End Sub

    Private Sub MyPrintDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles MyPrintDocument.BeginPrint
        m_printPageCount = 0
    End Sub

    ''' <summary>
    ''' The page coordinates count from the paper edge, the printer's from its hard margins.
    ''' </summary>
    Private Sub MyPrintDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles MyPrintDocument.PrintPage
        Dim offsetLeft, offsetTop As Integer
        Try
            offsetLeft = CInt(e.PageSettings.HardMarginX)
            offsetTop = CInt(e.PageSettings.HardMarginY)
        Catch ex As InvalidPrinterException
        End Try
        PrintUtilities.MatchTextToLines(sender, e)
        e.HasMorePages = PrintNextSheet(e.Graphics, offsetLeft, offsetTop)
    End Sub

    ''' <summary>
    ''' Draws the next sheet of the print job at full size as a printed page (with the
    ''' evaluation banner where it applies); True while more sheets follow.
    ''' </summary>
    Friend Function PrintNextSheet(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer) As Boolean
        Do While m_printPageCount < m_printJob.Count
            Dim jobPage As PrintJobPage = m_printJob(m_printPageCount)
            m_printPageCount += 1
            If jobPage.RegenerateBefore Then GenerateActivities()
            If IsValidPageIndex(jobPage.PageIndex) Then
                m_printKey = jobPage.DrawKey
                DocumentPages.Pages(jobPage.PageIndex).Draw(graphics, offsetLeft, offsetTop, 1.0F, m_printKey, True)
                Exit Do
            End If
        Loop
        Return m_printPageCount < m_printJob.Count
    End Function
#End Region

End Class
