' Saves and loads option files as XML in the application data folder, and routes editing commands
' and mouse clicks from the document view to the active section and element. Each element's
' options go to a file named after the element, while every section shares a single "section.xml".
' The edit methods check the active element's type before casting it, then either refresh only
' that element or push the change to every matching activity in every section and rebuild the
' whole document. Mouse clicks scale the page's section and element regions by the zoom percentage
' to find what was clicked, update the selection and property grid, and redraw the page.
Imports System.Text
Imports System.Xml
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports ZallaLor.VocabularyWF5.FileUtilities
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.TextActivities
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.ScreenResolution
Imports ZallaLor.VocabularyWF5.Wordlists
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Sentences




Partial Public Class UDocument
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The file name is the element name lowered with the current culture plus ".xml", the same
    ''' rule LoadElementOptions uses to find it. For example, an element named "Crossword" writes
    ''' "crossword.xml". If the file cannot be created, the method returns without writing anything
    ''' and without raising an error.
    ''' </summary>
    Friend Shared Sub SaveElementOptions(ByVal element As Element)
        Dim xmlFileName As String = element.ElementName.ToLower(System.Globalization.CultureInfo.CurrentCulture) & ".xml"
        Dim myXmlTextWriter As XmlTextWriter
        Dim fs As FileStream = Nothing
        Try
            Try
                ' File.Create truncates an existing file, so the old options are fully replaced
                ' rather than merged.
                fs = File.Create(AcquireApplicationDataFolder & "\" & xmlFileName)
            Catch ex As ArgumentNullException
                Return
            Catch ex As ArgumentException
                Return
            Catch ex As UnauthorizedAccessException
                Return
            Catch ex As NotSupportedException
                Return
            Catch ex As DirectoryNotFoundException
                Return
            Catch ex As PathTooLongException
                Return
            Catch ex As FileNotFoundException
                Return
            Catch ex As IOException
                Return
            End Try
            ' The writer is only flushed, never closed. Because of that, the Flush at the end of
            ' this block is what moves the buffered XML into the stream before Finally disposes
            ' it.
            myXmlTextWriter = New XmlTextWriter(fs, Encoding.UTF8)
            With myXmlTextWriter
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                XmlUtilities.WriteComments(myXmlTextWriter)
                .WriteComment(element.ElementName)
                ' This namespace must be the same string that both load methods pass to
                ' SelectDescendants, or saved options will never be found.
                .WriteStartElement("Options", "http://www.vocabulary.example")
                element.WriteOptions(myXmlTextWriter)
                .WriteEndElement() 'Options
                .WriteEndDocument()
                .Flush()
            End With
        Finally
            'Close the file
            Try
                ' fs is Nothing only when creation failed. An IOException raised while closing is
                ' swallowed, so a save never surfaces an error from this point.
                If fs IsNot Nothing Then fs.Dispose()
            Catch ioex As IOException
            End Try
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the file is missing, cannot be opened, or is not well-formed XML, and
    ''' returns True otherwise. A True result does not guarantee that an Options node was found or
    ''' that ReadOptions ran.
    ''' </summary>
    Private Shared Function LoadElementOptions(ByVal newElement As Element) As Boolean
        'Declare a variable for the options file path
        Dim sOptionsPath As String = String.Empty
        'Create a new XML document object
        Dim oXmlDocument As New XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities referenced by the
        ' file.
        oXmlDocument.XmlResolver = Nothing
        'Declare a name variable
        Dim xmlFileName As String = newElement.ElementName.ToLower(System.Globalization.CultureInfo.CurrentCulture) & ".xml"
        'Create a path variable
        sOptionsPath = AcquireApplicationDataFolder() & "\" & xmlFileName
        'Make sure the file exists
        If Not File.Exists(sOptionsPath) Then Return False

        Dim fs As System.IO.FileStream = Nothing
        Try
            'Open the file that holds the information
            Try
                ' FileShare.None asks for exclusive access, so if another handle has the file
                ' open, Open throws IOException and the method returns False.
                fs = File.Open(sOptionsPath, FileMode.Open, FileAccess.Read, FileShare.None)
            Catch ex As ArgumentNullException
                Return False
            Catch ex As ArgumentOutOfRangeException
                Return False
            Catch ex As ArgumentException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            Catch ex As NotSupportedException
                Return False
            Catch ex As DirectoryNotFoundException
                Return False
            Catch ex As PathTooLongException
                Return False
            Catch ex As FileNotFoundException
                Return False
            Catch ex As IOException
                Return False
            End Try

            'Load the file into an XmlDocument
            Try
                oXmlDocument.Load(fs)
            Catch ex As XmlException
                Return False
            End Try

            'Create a new navigator for finding nodes
            Dim myPathNavigator As XPath.XPathNavigator = oXmlDocument.CreateNavigator()
            'Create a new node iterator to find all Options nodes
            Dim myNodeIterator As XPath.XPathNodeIterator = myPathNavigator.SelectDescendants("Options", "http://www.vocabulary.example", True)
            ' MoveNext positions the iterator on the first Options node before it is handed to
            ' ReadOptions. Count reports the total number of matches regardless of the iterator's
            ' position.
            myNodeIterator.MoveNext()
            'Check to see if there is at least one node
            If myNodeIterator.Count > 0 Then
                newElement.ReadOptions(myNodeIterator)
            End If
            ' This is reached even when Count was zero, so callers can only tell that the file
            ' loaded, not that any options were applied.
            Return True
        Finally
            Try
                'Close the file
                If fs IsNot Nothing Then fs.Dispose()
            Catch ioex As IOException
            End Try
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' All sections read the same fixed file, so every section gets the same stored options. Every
    ''' failure, whether the file is missing, cannot be opened, or is not well-formed XML, ends in a
    ''' silent return.
    ''' </summary>
    Private Shared Sub LoadSectionOptions(ByVal newSection As Section)
        'Declare a variable for the options file path
        Dim sOptionsPath As String = String.Empty
        'Create a new XML document object
        Dim oXmlDocument As New XmlDocument
        oXmlDocument.XmlResolver = Nothing
        'Declare a name variable
        Dim sName As String = String.Empty
        'Set the document name
        sName = "\section.xml"
        'Create a path variable
        sOptionsPath = AcquireApplicationDataFolder() & sName
        'Make sure the file exists
        If Not File.Exists(sOptionsPath) Then Return

        Dim fs As FileStream = Nothing
        Try
            'Open the file that holds the information
            Try
                fs = File.Open(sOptionsPath, FileMode.Open, FileAccess.Read, FileShare.None)
            Catch ex As ArgumentNullException
                Return
            Catch ex As ArgumentOutOfRangeException
                Return
            Catch ex As ArgumentException
                Return
            Catch ex As UnauthorizedAccessException
                Return
            Catch ex As NotSupportedException
                Return
            Catch ex As DirectoryNotFoundException
                Return
            Catch ex As PathTooLongException
                Return
            Catch ex As FileNotFoundException
                Return
            Catch ex As IOException
                Return
            End Try

            'Load the file into an XmlDocument
            Try
                oXmlDocument.Load(fs)
            Catch ex As XmlException
                Return
            End Try

            'Create a new navigator for finding nodes
            Dim myPathNavigator As XPath.XPathNavigator = oXmlDocument.CreateNavigator()
            'Create a new node iterator to find all Options nodes
            Dim myNodeIterator As XPath.XPathNodeIterator = myPathNavigator.SelectDescendants("Options", "http://www.vocabulary.example", True)
            'Move to the first node
            myNodeIterator.MoveNext()
            'Now just get the element nodes
            myNodeIterator = myNodeIterator.Current.SelectChildren(XPath.XPathNodeType.Element)
            'Check to see if there is at least one node
            If myNodeIterator.Count > 0 Then
                ' Unlike LoadElementOptions, this passes ReadOptions an iterator over the element
                ' children of the first Options node, not the Options iterator itself. An Options
                ' node with no child elements gives a Count of zero, and nothing is read.
                newSection.ReadOptions(myNodeIterator)

            End If
        Finally
            Try
                'Close the file
                If fs IsNot Nothing Then fs.Dispose()
            Catch ioex As IOException
            End Try
            GC.Collect()
        End Try
    End Sub

#Region "Wordlists"
    ''' <summary>
    ''' Returns a freshly constructed argument, untouched, when there is no active section or
    ''' element, or when the active element is not a wordlist activity. Otherwise it returns
    ''' whatever EditWordList produced.
    ''' </summary>
    Public Function EditWordlists(ByVal allowAllDocOption As Boolean) As WordListFileInfoArg
        Dim section As Section = AcquireActiveDataSection()
        Dim wordListArg As New WordListFileInfoArg
        If section IsNot Nothing Then
            Dim element As Element = section.AcquireActiveElement
            If element IsNot Nothing Then
                If element.ElementType = ElementTypeEnumeration.Activity Then
                    Dim activity As Activity = CType(element, Activity)
                    If activity.ActivityType = ActivityTypeEnumeration.Wordlists Then
                        Dim listPlan As WordlistActivity = CType(activity, WordlistActivity)
                        wordListArg = listPlan.EditWordList(allowAllDocOption)
                        If wordListArg.IsEdited Then
                            If wordListArg.ApplyToAllActivities OrElse wordListArg.ApplyToAllDocuments Then
                                ' Both flags lead to the same call here, and that call only walks
                                ' the sections of this control's DocumentData.
                                ApplyToAllWordListActivities(wordListArg.WordPool.Clone, wordListArg.FilePath)
                            Else
                                'Refresh the element
                                RefreshActiveElementAndBuild()
                            End If
                        End If
                        ' Focus returns to this control whether or not the edit was accepted.
                        Me.Focus()
                    End If
                End If
            End If
        End If
        Return wordListArg
    End Function

    ''' <summary>
    ''' Every element in every section is checked, and each wordlist activity gets the result of its
    ''' own Clone call instead of the shared pool. The document is rebuilt once after all activities
    ''' are updated, not once per activity.
    ''' </summary>
    Public Sub ApplyToAllWordListActivities(ByVal wordPool As TCollection(Of WordItem), ByVal filePath As String)
        'Now apply these rules to each wordlist
        For Each sec As Section In DocumentData.Sections
            For Each element As Element In sec.DataElements
                If element.ElementType = ElementTypeEnumeration.Activity Then
                    Dim activity As Activity = CType(element, Activity)
                    If activity.ActivityType = ActivityTypeEnumeration.Wordlists Then
                        Dim wordlistActivity As WordlistActivity = CType(activity, WordlistActivity)
                        wordlistActivity.ApplyWordList(wordPool.Clone, filePath)
                    End If
                End If
            Next
        Next
        'Now rebuild the document
        RefreshAllElementsAndBuild()
    End Sub
#End Region

#Region "Sentences"
    ''' <summary>
    ''' Works like EditWordlists, but for sentence activities. A default argument is returned when
    ''' the active element is not a sentence activity.
    ''' </summary>
    Public Function EditSentences(ByVal allowAllDocOption As Boolean) As SentencesFileInfoArg
        Dim section As Section = AcquireActiveDataSection()
        Dim wordListArg As New SentencesFileInfoArg
        If section IsNot Nothing Then
            Dim element As Element = section.AcquireActiveElement
            If element IsNot Nothing Then
                If element.ElementType = ElementTypeEnumeration.Activity Then
                    Dim activity As Activity = CType(element, Activity)
                    If activity.ActivityType = ActivityTypeEnumeration.Sentences Then
                        Dim sentenceActivity As SentenceActivity = CType(activity, SentenceActivity)
                        wordListArg = sentenceActivity.EditSentenceCollection(allowAllDocOption)
                        If wordListArg.IsEdited Then
                            If wordListArg.ApplyToAllActivities OrElse wordListArg.ApplyToAllDocuments Then
                                ' Either apply-to-all flag sends the cloned sentence pool to every
                                ' sentence activity in this document. In that case the
                                ' single-element refresh is skipped, because the full rebuild
                                ' covers the active element too.
                                ApplyToAllSentenceActivities(wordListArg.SentencePool.Clone, wordListArg.FilePath)
                            Else
                                'Refresh the element
                                RefreshActiveElementAndBuild()
                            End If
                        End If
                        Me.Focus()
                    End If
                End If
            End If
        End If
        Return wordListArg
    End Function

    ''' <summary>
    ''' As with wordlists, each sentence activity receives a separate Clone of the pool, and a
    ''' single rebuild follows the loop.
    ''' </summary>
    Public Sub ApplyToAllSentenceActivities(ByVal sentencePool As TCollection(Of Sentence), ByVal filePath As String)
        'Now apply these sentences to each sentence activity
        For Each sec As Section In DocumentData.Sections
            For Each element As Element In sec.DataElements
                If element.ElementType = ElementTypeEnumeration.Activity Then
                    Dim activity As Activity = CType(element, Activity)
                    If activity.ActivityType = ActivityTypeEnumeration.Sentences Then
                        Dim sentenceItemActivity As SentenceActivity = CType(activity, SentenceActivity)
                        sentenceItemActivity.ApplySentenceCollection(sentencePool.Clone, filePath)
                    End If
                End If
            Next
        Next
        'Now rebuild the document
        RefreshAllElementsAndBuild()
    End Sub
#End Region

#Region "Text"
    ''' <summary>
    ''' Works like EditWordlists, but for text activities. The edited result travels back as RTF
    ''' text together with its file path.
    ''' </summary>
    Public Function EditText(ByVal allowAllDocOption As Boolean) As TextFileInfoArg
        Dim section As Section = AcquireActiveDataSection()
        Dim txtFileInfoArg As New TextFileInfoArg
        If section IsNot Nothing Then
            Dim element As Element = section.AcquireActiveElement
            If element IsNot Nothing Then
                If element.ElementType = ElementTypeEnumeration.Activity Then
                    Dim activity As Activity = CType(element, Activity)
                    If activity.ActivityType = ActivityTypeEnumeration.Text Then
                        Dim textAct As TextActivity = CType(activity, TextActivity)
                        txtFileInfoArg = textAct.EditTextFile(allowAllDocOption)
                        If txtFileInfoArg.IsEdited Then
                            If txtFileInfoArg.ApplyToAllActivities OrElse txtFileInfoArg.ApplyToAllDocuments Then
                                ' The RTF string is passed as is, and every text activity receives
                                ' the same string value.
                                ApplyToAllTextActivities(txtFileInfoArg.RtfText, txtFileInfoArg.FilePath)
                            Else
                                'Refresh the active element
                                RefreshActiveElementAndBuild()
                            End If
                        End If
                        Me.Focus()
                    End If
                End If
            End If
        End If
        Return txtFileInfoArg
    End Function

    Public Sub ApplyToAllTextActivities(ByVal rtfText As String, ByVal filePath As String)
        'Now apply this text to each text activity
        For Each sec As Section In DocumentData.Sections
            For Each element As Element In sec.DataElements
                If element.ElementType = ElementTypeEnumeration.Activity Then
                    Dim activity As Activity = CType(element, Activity)
                    If activity.ActivityType = ActivityTypeEnumeration.Text Then
                        Dim textAct As TextActivity = CType(activity, TextActivity)
                        textAct.ApplyTextFile(rtfText, filePath)
                    End If
                End If
            Next
        Next
        'Now rebuild the document
        RefreshAllElementsAndBuild()
    End Sub
#End Region


    ''' <summary>
    ''' Returns True only when the active element is a design element named exactly
    ''' "EpigraphElement". In that case it is rebuilt and repainted after editing, whether or not
    ''' anything changed. False tells the caller that no editor was opened.
    ''' </summary>
    Public Function EditEpigraphs() As Boolean
        Dim section As Section = AcquireActiveDataSection()
        If section IsNot Nothing Then
            Dim element As Element = section.AcquireActiveElement
            If element IsNot Nothing Then
                If element.ElementType = ElementTypeEnumeration.DesignElement Then
                    If element.ElementName = "EpigraphElement" Then
                        element.EditElement1()
                        Me.Focus()
                        RefreshActiveElementAndBuild()
                        Me.Refresh()
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The dialog works on a clone of the background, so cancelling leaves the document untouched.
    ''' On OK, a clone of the dialog's result is stored instead of the dialog's own object.
    ''' </summary>
    Public Sub EditBackground()
        Using frmBack As New FormBackground
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            frmBack.MyBackgroundProperties = DirectCast(DocumentData.Properties.MyBackground.Clone, BackgroundProperties)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Dim myDialogResult As DialogResult = frmBack.ShowDialog(Me)
            If myDialogResult = DialogResult.OK Then
                DocumentData.Properties.MyBackground = DirectCast(frmBack.MyBackgroundProperties.Clone, BackgroundProperties)
                ' When the dialog's result has no image, both the image and the original image are
                ' cleared explicitly on the stored copy.
                If frmBack.MyBackgroundProperties.MyBackgroundImage Is Nothing Then
                    DocumentData.Properties.MyBackground.MyBackgroundImage = Nothing
                    DocumentData.Properties.MyBackground.OriginalImage = Nothing
                End If
                'Rebuild the document
                RefreshNoElementsAndBuild()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' On OK, the document and the application settings each receive their own Clone of the
    ''' dialog's numbering. The numbering font, colour and direction are then pushed to every
    ''' element of every section before a single rebuild.
    ''' </summary>
    Public Sub EditNumbering()
        Dim myDialogResult As DialogResult
        Using frmNumbering As New FormNumbering()
            frmNumbering.Numbering = DocumentData.Properties.Numbering
            myDialogResult = frmNumbering.ShowDialog(Me)
            If myDialogResult = DialogResult.OK Then
                DocumentData.Properties.Numbering = DirectCast(frmNumbering.Numbering.Clone, NumberingProperties)
                FormWorkspace.AppSettings.Numbering = DirectCast(frmNumbering.Numbering.Clone, NumberingProperties)
            End If
        End Using
        ' This runs after the Using block has disposed the dialog, so only the stored result is
        ' tested here, not the form.
        If myDialogResult = System.Windows.Forms.DialogResult.OK Then
            ' changeArgs is declared without New and only its Numbering flag is set, so the other
            ' fields keep their default values. The same value is passed to both the font call and
            ' the colour call.
            Dim changeArgs As ApplyFormatChange
            changeArgs.Numbering = True

            For Each sec As Section In DocumentData.Sections
                For Each element As Element In sec.DataElements
                    element.ApplyGlobalFontChange(changeArgs, DocumentData.Properties.Numbering.MyFont)
                    element.ApplyGlobalFontColorChange(changeArgs, DocumentData.Properties.Numbering.MyColor)
                    element.Numbering.Direction = DocumentData.Properties.Numbering.Direction
                    ' Only elements whose Name is exactly "Alphabetical Order I" regenerate their
                    ' exercise set after the numbering direction changes.
                    If element.Name = "Alphabetical Order I" Then
                        element.ExerciseSetGenerate()
                    End If
                Next
            Next
            RefreshAllElementsAndBuild()
        End If
    End Sub

    ''' <summary>
    ''' Clicks are ignored when there are no pages. An out-of-range page index is moved to the last
    ''' page before hit-testing, so SetActiveItem always receives a valid index.
    ''' </summary>
    Private Sub PictureBoxDocument_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxDocument.MouseClick
        'Make sure there are pages to work with
        If DocumentPages.Pages.Count = 0 Then Return
        'Make sure the page is valid
        If Not IsValidPageIndex(CurrentPageIndex) Then CurrentPageIndex = DocumentPages.Pages.Count - 1
        'Set the selected appearance for the item
        SetActiveItem(CurrentPageIndex, e.X, e.Y)
        'Show the control has focus
        PanelDocumentViewDocumentBase.Focus()
    End Sub

    ''' <summary>
    ''' A double-click first raises MouseClick, so the page index has already been clamped and the
    ''' clicked item selected before EditExercise runs.
    ''' </summary>
    Private Sub PictureBoxDocument_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxDocument.MouseDoubleClick
        EditExercise(CurrentPageIndex, e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Mouse coordinates are in pixels, while page regions are scaled by Zoom as a percentage. For
    ''' example, with Zoom 150 the scale is 1.5, so an InsideLeft of 50 puts the border at 75
    ''' pixels. Clicks left of that border select a section by its vertical band. Other clicks
    ''' select the first element segment containing the point, or fall back to the section. The
    ''' current page is always redrawn at the end.
    ''' </summary>
    Private Sub SetActiveItem(ByVal pageIndex As Integer, ByVal x As Integer, ByVal y As Integer)
        'Check to see if there are any items
        If DocumentData.Sections.Count < 1 Then Return
        'Get the section
        Dim section As Section = AcquireActiveDataSection()
        'Get the page
        Dim rPage As Page = DocumentPages.Pages(pageIndex)
        Dim myElement As Element
        Dim elementIndex As Integer
        'We need to make sure that the width is not outside the inside border
        Dim myZoom As Single = CSng(Me.Zoom * 0.01)
        If x < rPage.InsideLeft * myZoom Then
            'If it is just find which section region to set active
            For Each reg As PageSectionSegment In rPage.SectionSegments
                ' These tests are strict, so a click exactly on a section's top or bottom edge in
                ' the margin matches no section and leaves the selection unchanged.
                If y > reg.Top * myZoom And y < (reg.Top + reg.Height) * myZoom Then
                    DocumentData.ActiveDataSectionIndex = reg.SectionIndex
                    SelectSection()
                    Exit For
                End If
            Next
        Else
            For Each reg As PageSectionSegment In rPage.SectionSegments
                ' Here the edges count as inside, and the first section band containing y is used,
                ' followed by Exit For.
                If y >= reg.Top * myZoom And y <= (reg.Top + reg.Height) * myZoom Then
                    DocumentData.ActiveDataSectionIndex = reg.SectionIndex
                    section = AcquireActiveDataSection()
                    ' A section with no elements is selected as a whole, whatever the horizontal
                    ' position.
                    If section.DataElements.Count < 1 Then
                        SelectSection()
                    ElseIf x > reg.Left * myZoom And x < (reg.Left + reg.Width) * myZoom Then
                        Dim elementFound As Boolean = False
                        'First I find the smallest area whose y location is inside the region
                        For Each dataElement As PageElementSegment In reg.ElementSegments
                            ' Element segments are tested in list order, and the first one whose
                            ' scaled rectangle contains the point, edges included, wins.
                            If y >= dataElement.Top * myZoom And y <= (dataElement.Top + dataElement.Height) * myZoom And x >= dataElement.Left * myZoom And x <= (dataElement.Left + dataElement.Width) * myZoom Then
                                elementIndex = dataElement.DataElementIndex
                                section.ActiveDataElementIndex = elementIndex
                                myElement = section.DataElements(elementIndex)
                                ' The selection, property grid and move buttons are updated only
                                ' when a different object is clicked, so clicking the selected
                                ' element again does no reload.
                                If myElement.Key <> DocumentData.SelectedObject.Key Then
                                    DocumentData.SelectedObject = myElement
                                    LoadElementPropertyGrid(myElement)
                                    FormWorkspace.UpdateMoveButtons()
                                End If
                                elementFound = True
                                Exit For
                            End If
                        Next
                        ' A point inside the section's area that hits no element segment selects
                        ' the section instead.
                        If Not elementFound Then SelectSection()
                    Else
                        SelectSection()
                    End If
                    Exit For
                End If
            Next
        End If
        DrawPage(CurrentPageIndex)
    End Sub

    Private Sub SelectSection()
        'Get the section
        Dim section As Section = AcquireActiveDataSection()
        DocumentData.SelectedObject = section
        ' The key is rebuilt from the zero-based Index on every selection, so Index 2 gives
        ' "Section 3".
        section.Key = "Section " & CStr(section.Index + 1)
        LoadElementPropertyGrid(section)
        FormWorkspace.UpdateMoveButtons()
    End Sub

End Class
