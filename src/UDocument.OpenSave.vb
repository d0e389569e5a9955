' Loads and saves the control's document as XML, and handles page navigation and the options
' panel. Open reads the file, finds Properties and Sections by trying one namespace URI and then
' another, and hands them to ReadSections and ReadElements. ReadElements picks each element's
' class from its XML element name; exercise sets are checked by IsValidElement and then created by
' name in GetExerciseSet. After reading a file, SetupAfterOpenFromFile wires handlers, sets keys
' and the selection, and rebuilds; SetupNewDocument does the same for a blank document from
' application defaults. Save, SaveAs and SaveAsTemplate all write through SaveDocument, which
' clears IsChanged.
Imports Schoolhouse = ZallaLor.VocabularyWF5
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO

Partial Public Class UDocument
    Inherits System.Windows.Forms.UserControl

#Region "Member Variables"

#End Region

#Region "Load"
    ''' <summary>
    ''' LoadDocking runs before m_isLoading is cleared, so any resize it causes is not written back
    ''' to settings by BarOptions_Resize.
    ''' </summary>
    Private Sub UDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDocking()
        m_isLoading = False
        PasteToolStripMenuItem.DropDown.Enabled = False
        ' A click outside the menus closes them all; Mono closes only the Paste sub-menu.
        AddHandler PasteToolStripMenuItem.DropDown.Closed, Sub(s, a) If a.CloseReason = ToolStripDropDownCloseReason.AppClicked AndAlso
            Not ContextMenuStripDisplay.Bounds.Contains(Control.MousePosition) Then ContextMenuStripDisplay.Close()
    End Sub
#End Region

#Region "Handlers"
    ''' <summary>
    ''' Each call adds one more subscription to each event. SetupNewDocument and
    ''' SetupAfterOpenFromFile both call it, so running either one twice on the same control would
    ''' make every handler fire twice per event.
    ''' </summary>
    Private Sub AddHandlers()
        Try
            AddHandler ElementPropertyGrid.OnDocumentRefresh, AddressOf OnDocumentRefresh
            AddHandler ElementPropertyGrid.OnChangePage, AddressOf OnChangePage
            AddHandler ElementPropertyGrid.OnExerciseSetGenerate, AddressOf OnExerciseSetGenerate
            AddHandler ElementPropertyGrid.OnExerciseSetUpdate, AddressOf OnExerciseSetUpdate
            AddHandler ElementPropertyGrid.OnExerciseSetUpdateSecondary, AddressOf OnExerciseSetUpdateSecondary
            AddHandler ElementPropertyGrid.OnEdit, AddressOf OnEdit
        Catch ex As AccessViolationException
        End Try
    End Sub
#End Region

#Region "Navigation"
    Private Sub ButtonItemNavigateFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemNavigateFirst.Click
        NavigateFirst()
    End Sub

    Private Sub ButtonItemNavigatePrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemNavigatePrevious.Click
        NavigatePrevious()
    End Sub

    Private Sub ButtonItemNavigateNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemNavigateNext.Click
        NavigateNext()
    End Sub

    Private Sub ButtonItemNavigateLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemNavigateLast.Click
        NavigateLast()
    End Sub

    ''' <summary>
    ''' Does nothing when already on the first page, so no page is redrawn needlessly.
    ''' </summary>
    Public Sub NavigateFirst()
        If (CurrentPageIndex > 0) Then
            CurrentPageIndex = 0
            DrawPage(CurrentPageIndex)
        End If
    End Sub

    ''' <summary>
    ''' Steps back one page and redraws; at index 0 it does nothing, so the index never goes
    ''' negative.
    ''' </summary>
    Public Sub NavigatePrevious()
        If (CurrentPageIndex > 0) Then
            CurrentPageIndex -= 1
            DrawPage(CurrentPageIndex)
        End If
    End Sub

    Public Sub NavigateNext()
        ' The upper bound is Count - 1. With 3 pages and index 2, the test 2 < 2 fails and nothing
        ' happens. With no pages the bound is -1, so index 0 never moves.
        If (CurrentPageIndex < DocumentPages.Pages.Count - 1) Then
            CurrentPageIndex += 1
            DrawPage(CurrentPageIndex)
        End If
    End Sub

    Public Sub NavigateLast()
        If (CurrentPageIndex < DocumentPages.Pages.Count - 1) Then
            ' Jumps straight to the last index, e.g. 4 for a 5-page document, and draws only that
            ' page.
            CurrentPageIndex = DocumentPages.Pages.Count - 1
            DrawPage(CurrentPageIndex)
        End If
    End Sub

    Private Sub UpdateNavigationState()
        ' Shows the position 1-based: index 2 of 5 pages displays "3 of 5".
        LabelItemNavigatePosition.Text = String.Format("{0} of {1}", CStr(CurrentPageIndex + 1), CStr(DocumentPages.Pages.Count))

        ' With zero or one page there is nowhere to go, so all four buttons are disabled.
        If (DocumentPages.Pages.Count < 2) Then
            ButtonItemNavigateFirst.Enabled = False
            ButtonItemNavigatePrevious.Enabled = False
            ButtonItemNavigateNext.Enabled = False
            ButtonItemNavigateLast.Enabled = False
        Else
            ' All four are enabled first and then switched off at each end. At index 0 of 4 pages,
            ' First and Previous are off and Next and Last stay on. Both ends can only meet in the
            ' single-page case handled above.
            ButtonItemNavigateFirst.Enabled = True
            ButtonItemNavigatePrevious.Enabled = True
            ButtonItemNavigateNext.Enabled = True
            ButtonItemNavigateLast.Enabled = True

            If (CurrentPageIndex = 0) Then
                ButtonItemNavigateFirst.Enabled = False
                ButtonItemNavigatePrevious.Enabled = False
            End If

            If (CurrentPageIndex = DocumentPages.Pages.Count - 1) Then
                ButtonItemNavigateNext.Enabled = False
                ButtonItemNavigateLast.Enabled = False
            End If
        End If

        ' Repaints the panel so the new label and button states show at once.
        ItemPanelNavigation.Refresh()
    End Sub
#End Region

#Region "PageArranger"
    Public Sub LoadDocking()
        ' Sets the docked options container to the saved width plus 6 pixels.
        DockContainerItem1.Width = FormWorkspace.AppSettings.BarOptionsWidth + 6
    End Sub

    Private Sub BarOptions_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarOptions.GotFocus
        ' Resets any wait cursor still showing when the options bar gets focus; the MouseDown
        ' handler below does the same on a click.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub BarOptions_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BarOptions.MouseDown
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub BarOptions_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarOptions.Resize
        ' Skipped while loading, so the initial layout does not overwrite the saved width.
        If (Not m_isLoading) Then
            FormWorkspace.AppSettings.BarOptionsWidth = DockContainerItem1.Width
        End If
    End Sub

    Private Sub ButtonItemCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCollapseAll.Click
        ElementPropertyGrid.ExpandAllProperties(False)
    End Sub

    Private Sub ButtonItemExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemExpandAll.Click
        ElementPropertyGrid.ExpandAllProperties(True)
    End Sub
#End Region

#Region "Save Options"
    Private Sub ButtonItemSaveOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemSaveOptions.Click
        ' If the selected object is a section, that section's options are saved; otherwise the
        ' active element of the active section is saved.
        Dim activeSection As DocData.Section = AcquireActiveDataSection()

        If (DocumentData.SelectedObject.ObjectType = Enumerations.ObjectTypeEnumeration.Section) Then
            SaveSectionOptions(activeSection)
        Else
            Dim activeElement As DocData.Element = activeSection.AcquireActiveElement()
            SaveElementOptions(activeElement)
        End If
    End Sub
#End Region

#Region "PropertyGrid"
#End Region

#Region "New Document Setup"
    ''' <summary>
    ''' The order matters. Properties, header and footer are loaded from application settings before
    ''' DocumentPages builds the header and footer from them. Handlers and print settings are set
    ''' before the first page is added and drawn. IsChanged is cleared last, so setting up the
    ''' document does not count as an edit.
    ''' </summary>
    Friend Sub SetupNewDocument()
        LoadDocumentProperties()
        LoadDefaultHeaderProperties()
        LoadDefaultFooterProperties()
        LoadGlobalPrintProperties()
        AddHandlers()
        SetPrinterAndPageSettings()

        'Set Background
        DocumentData.Properties.MyBackground = DirectCast(FormWorkspace.AppSettings.MyBackgroundProperties.Clone, BackgroundProperties)

        ' Reads the Header and Footer values that LoadDefaultHeaderProperties and
        ' LoadDefaultFooterProperties assigned just above; swapping the order would build from the
        ' earlier values.
        Me.DocumentPages.ConstructHeader(DocumentData.Properties.Header)
        Me.DocumentPages.ConstructFooter(DocumentData.Properties.Footer)

        ' A new document starts with exactly one page, drawn at index 0.
        Me.DocumentPages.AddNewPage()
        DrawPage(0)

        RefreshNoElementsAndBuild()
        ' Records the fully built document as the starting undo state.
        Me.UndoRedo.SetCurrent(DocumentData)
        IsChanged = False
    End Sub
#End Region

#Region "LoadDocumentProperties"
    Private Sub LoadDocumentProperties()
        ' Fills the document's key color and numbering system, style, font and color from
        ' application settings.
        DocumentData.Properties.MyKeyColor = FormWorkspace.AppSettings.DefaultKeyColor

        DocumentData.Properties.Numbering.NumberingSystem = FormWorkspace.AppSettings.Numbering.NumberingSystem
        DocumentData.Properties.Numbering.NumberingStyle = FormWorkspace.AppSettings.Numbering.NumberingStyle
        DocumentData.Properties.Numbering.MyFont = DirectCast(FormWorkspace.AppSettings.Numbering.MyFont.Clone, Font)
        DocumentData.Properties.Numbering.MyColor = FormWorkspace.AppSettings.Numbering.MyColor
    End Sub
#End Region

#Region "DefaultHeaderProperties"
    Private Sub LoadDefaultHeaderProperties()
        DocumentData.Properties.Header = DirectCast(FormWorkspace.AppSettings.DefaultDocumentHeaderProperties.Clone, DocumentHeaderProperties)
    End Sub
#End Region

#Region "DefaultFooterProperties"
    Private Sub LoadDefaultFooterProperties()
        DocumentData.Properties.Footer = DirectCast(FormWorkspace.AppSettings.DefaultDocumentFooterProperties.Clone, DocumentFooterProperties)
    End Sub
#End Region

#Region "Opening Setup From File"
    ''' <summary>
    ''' m_isOpeningDocument stays True for the whole setup and is cleared only at the end. Each
    ''' loaded element gets its Key from GetElementKey by its Name and then runs SetupAfterOpen. The
    ''' first section becomes active. If it has elements, its first element is selected and shown in
    ''' the property grid; otherwise the section itself is selected.
    ''' </summary>
    Friend Sub SetupAfterOpenFromFile()
        m_isOpeningDocument = True
        PictureBoxDocument.Hide()
        SetPrinterAndPageSettings()
        AddHandlers()

        For Each section As DocData.Section In DocumentData.Sections
            For Each dataElement As DocData.Element In section.DataElements
                dataElement.Key = GetElementKey(dataElement.Name)
                dataElement.SetupAfterOpen()
            Next dataElement
        Next section

        ' With no sections, ActiveDataSectionIndex and SelectedObject are left as they were.
        If (DocumentData.Sections.Count > 0) Then
            DocumentData.ActiveDataSectionIndex = 0
            Dim activeSection As DocData.Section = AcquireActiveDataSection()

            If (activeSection.DataElements.Count > 0) Then
                activeSection.ActiveDataElementIndex = 0
                Dim activeElement As DocData.Element = activeSection.AcquireActiveElement()
                DocumentData.SelectedObject = activeElement
                LoadElementPropertyGrid(activeElement)
            Else
                DocumentData.SelectedObject = activeSection
            End If
        End If

        ' Rebuilds all elements after the selection is set; IsChanged is then cleared, so opening
        ' a file does not mark it as modified.
        RefreshAllElementsAndBuild()
        IsChanged = False
        m_isOpeningDocument = False
    End Sub
#End Region

#Region "Open"
    ''' <summary>
    ''' Opens the file read-write first and falls back to read-only. The helpers return String.Empty
    ''' on success, and any other text is shown in the warning. Returns False if both opens fail or
    ''' the XML does not parse. On success it returns True and adds the path to the recent
    ''' documents. isTemplate is passed through ReadSections to ReadElements.
    ''' </summary>
    Public Function Open(ByVal filePath As String, ByVal isTemplate As Boolean) As Boolean
        Dim fs As FileStream = Nothing
        Dim result As String = Utilities.OpenFileStreamReadWrite(fs, filePath)
        Dim xmlDoc As XmlDocument
        Dim xNav As XPathNavigator
        Dim myIterator As XPathNodeIterator

        If (result <> String.Empty) Then
            result = Utilities.OpenFileStreamReadOnly(fs, filePath)

            If (result <> String.Empty) Then
                Utilities.ShowWarningMessage("Document file cannot be opened. " & result)
                Return False
            End If
        End If

        xmlDoc = New XmlDocument()
        ' With no resolver, Load does not fetch external DTDs or entities that the file refers to.
        xmlDoc.XmlResolver = Nothing

        Try
            xmlDoc.Load(fs)
        Catch ex As XmlException
            Utilities.ShowWarningMessage("Document file cannot be opened. " & ex.Message & " " & ex.StackTrace)
            fs.Close()

            Return False
        Finally
            ' The whole document is in memory after Load, so the stream is closed here; the rest
            ' works only on xmlDoc.
            fs.Close()
        End Try

        xNav = xmlDoc.CreateNavigator()

        'Load DocumentData.Properties.
        myIterator = xNav.SelectDescendants("Properties", "http://www.zallalor.com", True)

        ' SaveDocument writes the first namespace URI; the second is searched only when no
        ' Properties element is found under the first.
        If (myIterator.Count = 0) Then
            myIterator = xNav.SelectDescendants("Properties", "Schoolhouse Technologies", True)
        End If

        ' Only the first matching Properties element is used; its element children become the
        ' iterator passed on.
        myIterator.MoveNext()
        myIterator = myIterator.Current.SelectChildren(XPathNodeType.Element)

        ' If Properties has no child elements, the document keeps its current properties and print
        ' settings.
        If (myIterator.Count > 0) Then
            ReadDocumentProperties(myIterator)
        End If

        'Load Sections
        myIterator = xNav.SelectDescendants("Sections", "http://www.zallalor.com", True)

        ' Same fallback as for Properties: the second namespace URI is tried only when the first
        ' finds no Sections element.
        If (myIterator.Count = 0) Then
            myIterator = xNav.SelectDescendants("Sections", "Schoolhouse Technologies", True)
        End If

        myIterator.MoveNext()
        myIterator = myIterator.Current.SelectChildren(XPathNodeType.Element)

        If (myIterator.Count > 0) Then
            ' Sections are read only after the properties, so exercise sets created in
            ' GetExerciseSet copy the numbering read from this file.
            ReadSections(myIterator, isTemplate)
        End If

        fs.Close()
        ' Only a successful open reaches this point, so failed files are never added to the recent
        ' list.
        RecentDocumentUtilities.AddToRecentDocuments(filePath)

        Return True
    End Function
#End Region

#Region "ReadElements"
    ''' <summary>
    ''' One Properties element holds both the document properties and the print settings, as
    ''' SaveDocument writes them; both readers get the same iterator.
    ''' </summary>
    Private Sub ReadDocumentProperties(ByVal myIterator As XPathNodeIterator)
        DocumentData.Properties.ReadProperties(myIterator)
        DocumentPages.PrintSettings.ReadProperties(myIterator)
    End Sub

    ''' <summary>
    ''' Each child of Sections becomes a OneColumnSection, which reads its own parameters and then
    ''' its elements. New sections are appended to DocumentData.Sections as it stands.
    ''' ActiveDataSectionIndex ends at the last section read, and SetupAfterOpenFromFile later
    ''' resets it to 0.
    ''' </summary>
    Friend Sub ReadSections(ByVal myIterator As XPathNodeIterator, ByVal isTemplate As Boolean)
        Dim parameters As XPathNodeIterator
        Dim dataElements As XPathNodeIterator
        Dim newSection As DocData.Section = Nothing

        While (myIterator.MoveNext())
            parameters = myIterator.Current.SelectChildren(XPathNodeType.Element)
            newSection = New DocData.OneColumnSection()
            newSection.ReadElement(parameters)

            ' Elements are looked up under the first namespace URI, then the second, like Properties
            ' and Sections.
            dataElements = parameters.Current.SelectDescendants("Elements", "http://www.zallalor.com", True)

            ' This fallback is checked separately for each section.
            If (dataElements.Count = 0) Then
                dataElements = parameters.Current.SelectDescendants("Elements", "Schoolhouse Technologies", True)
            End If
            ' Only the first Elements element under the section is used; its element children are
            ' the elements read.
            dataElements.MoveNext()
            dataElements = dataElements.Current.SelectChildren(XPathNodeType.Element)

            If (dataElements.Count > 0) Then
                ReadElements(dataElements, newSection, False, isTemplate)
            End If

            DocumentData.Sections.Add(newSection)
            DocumentData.ActiveDataSectionIndex = newSection.Index
        End While
    End Sub

    ''' <summary>
    ''' Element names map to fixed classes; note that "TextBlockElement" maps to TextElement. Any
    ''' other name is treated as an exercise set. Names that IsValidElement rejects, or that
    ''' GetExerciseSet cannot create, are skipped without a message. isDesignGroup and isTemplate
    ''' are applied only to EpigraphElement and TitleGroupElement.
    ''' </summary>
    Friend Sub ReadElements(ByVal myIterator As XPathNodeIterator, ByVal newSection As DocData.Section, ByVal isDesignGroup As Boolean, ByVal isTemplate As Boolean)
        Dim newElement As DocData.Element = Nothing
        Dim parameters As XPathNodeIterator
        Dim elementName As String = String.Empty

        While (myIterator.MoveNext())
            elementName = myIterator.Current.Name

            ' Every branch assigns newElement, so an element from an earlier pass is never added
            ' twice.
            Select Case elementName
                Case "LineElement"
                    newElement = New DesignElements.LineElement()
                Case "TextBlockElement"
                    newElement = New DesignElements.TextElement()
                Case "TitleElement"
                    newElement = New DesignElements.TitleElement()
                Case "AlphabetElement"
                    newElement = New DesignElements.AlphabetElement()
                Case "ImageElement"
                    newElement = New DesignElements.ImageElement()
                Case "EpigraphElement"
                    newElement = New DesignElements.EpigraphElement()
                    newElement.IsDesignGroup = isDesignGroup
                    newElement.IsTemplate = isTemplate
                Case "LineSpaceElement"
                    newElement = New DesignElements.LineSpaceElement()
                Case "TitleGroupElement"
                    newElement = New DesignElements.TitleGroupElement()
                    newElement.IsDesignGroup = isDesignGroup
                    newElement.IsTemplate = isTemplate
                Case Else
                    'ExerciseSets
                    If (IsValidElement(elementName)) Then
                        newElement = GetExerciseSet(elementName)
                    Else
                        newElement = Nothing
                    End If
            End Select

            If (Not newElement Is Nothing) Then
                ' With matchSelf True, the iterator includes the element itself along with any
                ' descendants of the same name in the same namespace, and ReadElement reads from
                ' there.
                parameters = myIterator.Current.SelectDescendants(elementName, myIterator.Current.NamespaceURI, True)
                newElement.ReadElement(parameters)

                newSection.DataElements.Add(newElement)
            End If
        End While
    End Sub
#End Region

#Region "IsValidElement"
    ''' <summary>
    ''' Select Case True runs the first branch whose flag is True, in the order WordSearch, Starter,
    ''' Basic. A class passes only if some SetReference with that ClassName has the matching set
    ''' flag. For example, with only Starter set, "X" passes if a reference named "X" has StarterSet
    ''' True; otherwise the loop ends and False is returned. With none of the three flags set, every
    ''' name passes.
    ''' </summary>
    Private Function IsValidElement(ByVal className As String) As Boolean
        Dim setRef As SetReference
        Select Case True
            Case MyGlobalVariables.WordSearch
                For Each setRef In FormWorkspace.SetReferences.Items
                    If (setRef.ClassName = className) Then
                        If (setRef.WordSearchSet) Then
                            Return True
                        End If
                    End If
                Next setRef
            Case MyGlobalVariables.Starter
                For Each setRef In FormWorkspace.SetReferences.Items
                    If (setRef.ClassName = className) Then
                        If (setRef.StarterSet) Then
                            Return True
                        End If
                    End If
                Next setRef
            Case MyGlobalVariables.Basic
                For Each setRef In FormWorkspace.SetReferences.Items
                    If (setRef.ClassName = className) Then
                        If (setRef.BasicSet) Then
                            Return True
                        End If
                    End If
                Next setRef
            Case Else
                Return True
        End Select
        Return False
    End Function
#End Region

#Region "GetExerciseSet"
    Private Function GetExerciseSet(ByVal className As String) As DocData.Element
        ' The element name read from the file becomes the class name, e.g. "X" gives
        ' "ZallaLor.VocabularyWF5.X".
        Dim fullClassName As String = "ZallaLor.VocabularyWF5." & className
        ' TryCast gives Nothing when the created object is not a DocData.Element, and ReadElements
        ' then skips the entry.
        Dim newSet As DocData.Element = TryCast(Utilities.CreateInstance(fullClassName), DocData.Element)
        If (newSet Is Nothing) Then
            Return Nothing
        End If
        ' Each exercise set gets its own Clone of the document numbering, taken after Open has
        ' read the file's properties.
        newSet.Numbering = DirectCast(DocumentData.Properties.Numbering.Clone(), NumberingProperties)
        Return newSet
    End Function
#End Region

#Region "Save"
    ''' <summary>
    ''' With no FilePath this goes straight to Save As. Otherwise File.Create creates the file or
    ''' empties an existing one and SaveDocument's result is returned. Each listed path or IO
    ''' exception falls back to the Save As dialog, so the user can pick another place.
    ''' </summary>
    Friend Function Save() As Boolean
        If (FilePath = String.Empty) Then
            Return TrySaveAs()
        Else
            Dim fs As FileStream = Nothing

            Try
                fs = File.Create(_filePath)
                If (SaveDocument(fs)) Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As ArgumentNullException
                Return TrySaveAs()
            Catch ex As ArgumentException
                Return TrySaveAs()
            Catch ex As System.UnauthorizedAccessException
                Return TrySaveAs()
            Catch ex As NotSupportedException
                Return TrySaveAs()
            Catch ex As DirectoryNotFoundException
                Return TrySaveAs()
            Catch ex As PathTooLongException
                Return TrySaveAs()
            Catch ex As FileNotFoundException
                Return TrySaveAs()
            Catch ex As System.IO.IOException
                Return TrySaveAs()
            Finally
                Try
                    If (Not fs Is Nothing) Then
                        fs.Dispose()
                    End If
                Catch ex As IOException
                End Try
                'clean up
                GC.Collect()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns SaveAs's result unchanged.
    ''' </summary>
    Private Function TrySaveAs() As Boolean
        If (SaveAs()) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "SaveAs"
    ''' <summary>
    ''' Returns False if the dialog is cancelled, gives no name, names a different document already
    ''' open in the workspace, or cannot be written. FilePath, Title and the recent-documents entry
    ''' are updated only after SaveDocument succeeds.
    ''' </summary>
    Friend Function SaveAs() As Boolean
        Dim newFilePath As String = Nothing
        Dim fs As FileStream = Nothing

        Using sfd As New SaveFileDialog()
            sfd.InitialDirectory = FileUtilities.AcquireDocumentsFolder()
            sfd.AddExtension = True
            sfd.Filter = "Vocabulary Worksheet Factory Document (*.vws)|*.vws"
            sfd.CheckPathExists = True
            sfd.ValidateNames = True
            sfd.OverwritePrompt = True
            sfd.DefaultExt = ".vws"
            ' Offers the current Title as the starting file name.
            sfd.FileName = Me.Title

            Select Case (sfd.ShowDialog())
                Case DialogResult.OK
                    If (Not sfd.FileName Is Nothing) Then
                        newFilePath = sfd.FileName
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select

            ' The chosen folder is stored as the documents folder before writing, so it is
            ' remembered even if the save then fails.
            If (Path.GetDirectoryName(newFilePath) <> FormWorkspace.AppSettings.DocumentsFolder) Then
                FormWorkspace.AppSettings.DocumentsFolder = Path.GetDirectoryName(newFilePath)
            End If
        End Using

        ' Saving again to the document's own path skips the already-open check, which the document
        ' would otherwise fail against itself.
        If (newFilePath <> Me.FilePath) Then
            If (FormWorkspace.IsOpen(newFilePath)) Then
                Return False
            End If
        End If

        fs = Nothing

        Try
            fs = FileUtilities.OpenFileStreamWrite(newFilePath, True)

            If (Not fs Is Nothing) Then
                If (Not SaveDocument(fs)) Then
                    Return False
                End If
                Me.FilePath = newFilePath
                Me.Title = Path.GetFileName(Me.FilePath)
                RecentDocumentUtilities.AddToRecentDocuments(Me.FilePath)

                Return True
            Else
                Return False
            End If
        Finally
            Try
                If (Not fs Is Nothing) Then
                    fs.Dispose()
                End If
            Catch ex As IOException
            End Try
            'clean up
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' The dialog shows a 155 by 200 thumbnail of the first page, so at least one page must exist.
    ''' The name typed becomes the file name: "Spelling" gives "&lt;templates
    ''' folder&gt;\Spelling.vws". FilePath, Title and recent documents are not changed. Any dialog
    ''' result other than OK returns False.
    ''' </summary>
    Friend Function SaveAsTemplate() As Boolean
        Dim pathTemplates As String = FileUtilities.AcquireTemplatesFolder()
        Dim firstPage As Page = DocumentPages.Pages(0)
        Dim thumbnail As Image = ImageUtilities.GetDocumentThumbnail(firstPage, 155, 200)

        Using quickDocumentForm As New FormAddQuickDocument()
            If (Not thumbnail Is Nothing) Then
                quickDocumentForm.PictureBox.Image = thumbnail
            End If

            Select Case quickDocumentForm.ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    Dim templatePath As String = String.Empty
                    Dim fs As FileStream = Nothing

                    Try
                        templatePath = pathTemplates & "\" & quickDocumentForm.TextBoxName.Text & ".vws"
                        fs = FileUtilities.OpenFileStreamWrite(templatePath, True)

                        If (Not fs Is Nothing) Then
                            Return SaveDocument(fs)
                        Else
                            Return False
                        End If
                    Finally
                        Try
                            If (Not fs Is Nothing) Then
                                fs.Dispose()
                            End If
                        Catch ex As IOException
                        End Try
                        'clean up
                        GC.Collect()
                    End Try
            End Select
        End Using

        Return False
    End Function

    ''' <summary>
    ''' Writes the XML declaration, comments, and a Document root holding application info,
    ''' Properties (document properties plus print settings), each section's element, and a
    ''' thumbnail. Only XmlException is caught here; other exceptions go back to the caller, and
    ''' Save's catches route IO failures to Save As. IsChanged is cleared and the save buttons
    ''' updated only after the flush succeeds.
    ''' </summary>
    Private Function SaveDocument(ByVal fs As FileStream) As Boolean
        Dim writer As XmlTextWriter

        Try
            ' Callers pass Nothing when the stream could not be opened; that is reported as a
            ' failed save.
            If (fs Is Nothing) Then
                Return False
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            writer = New XmlTextWriter(fs, System.Text.Encoding.UTF8)

            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.WriteStartDocument()

            'Write Comments
            XmlUtilities.WriteComments(writer)

            ' This is the first namespace URI Open searches for, so saved files are found without
            ' the fallback.
            writer.WriteStartElement("Document", "http://www.zallalor.com")
            writer = XmlUtilities.WriteApplicationInfo(writer, "Document")

            writer.WriteStartElement("Properties", "http://www.zallalor.com")
            writer = DocumentData.Properties.WriteProperties(writer)
            Me.DocumentPages.PrintSettings.WriteProperties(writer)
            writer.WriteEndElement()

            writer.WriteStartElement("Sections", "http://www.zallalor.com")
            For Each section As DocData.Section In DocumentData.Sections
                writer = section.WriteElement(writer)
            Next section
            writer.WriteEndElement()

            WriteDocumentThumbnail(writer)

            writer.WriteEndElement() '</Document>

            writer.WriteEndDocument()
            writer.Flush()

            ' Closes the stream on success; the callers' later Dispose in their Finally blocks
            ' still runs.
            fs.Close()
            IsChanged = False
            FormWorkspace.UpdateSaveButtons()
            Return True
        Catch ex As XmlException
            Utilities.ShowErrorMessage("Document could not be saved.")
            Return False
        Finally
            ' The cursor is restored even when the save fails.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Renders the first page at 155 by 200 and writes it as Base64 text in an image element inside
    ''' Thumbnail. If no image is produced, the Thumbnail element is left out.
    ''' </summary>
    Private Function WriteDocumentThumbnail(ByVal writer As XmlTextWriter) As XmlTextWriter
        Dim firstPage As Page = DocumentPages.Pages(0)
        Dim namesThumbnail As Image = ImageUtilities.GetDocumentThumbnail(firstPage, 155, 200)

        If (Not namesThumbnail Is Nothing) Then
            With writer
                .WriteStartElement("Thumbnail", "http://www.zallalor.com")
                .WriteElementString("image", ImageUtilities.ImageToBase64String(namesThumbnail))
                .WriteEndElement()
            End With
        End If

        Return writer
    End Function
#End Region

#Region "AcquireActiveSection"
    ''' <summary>
    ''' Returns Nothing when there are no sections, or when the indexer throws
    ''' ArgumentOutOfRangeException. For example, with 2 sections and ActiveDataSectionIndex 2 the
    ''' result is Nothing, so callers must allow for it.
    ''' </summary>
    Public Function AcquireActiveDataSection() As DocData.Section
        If (DocumentData.Sections.Count < 1) Then
            Return Nothing
        Else
            Try
                Return DocumentData.Sections(DocumentData.ActiveDataSectionIndex)
            Catch ex As ArgumentOutOfRangeException
                Return Nothing
            End Try
        End If
    End Function
#End Region
End Class
