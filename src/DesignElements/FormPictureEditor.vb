' Lets the user pick a picture for a design element from a clip art folder, the clipboard or a
' copied file, preview it and resize it; the result is read back through OriginalImage,
' ModifiedImage and ImageFileName. On load the saved window geometry is restored, and a one-shot
' timer then either scans the clip art folder and builds 96 x 96 thumbnails, or rebuilds the list
' view from the shared ClipartItems list filled by an earlier opening. Selecting or pasting an
' image stores it in OriginalImage and shows a version capped at the default import size through
' ModifiedImage. Every resize rescales from OriginalImage, and after each change the toolbar and
' context-menu states are recomputed from the previewed image and the clipboard.
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar
Imports System.Text.RegularExpressions

Namespace DesignElements
Public Class FormPictureEditor
    ''' <summary>
    ''' Drawing surface for GetThumbnailImage; it is assigned for each thumbnail and disposed in
    ''' that method's Finally block before the next call replaces it.
    ''' </summary>
    Private m_myGraphics As System.Drawing.Graphics = Nothing
    ''' <summary>
    ''' Abort callback that Image.GetThumbnailImage requires; it is assigned in the Load handler,
    ''' which runs before the timer can tick and start thumbnail creation.
    ''' </summary>
    Private m_dummyCallBack As Image.GetThumbnailImageAbort
    ''' <summary>
    ''' Longest side, in pixels, an imported or pasted image may have before it is scaled down; Load
    ''' replaces it with the saved setting, and the Options dialog can change it.
    ''' </summary>
    Private m_defaultImageSize As Integer = 800

    ''' <summary>
    ''' Unscaled image from the last selection or paste; DecreaseSize, IncreaseSize and EditSize all
    ''' scale from this, never from the preview. DeleteImage sets it to Nothing without disposing
    ''' it.
    ''' </summary>
    Private _originalImage As Image
    Public Property OriginalImage As Image
        Get
            Return _originalImage
        End Get
        Set(value As Image)
            _originalImage = value
        End Set
    End Property

    ''' <summary>
    ''' Image currently shown in the preview, after the import cap or any resize; public so code
    ''' outside the form can read the final choice.
    ''' </summary>
    Private _modifiedImage As Image
    Public Property ModifiedImage As Image
        Get
            Return _modifiedImage
        End Get
        Set(value As Image)
            _modifiedImage = value
        End Set
    End Property

    ''' <summary>
    ''' The file name without its folder after a file is selected, or a fixed label after a paste.
    ''' </summary>
    Private _imageFileName As String = String.Empty
    Public Property ImageFileName As String
        Get
            Return _imageFileName
        End Get
        Set(value As String)
            _imageFileName = value
        End Set
    End Property


#Region " Constructor "
    ''' <summary>
    ''' Applies the system message box font to the form and its tooltips, and sizes the ribbon's
    ''' home panel as a fixed fraction of the workspace ribbon's height.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim messageBoxFont As Font = SystemFonts.MessageBoxFont
        Me.Font = New Font(messageBoxFont.Name, messageBoxFont.Size, messageBoxFont.Style)

        Const RATIO = 0.5733333333333334  '430/750
        Dim nHeight As Integer
        ' Assigning the Double product to an Integer rounds it; for example, a 150-pixel workspace
        ' ribbon gives 0.57333 * 150 = 86 pixels.
        nHeight = RATIO * (FormWorkspace.RibbonControl1.Height)
        PanelRibbonHome.Height = nHeight

        SuperTooltip1.DefaultFont = New Font(messageBoxFont.Name, messageBoxFont.Size, messageBoxFont.Style)
    End Sub
#End Region

    ''' <summary>
    ''' Restores the saved position, size and splitter position, shows any image set before the form
    ''' opened, and starts the timer that loads clip art once the form is on screen.
    ''' </summary>
    Private Sub FormPictureEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A saved Left of 0 counts as no saved position, so the form opens 50 pixels right of and
        ' below the workspace window.
        If FormWorkspace.AppSettings.PictureEditorLocationSize.Left = 0 Then
            Me.Left = FormWorkspace.Left + 50
            Me.Top = FormWorkspace.Top + 50
        Else
            Me.Left = FormWorkspace.AppSettings.PictureEditorLocationSize.Left
            Me.Top = FormWorkspace.AppSettings.PictureEditorLocationSize.Top
        End If

        Me.Width = FormWorkspace.AppSettings.PictureEditorLocationSize.Width
        Me.Height = FormWorkspace.AppSettings.PictureEditorLocationSize.Height
        Me.ExpandableSplitter1.SplitPosition = FormWorkspace.AppSettings.PictureEditorLocationSize.SplitterPosition


        'You must wait until the next timer event to attempt to perform startup activities
        'because the form has not been rendered at this point.
        Timer1.Enabled = True


        ' From here on, ModifiedImage and OriginalImage refer to the same object until a resize or
        ' a new selection replaces ModifiedImage.
        If Not OriginalImage Is Nothing Then
            ModifiedImage = OriginalImage
            Me.PictureBoxPreview.Image = OriginalImage
        End If

        ' The timer was enabled above, but its tick cannot run until this handler returns to the
        ' message loop, so the callback is ready before any thumbnail is made.
        m_dummyCallBack = New Image.GetThumbnailImageAbort(AddressOf Me.ThumbnailCallback)

        EnableDisableToolbarButtons()

        ' get the current image size setting
        m_defaultImageSize = FormWorkspace.AppSettings.DefaultImageImportSize

    End Sub

    ''' <summary>
    ''' Re-evaluates paste availability whenever the form gains focus, because another application
    ''' may have changed the clipboard. A file-drop list enables paste only when its first file
    ''' passes ImageUtilities.IsAnImageFile; otherwise a metafile or bitmap on the clipboard enables
    ''' it.
    ''' </summary>
    Private Sub FormPictureEditor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' GetDataObject can return Nothing; an empty DataObject is used instead, so every format
        ' test below then reads False.
        Dim iData As IDataObject = If(System.Windows.Forms.Clipboard.GetDataObject(), New DataObject)
        If iData.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
            Dim filenames() As String
            filenames = iData.GetData(System.Windows.Forms.DataFormats.FileDrop)
            ' Only the first file in the dropped list decides whether paste is offered, matching
            ' PasteImage, which loads only that file.
            Dim filepath As String = filenames(0)
            If ImageUtilities.IsAnImageFile(filepath) Then
                ButtonItemPaste.Enabled = True
                ContextMenuItemPaste.Enabled = True
            Else
                ButtonItemPaste.Enabled = False
                ContextMenuItemPaste.Enabled = False
            End If
        Else
            If iData.GetDataPresent(DataFormats.EnhancedMetafile) OrElse Clipboard.ContainsImage Then
                ButtonItemPaste.Enabled = True
                ContextMenuItemPaste.Enabled = True
            Else
                ButtonItemPaste.Enabled = False
                ContextMenuItemPaste.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the window geometry and splitter position into the shared settings, where the next
    ''' Load reads them back.
    ''' </summary>
    Private Sub FormPictureEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormWorkspace.AppSettings.PictureEditorLocationSize.Width = Me.Width
        FormWorkspace.AppSettings.PictureEditorLocationSize.Height = Me.Height
        FormWorkspace.AppSettings.PictureEditorLocationSize.Left = Me.Left
        FormWorkspace.AppSettings.PictureEditorLocationSize.Top = Me.Top
        FormWorkspace.AppSettings.PictureEditorLocationSize.SplitterPosition = Me.ExpandableSplitter1.SplitPosition

    End Sub

    ''' <summary>
    ''' Lets the user choose a clip art folder, starting at the saved one. Cancelling returns at
    ''' once and leaves the setting, the list and the toolbar untouched. An existing chosen folder
    ''' is saved to the settings, and the list and thumbnails are then rebuilt.
    ''' </summary>
    Private Sub OpenClipartFolder()

        Dim dirPath As String = String.Empty
        Using fb As New FolderBrowserDialog()
            fb.ShowNewFolderButton = False
            fb.Description = "Select a folder with pictures."
            fb.SelectedPath = FormWorkspace.AppSettings.ClipartFolder
            Dim oResult As System.Windows.Forms.DialogResult = fb.ShowDialog()
            If oResult = Windows.Forms.DialogResult.OK Then
                dirPath = fb.SelectedPath
            Else
                ' Exit Sub inside the Using block still disposes the folder dialog.
                Exit Sub
            End If
        End Using

        'Pause to allow time for displaying of open or select a folder dialog
        Utilities.PauseForEvents(100)

        ' if a selected directory exists then get new clipart
        If Directory.Exists(dirPath) Then

            ' Saved before the rebuild, so the folder setting holds the new path from that point
            ' on.
            FormWorkspace.AppSettings.ClipartFolder = dirPath
            GetNewClipartWithThumbnails()
        End If

        ' Enable the buttons
        EnableDisableToolbarButtons()
    End Sub

    ''' <summary>
    ''' Runs once, after the form has been shown, so any wait notice and the growing list are
    ''' visible while thumbnails load.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'The Timer1_Tick event is only fired one time. Disable the time immediately so that you don't get
        'repeated consecutive Timer1_Tick events.
        Timer1.Enabled = False

        ' ClipartItems belongs to ImageElementUtilities, not to this form, so it outlives the
        ' form; a later opening reuses its names and image indexes with the thumbnails still held
        ' in FormWorkspace.ImageListPictureEditor, and no files are read.
        If ImageElementUtilities.ClipartItems.Count = 0 Then
            'On startup the clipart descriptive items have not yet been loaded
            GetNewClipartWithThumbnails()
        Else
            'Otherwise, select the default clipart folder every time the form opens; skip loading descriptive items and images
            LoadClipart()
        End If

    End Sub

    ''' <summary>
    ''' Never asks GetThumbnailImage to abort, because it always returns False.
    ''' </summary>
    Private Function ThumbnailCallback() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the clip art list from the folder. Files are sorted by name, and each file with a
    ''' recognised extension gets a ClipartItem and a list view item in that order. Thumbnails are
    ''' then made in blocks of about 100 files and appended to the shared image list, so each item's
    ''' position there follows the same sorted order. The Finally block restores the cursor and
    ''' pumps events on every exit path.
    ''' </summary>
    Private Sub GetNewClipartWithThumbnails()
        Cursor.Current = Cursors.WaitCursor

        Try
            ' Empties the clipboard before loading, which also discards anything the user had
            ' copied elsewhere.
            Clipboard.Clear()

            Dim OurClipArtFolder As String = FileUtilities.AcquireClipartFolder()
            ' An empty folder path ends the load without a message; the Finally block still resets
            ' the cursor.
            If OurClipArtFolder = String.Empty Then Exit Sub

            ListViewClipart.Items.Clear()

            'Read clipart from the folder
            Dim dirInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(OurClipArtFolder)
            Dim files() As System.IO.FileInfo = Nothing

            ' Matched against FileInfo.Extension, which includes the dot: "Photo.JPG" gives
            ' ".JPG", which matches because of IgnoreCase, while ".jpgx" fails because of the $
            ' anchor.
            Dim imageRegex As Regex = New Regex("\.bmp$|\.gif$|\.jpg$|\.jpeg$|\.wmf$|\.png$|\.tif$|\.tiff$", RegexOptions.IgnoreCase)
            Dim imageItem As ClipartItem
            Dim foundAnImage As Boolean

            ' display error if security exception, argument exception or directory not found exception is thown
            Try
                ' Lists every file, not only images, so each loop below filters by extension
                ' again.
                files = dirInfo.GetFiles("*.*")
            Catch securityEx As System.Security.SecurityException
                Utilities.ShowWarningMessage("Clip art could not be loaded. " & securityEx.Message)
                Exit Sub
            Catch argumentEx As ArgumentNullException
                Utilities.ShowWarningMessage("Clip art could not be loaded. " & argumentEx.Message)
                Exit Sub
            Catch dirEx As DirectoryNotFoundException
                Utilities.ShowWarningMessage("Clip art could not be loaded. " & dirEx.Message)
                Exit Sub
            Catch ioException As IOException
                Utilities.ShowWarningMessage("Clip art could not be loaded. " & ioException.Message)
                Exit Sub
            Catch authEx As UnauthorizedAccessException
                Utilities.ShowWarningMessage("Clip art could not be loaded. " & authEx.Message)
                Exit Sub
            End Try

            'No images found
            If files.Length = 0 Then
                ' Covers a folder with no files at all; the check after the sort covers folders
                ' that have files but no images.
                Utilities.ShowInfoMessage(Me, "No images in folder.")
                Exit Sub
            End If

            ' The sort fixes one order for both the item loop and the thumbnail loop; both must
            ' visit the files identically for list items and thumbnails to line up.
            Array.Sort(files, AddressOf FileInfoComparison)
            For Each imageFile As System.IO.FileInfo In files
                If imageRegex.IsMatch(imageFile.Extension) Then
                    foundAnImage = True
                    Exit For
                End If
            Next

            'Found Images but none with a compatible extension
            If foundAnImage = False Then
                Utilities.ShowInfoMessage(Me, "No images in folder.")
                Exit Sub
            End If

            ' The list view draws its icons from the workspace's shared image list, which the
            ' thumbnail loop below clears and refills.
            ListViewClipart.LargeImageList = FormWorkspace.ImageListPictureEditor
            ' The shared list is emptied and refilled here; a Cancel or OK during loading empties
            ' it again, so the next opening rescans the folder.
            ImageElementUtilities.ClipartItems.Clear()
            ' Redrawing is suspended while the items are added and resumes at EndUpdate.
            ListViewClipart.BeginUpdate()
            Dim index As Integer = 0
            Dim lvItem As ListViewItem
            For Each imageFile As System.IO.FileInfo In files
                If imageRegex.IsMatch(imageFile.Extension) Then
                    imageItem = New ClipartItem
                    imageItem.FileName = System.IO.Path.GetFileName(imageFile.Name)
                    imageItem.FilePath = imageFile.FullName
                    ' Counts image files only: with sorted files a.txt, b.png and c.jpg, b.png
                    ' gets 0 and c.jpg gets 1.
                    imageItem.ImageIndex = index
                    index += 1
                    ImageElementUtilities.ClipartItems.Add(imageItem)

                    lvItem = New ListViewItem
                    lvItem.Text = imageItem.FileName
                    ' The click handler loads the file from this full path.
                    lvItem.Tag = imageItem.FilePath
                    ListViewClipart.Items.Add(lvItem)

                End If
            Next
            ListViewClipart.EndUpdate()
            ListViewClipart.Refresh()

            'Don't try to display thumbnail images if you have no clipart
            If ListViewClipart.Items.Count = 0 Then Exit Sub

            'If there are a lot of icons, display a message to the user to wait
            Using dlg As New FormClipartWait()
                ' For more than 500 items, a modeless wait notice is centred over this form, e.g.
                ' an 800-wide form and a 300-wide notice give Left + 250; Show, unlike ShowDialog,
                ' lets the loading below continue.
                If ListViewClipart.Items.Count > 500 Then
                    dlg.Left = Me.Left + ((Me.Width - dlg.Width) \ 2)
                    dlg.Top = Me.Top + ((Me.Height - dlg.Height) \ 2)
                    dlg.Show(Me)
                    dlg.Refresh()
                    Utilities.PauseForEvents(50)
                End If

            Cursor.Current = Cursors.WaitCursor

            Dim fullImage As Image = Nothing
            Dim clone As Image = Nothing
            Dim thumb As Image = Nothing
            ' Gathers one block's thumbnails so they enter the image list in a single AddRange
            ' call.
            Dim thumbnails As New List(Of Image)()

            'Clear out the image list
            FormWorkspace.ImageListPictureEditor.Images.Clear()

            'Add images to the image list in blocks of 100
            Dim blockOfImages As Integer = 0

            Dim start As Integer
            Dim last As Integer
            ' start and last both begin at 0, so the first block is files 0 to 100, or 0 to Length
            ' - 1 when there are 101 files or fewer.
            If last + 100 < files.Length - 1 Then
                last = last + 100
            Else
                last = files.Length - 1
            End If

            'Add images to the image list in blocks of 100
            Dim i As Integer = 0
            ' Each pass handles files start to last, then moves start past last and extends last
            ' by 100; with 250 files the blocks are 0-100, 101-200 and 201-249.
            Do
                thumbnails.Clear()
                For x As Integer = start To last
                    If imageRegex.IsMatch((files(x)).Extension) Then

                        Try
                            'Load the original large image file
                            fullImage = Image.FromFile(files(x).FullName, False)
                        Catch ex As ArgumentOutOfRangeException
                            ' if file is malformed set image to the bad gif image
                            fullImage = My.Resources.BadImage
                        Catch eX As OutOfMemoryException
                            ' if file is malformed set image to the bad gif image
                            fullImage = My.Resources.BadImage
                        Catch fnf As FileNotFoundException
                            ' if file is malformed set image to the bad gif image
                            fullImage = My.Resources.BadImage
                        Catch extEx As ExternalException
                            ' if file is malformed set image to the bad gif image
                            fullImage = My.Resources.BadImage
                        End Try

                        ' if full image has been loaded then clone and dispose
                        If Not fullImage Is Nothing Then
                            ' The clone is kept until its thumbnail is made and the loaded image
                            ' is disposed right away, because Image.FromFile holds the file open
                            ' until disposal.
                            clone = CType(fullImage.Clone, Image)
                            fullImage.Dispose()
                        End If

                        'Create thumbnail of image
                        thumb = GetThumbnailImage(clone)
                        ' The clone is no longer needed once the thumbnail is drawn, because
                        ' GetThumbnailImage returns a clone of its own drawing bitmap.
                        clone.Dispose()
                        ' GetThumbnailImage returns Nothing when memory runs out; nothing is added
                        ' then, and i does not advance.
                        If Not thumb Is Nothing Then
                            thumbnails.Add(thumb)
                            Try
                                ' i counts thumbnails made so far across all blocks, so item i
                                ' points at the slot its thumbnail takes once this block is added.
                                ListViewClipart.Items(i).ImageIndex = i
                            Catch ex1 As ArgumentOutOfRangeException
                                ' just swallow exception
                                ' this may happen at the end of the set when the listviewitem does not have
                                ' a corresponding image
                            End Try

                            blockOfImages += 1
                            i += 1
                        End If
                    End If

                Next

                blockOfImages = 0

                Try
                    ' Appends after the earlier blocks, so slot numbers continue from where the
                    ' previous block ended.
                    FormWorkspace.ImageListPictureEditor.Images.AddRange(thumbnails.ToArray())
                Catch ex2 As InvalidOperationException
                    ' swallow exception; occurs if array is empty
                Catch ex3 As ArgumentNullException
                    ' swallow exception
                Catch ex4 As ArgumentException
                End Try

                ' Checked once per block; OK or Cancel stops loading after the current block, and
                ' the next opening loads the folder again.
                If Me.DialogResult = Windows.Forms.DialogResult.Cancel Or Me.DialogResult = Windows.Forms.DialogResult.OK Then
                    'User pressed the cancel button.
                    ImageElementUtilities.ClipartItems.Clear()
                    ' Leaving the loop still runs the end of the Using block, which closes the
                    ' wait notice, and then the Finally block.
                    Exit Do
                End If

                ' It seems as though the image list does not refresh while this routine is executing
                ' It may have something to do with the fact that the image list panel is behind a drop down panel.
                ' Therefore, we will have to do this manually.
                ListViewClipart.Refresh()


                ' The loop ends after the block that reached the last index; otherwise the next
                ' block starts right after it.
                If last + 1 < (files.Length) Then
                    start = last + 1
                Else
                    Exit Do
                End If

                ' The pause comes only before a block of at least 100 more files, letting queued
                ' events such as a click on OK or Cancel run so the check above can see them.
                If last + 100 < files.Length - 1 Then
                    last = last + 100
                    'Pause to allow time for processing of other queued events in the application
                    Utilities.PauseForEvents(50)
                Else
                    last = files.Length - 1
                End If

            Loop While start < files.Length

            files = Nothing

            thumbnails.Clear()
            thumbnails = Nothing
            ' The wait notice closes here, once the thumbnails are loaded.
            End Using
        Finally
            ' Runs on every exit, including the early returns after a message and the cancel path.
            Cursor.Current = Cursors.Default

            'Pause to allow time for processing of other queued events in the application
            Utilities.PauseForEvents(50)
        End Try
    End Sub

    ''' <summary>
    ''' Orders by file name using an ordinal comparison that ignores case, so "b.png" comes before
    ''' "C.jpg".
    ''' </summary>
    Private Shared Function FileInfoComparison(ByVal fi1 As System.IO.FileInfo, ByVal fi2 As System.IO.FileInfo) As Integer
        Return String.Compare(fi1.Name, fi2.Name, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Makes a 96 x 96 white tile with the source scaled to fit inside it, keeping its aspect
    ''' ratio, and centred. If scaling fails with an access violation, the BadImage resource is
    ''' drawn in the same way; if memory runs out, it returns Nothing. The source image is not
    ''' disposed here; the caller disposes it.
    ''' </summary>
    Private Function GetThumbnailImage(ByVal sourceImage As Image) As Image
        Dim thumbnailedImage As Image = Nothing

        ' reduce image to thumbnail image size
        Dim originalImageWidth As Integer = sourceImage.Width
        Dim originalImageHeight As Integer = sourceImage.Height

        Const bitmapWidth As Integer = 96
        Const bitmapHeight As Integer = 96

        'Size the thumbnail
        Dim resizePercent As Double = Math.Min(CDbl(bitmapWidth) / CDbl(originalImageWidth), CDbl(bitmapHeight) / CDbl(originalImageHeight))
        ' The smaller ratio makes the longer side exactly 96: 400 x 200 gives min(0.24, 0.48) =
        ' 0.24 and a 96 x 48 thumbnail, while a 48 x 24 image is enlarged by 2 to the same size.
        Dim thumbnailWidth As Integer = CInt(resizePercent * originalImageWidth)
        Dim thumbnailHeight As Integer = CInt(resizePercent * originalImageHeight)

        Try
            ' The IntPtr.Zero argument goes to the Image.GetThumbnailImage parameter that takes a
            ' pointer.
            thumbnailedImage = sourceImage.GetThumbnailImage(thumbnailWidth, thumbnailHeight, m_dummyCallBack, IntPtr.Zero)
        Catch aVEx As AccessViolationException
            ' set so the bad gif image URL is returned.
            thumbnailedImage = My.Resources.BadImage
        Catch memEx As OutOfMemoryException
            ' if memory exception is thrown set to nothing so it won't propogate.
            Return Nothing
        End Try

        Dim thumbnailLargeBitmap As Bitmap
        Dim clonedImage As Image

        'Eliminate memory leak
        thumbnailLargeBitmap = Nothing

        Try
            'To standardize the images in the list, draw each thumbnail on a standard sized 96 x 96 white bitmap
            thumbnailLargeBitmap = New Bitmap(bitmapWidth, bitmapHeight)
            ' The shared field is disposed in the Finally block, so each call starts with a fresh
            ' Graphics.
            m_myGraphics = Graphics.FromImage(thumbnailLargeBitmap)
            m_myGraphics.Clear(Color.White)
            m_myGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            Dim x As Integer = 0
            Dim y As Integer = 0

            ' Centring offsets: for a 96 x 48 thumbnail, x stays 0 and y = (96 - 48) \ 2 = 24.
            If thumbnailedImage.Width < bitmapWidth Then x = (bitmapWidth - thumbnailedImage.Width) \ 2
            If thumbnailedImage.Height < bitmapHeight Then y = (bitmapHeight - thumbnailedImage.Height) \ 2

            m_myGraphics.DrawImage(thumbnailedImage, x, y, thumbnailedImage.Width, thumbnailedImage.Height)
            ' The clone is returned because the drawing bitmap is disposed in the Finally block.
            clonedImage = CType(thumbnailLargeBitmap.Clone, Image)


        Finally
            If m_myGraphics IsNot Nothing Then m_myGraphics.Dispose()
            If thumbnailLargeBitmap IsNot Nothing Then
                thumbnailLargeBitmap.Dispose()
            End If
            thumbnailedImage.Dispose()
        End Try

        Return clonedImage
    End Function

    ''' <summary>
    ''' Rebuilds the list view from the ClipartItems kept from an earlier load; each item reuses its
    ''' ImageIndex into the shared image list that is still filled, so no file is opened.
    ''' </summary>
    Private Sub LoadClipart()
        ListViewClipart.LargeImageList = FormWorkspace.ImageListPictureEditor
        ListViewClipart.BeginUpdate()
        Dim lvItem As ListViewItem

        For Each imageItem As ClipartItem In ImageElementUtilities.ClipartItems
            lvItem = New ListViewItem
            lvItem.Text = imageItem.FileName
            lvItem.Tag = imageItem.FilePath
            lvItem.ImageIndex = imageItem.ImageIndex
            ListViewClipart.Items.Add(lvItem)
        Next

        ListViewClipart.EndUpdate()
        ListViewClipart.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the first selected item into the preview if its file still exists; a file removed
    ''' since the list was built is skipped without a message. The toolbar states are refreshed
    ''' either way.
    ''' </summary>
    Private Sub ListViewClipArt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewClipart.Click
        If ListViewClipart.Items.Count > 0 Then

            If ListViewClipart.SelectedItems.Count > 0 Then
                ' Tag holds the full path stored when the list was built.
                Dim filePath As String = ListViewClipart.SelectedItems(0).Tag.ToString

                If File.Exists(filePath) Then
                    Cursor.Current = Cursors.WaitCursor
                    Cursor.Show()

                    SelectImage(filePath)

                    'Set to default cursor
                    Cursor.Current = Cursors.Default
                End If
            End If
        End If

        EnableDisableToolbarButtons()
    End Sub

    ''' <summary>
    ''' Loads a file, stores the result of ImageUtilities.CopyImage as OriginalImage, sets
    ''' ModifiedImage to a version capped at m_defaultImageSize, shows it and records the file name.
    ''' An empty, missing or malformed path shows a warning; a file that cannot be decoded is
    ''' replaced by the BadImage resource. The loaded source is always disposed in Finally.
    ''' </summary>
    Private Sub SelectImage(ByVal imageFilePath As String)
        If imageFilePath = String.Empty Then
            Utilities.ShowWarningMessage("Picture file cannot be opened. It may be corrupt or in the wrong format.")
            Exit Sub
        End If

        If Not File.Exists(imageFilePath) Then
            Utilities.ShowWarningMessage("Picture file cannot be opened. It may be corrupt or in the wrong format.")
            Exit Sub
        End If

        Dim extension As String = String.Empty
        Try
            extension = Path.GetExtension(imageFilePath)
        Catch argEx As ArgumentException
            Utilities.ShowWarningMessage("Picture file cannot be opened. It may be corrupt or in the wrong format.")
            Exit Sub
        End Try

        Dim sourceImage As Image = Nothing
        Dim copiedImage As Image = Nothing

        Try
            ' Metafiles go through GetMetaFileImageFromFile, which turns them into a bitmap with
            ' an 800-pixel longer side; other formats are loaded directly.
            If extension.ToUpperInvariant = ".WMF" Or extension = ".EMF" Then


                sourceImage = GetMetaFileImageFromFile(imageFilePath)
            Else
                Try
                    ' True makes Image.FromFile apply the color management data embedded in the
                    ' file.
                    sourceImage = Image.FromFile(imageFilePath, True)
                Catch aVEx As ArgumentOutOfRangeException
                    ' set so the bad gif image URL is returned.
                    sourceImage = My.Resources.BadImage
                Catch eX As OutOfMemoryException
                    ' set so the bad gif image URL is returned.
                    sourceImage = My.Resources.BadImage
                Catch fnf As FileNotFoundException
                    ' set so the bad gif image URL is returned.
                    sourceImage = My.Resources.BadImage
                Catch extEx As ExternalException
                    ' set so the bad gif image URL is returned.
                    sourceImage = My.Resources.BadImage
                End Try
            End If

            ' OriginalImage takes what CopyImage returns, because sourceImage is disposed in the
            ' Finally block below.
            copiedImage = ImageUtilities.CopyImage(sourceImage)
            OriginalImage = copiedImage

            ' scale the image if either dimensions is larger than specified size 
            If OriginalImage.Width > m_defaultImageSize OrElse OriginalImage.Height > m_defaultImageSize Then
                ' Scaling happens only when a side exceeds the cap: with a cap of 800, a 1600 x
                ' 600 image is scaled, while 800 x 800 goes through GetClonedImage instead.
                ModifiedImage = ImageUtilities.ScaleImage(OriginalImage, m_defaultImageSize, m_defaultImageSize, True)

            Else
                ModifiedImage = ImageUtilities.GetClonedImage(OriginalImage)
            End If

            Me.PictureBoxPreview.Image = ModifiedImage
            ImageFileName = Path.GetFileName(imageFilePath)

        Finally
            If sourceImage IsNot Nothing Then
                sourceImage.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies to the clipboard before deleting, because DeleteImage clears the preview image that
    ''' the copy is taken from.
    ''' </summary>
    Private Sub CutImage()
        If Me.PictureBoxPreview.Image IsNot Nothing Then
            CopyImageToClipboard()
            DeleteImage()
        End If

        EnableDisableToolbarButtons()
    End Sub

    Private Sub CopyImageToClipboard()
        If Not Me.PictureBoxPreview.Image Is Nothing Then
            ' The displayed, possibly resized image goes to the clipboard, not OriginalImage.
            Clipboard.SetImage(Me.PictureBoxPreview.Image)
        End If
    End Sub

    ''' <summary>
    ''' A file-drop list takes precedence, and only its first file is used. For a metafile, a bitmap
    ''' on the clipboard is taken only when the metafile can't be rendered. The name is set even when
    ''' nothing was pasted.
    ''' </summary>
    Private Sub PasteImage()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim iData As IDataObject = If(System.Windows.Forms.Clipboard.GetDataObject(), New DataObject)
            Dim tempImage As Image = Nothing

            If iData.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
                Dim filenames() As String
                filenames = iData.GetData(System.Windows.Forms.DataFormats.FileDrop)
                Dim filepath As String = filenames(0)

                If ImageUtilities.IsAnImageFile(filepath) Then

                    Try
                        ' The one-argument Image.FromFile keeps the file open for as long as the
                        ' image exists.
                        tempImage = Image.FromFile(filepath)
                    Catch ex As OutOfMemoryException
                        Utilities.ShowInfoMessage(Me, "Cannot convert the current clipboard data to an image.")
                    End Try
                End If
            Else

                If iData.GetDataPresent(DataFormats.EnhancedMetafile) Then


                    ' The rendered metafile is tried first; a bitmap on the clipboard is used only
                    ' when GetMetaFileImage returns Nothing.
                    tempImage = GetMetaFileImage()
                    If tempImage Is Nothing AndAlso Clipboard.ContainsImage Then
                        tempImage = System.Windows.Forms.Clipboard.GetImage()
                    End If

                Else
                    ' if clipboard contains an image then decode system clipboard then paste in the picture

                    If Clipboard.ContainsImage Then
                        tempImage = Clipboard.GetImage()
                    End If

                End If

            End If


            ' if the tempimage is not null 
            If tempImage IsNot Nothing Then
                ' The pasted image becomes OriginalImage directly, without the
                ' ImageUtilities.CopyImage step that SelectImage uses.
                OriginalImage = tempImage

                ' scale the image if either dimensions is larger than specified size 
                If OriginalImage.Width > m_defaultImageSize OrElse OriginalImage.Height > m_defaultImageSize Then
                    ModifiedImage = ImageUtilities.ScaleImage(OriginalImage, m_defaultImageSize, m_defaultImageSize, True)

                Else
                    ModifiedImage = ImageUtilities.GetClonedImage(OriginalImage)
                End If

                Me.PictureBoxPreview.Image = ModifiedImage
            End If

            ImageFileName = "Pasted from Clipboard"

            EnableDisableToolbarButtons()

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Reads a metafile handle from the clipboard through native calls and draws it at its header
    ''' bounds onto a white 32-bit bitmap. It then crops the white margins and scales the result to
    ''' one sixth of each side, returning a clone. It returns Nothing when the clipboard cannot be
    ''' opened or lacks the format, and shows a message first when the handle cannot become a
    ''' Metafile.
    ''' </summary>
    Private Function GetMetaFileImage() As Image
        Dim clipboardMetafile As Imaging.Metafile = Nothing
        Dim clipboardBitmap As Bitmap = Nothing
        Dim img As Image = Nothing
        Dim h As IntPtr

        If NativeMethods.OpenClipboard(Me.Handle) Then
            If NativeMethods.IsClipboardFormatAvailable(14) Then
                h = NativeMethods.GetClipboardData(14)
                ' The clipboard is closed as soon as the handle is fetched, so it is not held open
                ' during rendering.
                NativeMethods.CloseClipboard()
                Try
                    ' With False the handle stays with the clipboard, so disposing the Metafile
                    ' does not delete it.
                    clipboardMetafile = New Imaging.Metafile(h, False)
                Catch argEx As ArgumentException
                    Utilities.ShowInfoMessage(Me, "Cannot convert the current clipboard data to an image.")
                    Return Nothing
                End Try

                Dim header As MetafileHeader = clipboardMetafile.GetMetafileHeader()

                ' The header bounds serve as pixel sizes for both the source and the destination
                ' rectangles, so the metafile is drawn one to one.
                Dim sourceWidth As Integer = header.Bounds.Width
                Dim sourceHeight As Integer = header.Bounds.Height
                Dim destWidth As Integer = header.Bounds.Width
                Dim destHeight As Integer = header.Bounds.Height
                clipboardBitmap = New Bitmap(destWidth, destHeight, PixelFormat.Format32bppRgb)

                Dim g As Graphics = Graphics.FromImage(clipboardBitmap)
                g.Clear(Color.White)

                Dim sourceImageSize As Rectangle = New Rectangle(0, 0, sourceWidth, sourceHeight)
                Dim destImageSize As Rectangle = New Rectangle(0, 0, destWidth, destHeight)
                g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(clipboardMetafile, destImageSize, sourceImageSize, GraphicsUnit.Pixel)
                g.Dispose()

                ' SetResolution changes only the stored DPI; the pixel dimensions stay the same.
                clipboardBitmap.SetResolution(1200, 1200)

                Dim croppedImage As Image = ImageUtilities.CropImageWhiteSpace(clipboardBitmap)
                ' Integer division by 6: a cropped bitmap of 1200 x 900 becomes 200 x 150, and
                ' False passes the exact sizes to ScaleImage without its proportion option.
                img = ImageUtilities.ScaleImage(croppedImage, croppedImage.Size.Width \ 6, croppedImage.Size.Height \ 6, False)

            Else
                NativeMethods.CloseClipboard()
            End If
        End If
        ' Reached with img still Nothing when the clipboard could not be opened or lacked the
        ' format.
        If img Is Nothing Then Return Nothing

        Dim returnImage As Image

        'Eliminate memory leak
        Try
            ' The clone is returned because the Finally block disposes the Metafile object, the
            ' full-size bitmap and the scaled image.
            returnImage = img.Clone
        Finally
            If clipboardMetafile IsNot Nothing Then
                clipboardMetafile.Dispose()
            End If

            If clipboardBitmap IsNot Nothing Then
                clipboardBitmap.Dispose()
            End If

            If img IsNot Nothing Then
                img.Dispose()
            End If
        End Try

        Return returnImage
    End Function

    ''' <summary>
    ''' Loads a metafile and turns it into a bitmap through Image.GetThumbnailImage, so its longer
    ''' side becomes 800 pixels whatever the import cap is. Any load or scaling failure returns the
    ''' BadImage resource.
    ''' </summary>
    Private Function GetMetaFileImageFromFile(ByVal filePath As String) As Image
        Dim returnedImage As Image = Nothing
        Dim imageMetaFile As Image = Nothing

        Try
            imageMetaFile = Image.FromFile(filePath, True)
        Catch aVEx As ArgumentOutOfRangeException
            Return My.Resources.BadImage
        Catch eX As OutOfMemoryException
            Return My.Resources.BadImage
        Catch fnf As FileNotFoundException
            Return My.Resources.BadImage
        Catch extEx As ExternalException
            Return My.Resources.BadImage
        End Try

        ' reduce image to thumbnail image size
        Dim imageWidth As Integer = imageMetaFile.Width
        Dim imageHeight As Integer = imageMetaFile.Height

        Dim bitmapWidth As Integer = 800
        Dim bitmapHeight As Integer = 800

        'Size the thumbnail
        Dim resizePercent As Double = Math.Min(CDbl(bitmapWidth) / CDbl(imageWidth), CDbl(bitmapHeight) / CDbl(imageHeight))
        ' A 2000 x 1000 metafile gives min(0.4, 0.8) = 0.4 and an 800 x 400 image; a 100 x 50 one
        ' is enlarged by 8 to the same size.
        Dim newWidth As Integer = CInt(resizePercent * imageWidth)
        Dim newHeight As Integer = CInt(resizePercent * imageHeight)


        Try
            returnedImage = imageMetaFile.GetThumbnailImage(newWidth, newHeight, m_dummyCallBack, IntPtr.Zero)
        Catch aVEx As AccessViolationException
            Return My.Resources.BadImage
        Catch eX As OutOfMemoryException
            Return My.Resources.BadImage
        End Try

        Return returnedImage
    End Function

    ''' <summary>
    ''' Drops the preview and both images without disposing them, so both properties then read
    ''' Nothing.
    ''' </summary>
    Private Sub DeleteImage()
        Me.PictureBoxPreview.Image = Nothing
        OriginalImage = Nothing
        ModifiedImage = Nothing

        EnableDisableToolbarButtons()
    End Sub

    ''' <summary>
    ''' Shrinks the shown size by a tenth per click, always rescaling from OriginalImage, so each
    ''' step redraws from the source rather than from the last result.
    ''' </summary>
    Private Sub DecreaseSize()
        If Me.PictureBoxPreview.Image Is Nothing Then
            Exit Sub
        End If

        ' Runs while either side is over 25; EnableDisableToolbarButtons already disables the
        ' button once both sides are 50 or less.
        If Me.PictureBoxPreview.Image.Width > 25 Or Me.PictureBoxPreview.Image.Height > 25 Then
            ' CInt rounds each tenth: a 500 x 333 image becomes 500 - 50 = 450 by 333 - 33 = 300.
            Dim newWidth As Integer = Me.PictureBoxPreview.Image.Width - CInt(Me.PictureBoxPreview.Image.Width * 0.1)
            Dim newHeight As Integer = Me.PictureBoxPreview.Image.Height - CInt(Me.PictureBoxPreview.Image.Height * 0.1)
            Dim resizeImage As Bitmap = ImageUtilities.ScaleImage(OriginalImage, newWidth, newHeight, False)

            Me.PictureBoxPreview.Image = resizeImage
            ModifiedImage = resizeImage
        End If

        EnableDisableToolbarButtons()
    End Sub

    ''' <summary>
    ''' Grows the shown size by a tenth per click, rescaling from OriginalImage; 450 x 300 becomes
    ''' 495 x 330.
    ''' </summary>
    Private Sub IncreaseSize()
        If Me.PictureBoxPreview.Image Is Nothing Then
            Exit Sub
        End If

        ' The button is disabled once either side reaches 800, so only the last step can take a
        ' side past 800, e.g. 750 becomes 825.
        If Me.PictureBoxPreview.Image.Width < 800 Or Me.PictureBoxPreview.Image.Height < 800 Then
            Dim newWidth As Integer = Me.PictureBoxPreview.Image.Width + CInt(Me.PictureBoxPreview.Image.Width * 0.1)
            Dim newHeight As Integer = Me.PictureBoxPreview.Image.Height + CInt(Me.PictureBoxPreview.Image.Height * 0.1)
            Dim resizeImage As Bitmap = ImageUtilities.ScaleImage(OriginalImage, newWidth, newHeight, False)

            Me.PictureBoxPreview.Image = resizeImage
            ModifiedImage = resizeImage
        End If

        EnableDisableToolbarButtons()
    End Sub

    ''' <summary>
    ''' Opens the resize dialog with the current size filled in. On OK, it scales OriginalImage to
    ''' the entered size, keeping proportions when the box is checked, and shows the result.
    ''' </summary>
    Private Sub EditSize()
        If Me.PictureBoxPreview.Image Is Nothing Then
            Utilities.ShowInfoMessage(Me, "No image is available to edit.")
            Exit Sub
        End If

        Using dlg As New FormImageResize
            ' NumericUpDown.Value throws ArgumentOutOfRangeException if the image size lies
            ' outside the control's Minimum to Maximum range.
            dlg.NumericUpDownWidth.Value = Me.PictureBoxPreview.Image.Size.Width
            dlg.NumericUpDownHeight.Value = Me.PictureBoxPreview.Image.Size.Height
            Dim oResult As DialogResult = dlg.ShowDialog()
            If oResult = Windows.Forms.DialogResult.OK Then
                Dim newWidth As Integer = CInt(dlg.NumericUpDownWidth.Value)
                Dim newHeight As Integer = CInt(dlg.NumericUpDownHeight.Value)
                Dim maintainProportions As Boolean = dlg.CheckBoxMaintainRatio.Checked
                Dim resizeImage As Bitmap = ImageUtilities.ScaleImage(OriginalImage, newWidth, newHeight, maintainProportions)
                Me.PictureBoxPreview.Image = resizeImage
                ModifiedImage = resizeImage
                EnableDisableToolbarButtons()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Updates the width and height labels from the preview on every repaint, showing "0000" when
    ''' there is no image.
    ''' </summary>
    Private Sub PictureBoxPreview_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PictureBoxPreview.Paint
        If Me.PictureBoxPreview.Image IsNot Nothing Then
            LabelItemWidth.Text = "Width:   " & CStr(Me.PictureBoxPreview.Image.Size.Width)
            LabelItemHeight.Text = "Height:  " & CStr(Me.PictureBoxPreview.Image.Size.Height)
        Else
            LabelItemWidth.Text = "Width:   0000"
            LabelItemHeight.Text = "Height:  0000"
        End If

        ' Refreshes the ribbon panel so the new label text is drawn at once.
        RibbonPanelHome.Refresh()
    End Sub
#Region "Toolbar"
    Private Sub ButtonItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemOpen.Click
        OpenClipartFolder()
    End Sub

    Private Sub ButtonItemCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCut.Click, ContextMenuItemCut.Click
        CutImage()
    End Sub

    Private Sub ButtonItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemCopy.Click, ContextMenuItemCopy.Click
        CopyImageToClipboard()
    End Sub

    Private Sub ButtonItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemPaste.Click, ContextMenuItemPaste.Click
        PasteImage()
    End Sub

    Private Sub ButtonItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemDelete.Click, ContextMenuItemDelete.Click
        DeleteImage()
    End Sub

    Private Sub ButtonItemEditSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemEditSize.Click
        EditSize()
    End Sub

    Private Sub ButtonItemIncreaseSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemIncreaseSize.Click
        IncreaseSize()
    End Sub

    Private Sub ButtonItemDecreaseSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemDecreaseSize.Click
        DecreaseSize()
    End Sub

    Private Sub FormPictureEditor_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' The help path is built by plain concatenation, so HelpFile must supply any leading
        ' separator.
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "PictureEditor.htm")
    End Sub

    Private Sub FormPictureEditor_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling keeps the form from entering its context-help mode; the same help page that
        ' F1 shows opens instead.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "PictureEditor.htm")
    End Sub

    ''' <summary>
    ''' Opens the options dialog with the saved default size. On OK, a non-zero value becomes the
    ''' new cap for later imports and is saved; zero keeps the old cap. Images already shown are not
    ''' rescaled.
    ''' </summary>
    Private Sub ButtonItemOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemOptions.Click
        Using dlgSettings As New FormPictureEditorOptions()

            ' load default image size
            dlgSettings.NumericUpDefaultSize.Value = FormWorkspace.AppSettings.DefaultImageImportSize

            If dlgSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not dlgSettings.NumericUpDefaultSize.Value = 0 Then
                    m_defaultImageSize = CInt(dlgSettings.NumericUpDefaultSize.Value)

                    ' save default image size
                    FormWorkspace.AppSettings.DefaultImageImportSize = CInt(dlgSettings.NumericUpDefaultSize.Value)
                End If
            End If
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Sets every toolbar and context-menu state from the shown image and the clipboard. Decrease
    ''' needs a side over 50, and Increase needs both sides under 800: a 40 x 60 image allows both,
    ''' and 900 x 100 allows only Decrease.
    ''' </summary>
    Private Sub EnableDisableToolbarButtons()
        If Me.PictureBoxPreview.Image Is Nothing Then
            Me.ButtonItemDelete.Enabled = False
            Me.ButtonItemCut.Enabled = False
            Me.ButtonItemCopy.Enabled = False
            Me.ContextMenuItemCopy.Enabled = False
            Me.ContextMenuItemCut.Enabled = False
            Me.ContextMenuItemDelete.Enabled = False
            Me.ButtonItemIncreaseSize.Enabled = False
            Me.ButtonItemDecreaseSize.Enabled = False
        Else
            Me.ButtonItemDelete.Enabled = True
            Me.ButtonItemCut.Enabled = True
            Me.ButtonItemCopy.Enabled = True
            Me.ContextMenuItemCopy.Enabled = True
            Me.ContextMenuItemCut.Enabled = True
            Me.ContextMenuItemDelete.Enabled = True
            If Me.PictureBoxPreview.Image.Height > 50 Or Me.PictureBoxPreview.Image.Width > 50 Then
                Me.ButtonItemDecreaseSize.Enabled = True
            Else
                Me.ButtonItemDecreaseSize.Enabled = False
            End If

            If Me.PictureBoxPreview.Image.Height < 800 And Me.PictureBoxPreview.Image.Width < 800 Then
                Me.ButtonItemIncreaseSize.Enabled = True
            Else
                Me.ButtonItemIncreaseSize.Enabled = False
            End If

        End If

        ' Enable paste when appropriate
        Dim iData As IDataObject = If(Clipboard.GetDataObject(), New DataObject)

        ' Unlike the Activated handler, this test does not check for a file-drop list.
        If iData.GetDataPresent(DataFormats.EnhancedMetafile) OrElse Clipboard.ContainsImage Then
            ButtonItemPaste.Enabled = True
            ContextMenuItemPaste.Enabled = True
        Else
            ButtonItemPaste.Enabled = False
            ContextMenuItemPaste.Enabled = False
        End If

    End Sub

End Class
End Namespace
